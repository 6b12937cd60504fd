/*
 * Loads and saves the enrolled prints as an XML file in a QuaroBex folder under the common
 * application data folder. A missing file leaves the data set unchanged, and a failed save is
 * shown in a message box rather than thrown.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Xml.Serialization;

namespace SDKSampleCSharp
{
    /// <summary>
    /// Keeps the enrolled prints in the XML file the VB sample uses.
    /// </summary>
    class XMLEnrollDataStore
    {
        private const string DataSaveFilename = "SDKFingerprintData.xml";

        private static string DataSavePath()
        {
            return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "QuaroBex");
        }

        public static void LoadDataFromXMLFile(FPSDKDataSet ds)
        {
            string theDataSavePath = Path.Combine(DataSavePath(), DataSaveFilename);
            // On a first run no file exists yet, so nothing is read.
            if (File.Exists(theDataSavePath))
            {
                ds.ReadXml(theDataSavePath);
            }
        }

        public static void SaveDatatoXMLfile(FPSDKDataSet ds)
        {
            try
            {
                // The writer below cannot create a missing folder, so it is made here first; an
                // existing folder is left as is.
                Directory.CreateDirectory(DataSavePath());
                using (TextWriter writer = new StreamWriter(Path.Combine(DataSavePath(), DataSaveFilename)))
                {
                    new XmlSerializer(typeof(System.Data.DataSet)).Serialize(writer, ds);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error saving data: " + ex.Message);
            }
        }
    }
}
