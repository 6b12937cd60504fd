/*
 * Moves rows between FPSDKDataSet.Fingerprints and a SQL Server Fingerprints table through one
 * SqlDataAdapter on one connection. The constructor builds the four commands and binds their
 * parameters to the data table's columns; Fill reads every stored row, Update writes back each
 * pending change, and Dispose releases the adapter and connection.
 */
using System.Data;
using System.Data.SqlClient;

namespace SDKSampleCSharp.FPSDKDataSetTableAdapters
{
    /// <summary>
    /// Fills FPSDKDataSet.Fingerprints from the SQL Server database that the
    /// FPSDKDataSetConnectionString setting names, and writes its added, changed and deleted rows
    /// back.
    /// </summary>
    public class FingerprintsTableAdapter : System.ComponentModel.Component
    {
        /// <summary>
        /// Never opened here: Fill and Update open a closed connection themselves and close it
        /// again when they finish.
        /// </summary>
        private readonly SqlConnection connection = new SqlConnection(Properties.Settings.Default.FPSDKDataSetConnectionString);
        private readonly SqlDataAdapter adapter = new SqlDataAdapter();

        public FingerprintsTableAdapter()
        {
            adapter.SelectCommand = new SqlCommand("SELECT FingerprintID, Image1, Image2, Image3, Feature FROM Fingerprints", connection);
            adapter.InsertCommand = new SqlCommand("INSERT INTO Fingerprints (FingerprintID, Image1, Image2, Image3, Feature) VALUES (@FingerprintID, @Image1, @Image2, @Image3, @Feature)", connection);
            // Matches on the ID the row was loaded with, so a row whose ID went from 5 to 7 runs
            // SET FingerprintID = 7 WHERE FingerprintID = 5.
            adapter.UpdateCommand = new SqlCommand("UPDATE Fingerprints SET FingerprintID = @FingerprintID, Image1 = @Image1, Image2 = @Image2, Image3 = @Image3, Feature = @Feature WHERE FingerprintID = @Original_FingerprintID", connection);
            adapter.DeleteCommand = new SqlCommand("DELETE FROM Fingerprints WHERE FingerprintID = @Original_FingerprintID", connection);
            foreach (SqlCommand command in new[] { adapter.InsertCommand, adapter.UpdateCommand })
            {
                command.Parameters.Add("@FingerprintID", SqlDbType.Int, 0, "FingerprintID");
                foreach (string column in new[] { "Image1", "Image2", "Image3", "Feature" })
                {
                    command.Parameters.Add("@" + column, SqlDbType.Image, 0, column);
                }
            }
            // Bound to the original row version, so the WHERE clause finds the stored row even
            // after its ID was edited, and a deleted row, which has only that version, can still
            // be matched.
            foreach (SqlCommand command in new[] { adapter.UpdateCommand, adapter.DeleteCommand })
            {
                command.Parameters.Add("@Original_FingerprintID", SqlDbType.Int, 0, "FingerprintID").SourceVersion = DataRowVersion.Original;
            }
        }

        public int Fill(FPSDKDataSet.FingerprintsDataTable dataTable)
        {
            return adapter.Fill(dataTable);
        }

        /// <summary>
        /// Runs the insert, update or delete command for each added, modified or deleted row and
        /// returns how many rows it saved.
        /// </summary>
        public int Update(FPSDKDataSet.FingerprintsDataTable dataTable)
        {
            return adapter.Update(dataTable);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                adapter.Dispose();
                connection.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
