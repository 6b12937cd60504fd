Imports System.Data.SqlClient

Namespace FPSDKDataSetTableAdapters
    ''' <summary>
    ''' Fills FPSDKDataSet.Fingerprints from the SQL Server database that the
    ''' FPSDKDataSetConnectionString setting names, and writes its added, changed and deleted rows
    ''' back.
    ''' </summary>
    Public Class FingerprintsTableAdapter
        Inherits System.ComponentModel.Component

        ''' <summary>
        ''' The connection string is read once, when the adapter is built. Changing the setting
        ''' later does not affect an adapter that already exists, so the setting must be in place
        ''' before construction.
        ''' </summary>
        Private ReadOnly connection As New SqlConnection(My.Settings.FPSDKDataSetConnectionString)
        Private ReadOnly adapter As New SqlDataAdapter()

        Public Sub New()
            ' Fill and Update open the connection themselves when it is closed and close it again
            ' afterwards, so nothing here opens it.
            adapter.SelectCommand = New SqlCommand("SELECT FingerprintID, Image1, Image2, Image3, Feature FROM Fingerprints", connection)
            adapter.InsertCommand = New SqlCommand("INSERT INTO Fingerprints (FingerprintID, Image1, Image2, Image3, Feature) VALUES (@FingerprintID, @Image1, @Image2, @Image3, @Feature)", connection)
            adapter.UpdateCommand = New SqlCommand("UPDATE Fingerprints SET FingerprintID = @FingerprintID, Image1 = @Image1, Image2 = @Image2, Image3 = @Image3, Feature = @Feature WHERE FingerprintID = @Original_FingerprintID", connection)
            adapter.DeleteCommand = New SqlCommand("DELETE FROM Fingerprints WHERE FingerprintID = @Original_FingerprintID", connection)
            ' The insert and update commands share the same five value parameters. Each is bound
            ' by source column to the row's current values, and size 0 lets the provider work out
            ' the length.
            For Each command As SqlCommand In New SqlCommand() {adapter.InsertCommand, adapter.UpdateCommand}
                command.Parameters.Add("@FingerprintID", SqlDbType.Int, 0, "FingerprintID")
                For Each column As String In New String() {"Image1", "Image2", "Image3", "Feature"}
                    command.Parameters.Add("@" & column, SqlDbType.Image, 0, column)
                Next
            Next
            ' The key is matched against the row's original version, so an update that changes
            ' FingerprintID still finds the old row, and a delete still finds the row that has
            ' been removed from the table.
            For Each command As SqlCommand In New SqlCommand() {adapter.UpdateCommand, adapter.DeleteCommand}
                command.Parameters.Add("@Original_FingerprintID", SqlDbType.Int, 0, "FingerprintID").SourceVersion = DataRowVersion.Original
            Next
        End Sub

        Public Function Fill(ByVal dataTable As FPSDKDataSet.FingerprintsDataTable) As Integer
            Return adapter.Fill(dataTable)
        End Function

        ''' <summary>
        ''' Runs the insert, update or delete command for each row according to its RowState. A key
        ''' the database refuses, or a command that affects no row, raises an exception here and is
        ''' not caught.
        ''' </summary>
        Public Function Update(ByVal dataTable As FPSDKDataSet.FingerprintsDataTable) As Integer
            Return adapter.Update(dataTable)
        End Function

        ''' <summary>
        ''' Releases the adapter and its commands before the connection they use.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                adapter.Dispose()
                connection.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
