using System.Data;

namespace SDKSampleCSharp
{
    /// <summary>
    /// The enrolled prints. Its name and namespace are those of the VB sample's data set, so
    /// either program reads the XML file the other writes.
    /// </summary>
    public class FPSDKDataSet : DataSet
    {
        public FPSDKDataSet()
        {
            DataSetName = "FPSDKDataSet";
            Namespace = "http://tempuri.org/FPSDKDataSet.xsd";
            Fingerprints = new FingerprintsDataTable();
            Tables.Add(Fingerprints);
        }

        public FingerprintsDataTable Fingerprints { get; private set; }

        public class FingerprintsDataTable : DataTable
        {
            public FingerprintsDataTable() : base("Fingerprints")
            {
                DataColumn fingerprintID = Columns.Add("FingerprintID", typeof(int));
                fingerprintID.AllowDBNull = false;
                fingerprintID.Unique = true;
                foreach (string column in new[] { "Image1", "Image2", "Image3", "Feature" })
                {
                    Columns.Add(column, typeof(byte[]));
                }
            }

            protected override DataTable CreateInstance()
            {
                return new FingerprintsDataTable();
            }
        }
    }
}
