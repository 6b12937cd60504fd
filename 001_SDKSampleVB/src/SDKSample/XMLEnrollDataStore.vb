' Saves an FPSDKDataSet as XML under the machine-wide application data folder and reads it back.
' Loading reads only when the file exists, so on a first run the dataset is left as passed. Saving
' creates the folder if needed, removes any earlier file, then serializes the dataset. Errors
' during saving are shown in a message box rather than thrown.
Imports System.IO
Imports System.Xml.Serialization

Namespace SDKSample
Class XMLEnrollDataStore
    Private Const DataSaveFilename As String = "SDKFingerprintData.xml"

    Private Shared Function DataSavePath() As String
        Return System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\QuaroBex"
    End Function

    Public Shared Sub LoadDataFromXMLFile(ByVal ds As FPSDKDataSet)
        Dim theDataSavePath As String = XMLEnrollDataStore.DataSavePath & "\" & XMLEnrollDataStore.DataSaveFilename
        If File.Exists(theDataSavePath) = True Then
            ds.ReadXml(theDataSavePath)
        End If
    End Sub

    Public Shared Sub SaveDatatoXMLfile(ByVal ds As FPSDKDataSet)
        Try
            Dim theDataSavePath As String = XMLEnrollDataStore.DataSavePath
            If Directory.Exists(theDataSavePath) <> True Then
                'need to create data dir
                Directory.CreateDirectory(theDataSavePath)
            End If
            Dim theDataSaveName As String = theDataSavePath & "\" & XMLEnrollDataStore.DataSaveFilename
            If File.Exists(theDataSaveName) Then
                'delete the old file to make sure we're starting clean
                File.Delete(theDataSaveName)
            End If

            ' The serializer is built for the base System.Data.DataSet type, not for the type of
            ' the passed dataset.
            Dim serializer As XmlSerializer = New XmlSerializer(GetType(System.Data.DataSet))
            ' Using closes the file even if serialization throws.
            Using writer As TextWriter = New StreamWriter(theDataSaveName)
                serializer.Serialize(writer, ds)
            End Using
        Catch ex As Exception
            ' Any save failure, including folder creation, ends here, so the caller gets no error
            ' back.
            MessageBox.Show("Error saving data: " & ex.Message)
        End Try
    End Sub
End Class
End Namespace
