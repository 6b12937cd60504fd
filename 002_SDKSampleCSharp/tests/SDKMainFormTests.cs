/*
 * Drives SDKMainForm the way a user does, pressing buttons, choosing menu items and answering
 * message boxes, while each touch the scanner is to capture is written beforehand as a numbered
 * image file. Each test gets its own empty sensor folder and starts with no saved XML file and XML
 * storage selected, so results depend only on the touches and rows the test itself adds. Each
 * capture takes the next touch in order, which is why the file numbers checked by AssertShows
 * follow the enroll and identify order. Parallel runs are turned off because the tests share the
 * settings, the XML file, the environment variable and standard error.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;
using static SDKSampleCSharp.Tests.Touches;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace SDKSampleCSharp.Tests
{
    /// <summary>
    /// The program's jobs, run through SDKMainForm as a user runs them, on the scanner stand-in.
    /// </summary>
    public class SDKMainFormTests : IDisposable
    {
        /// <summary>
        /// The same folder and file name XMLEnrollDataStore uses, so the tests can check and remove
        /// what the form saves.
        /// </summary>
        private readonly string xmlFile = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "QuaroBex", "SDKFingerprintData.xml");
        private readonly List<Form> forms = new List<Form>();
        /// <summary>
        /// Built per test instance, so every test gets a fresh, empty folder and FINGER_SENSOR_DIR
        /// points at it.
        /// </summary>
        private readonly string sensor = NewSensor();

        public SDKMainFormTests()
        {
            File.Delete(xmlFile);
            Properties.Settings.Default.DataStorageValue = "XMLfile";
        }

        public void Dispose()
        {
            forms.ForEach(form => form.Dispose());
        }

        /// <summary>
        /// DoEvents lets queued window messages be handled before the test starts reading the
        /// form's controls.
        /// </summary>
        private SDKMainForm Start()
        {
            var form = new SDKMainForm();
            forms.Add(form);
            form.Show();
            Application.DoEvents();
            return form;
        }

        private static void Press(SDKMainForm form, string button)
        {
            Field<Button>(form, button).PerformClick();
        }

        private static string Message(SDKMainForm form)
        {
            return Field<Label>(form, "lbMessage").Text;
        }

        private static DataGridView Grid(SDKMainForm form)
        {
            return Field<DataGridView>(form, "dgSavedData");
        }

        /// <summary>
        /// IDs are listed as five-digit text from the first column, for example "00001".
        /// </summary>
        private static string[] Listed(SDKMainForm form)
        {
            return Grid(form).Rows.Cast<DataGridViewRow>().Select(row => (string)row.Cells[0].Value).ToArray();
        }

        /// <summary>
        /// Calls the protected OnItemClicked on the context menu, which raises ItemClicked as a
        /// real menu click does without the menu being opened.
        /// </summary>
        private static void Choose(SDKMainForm form, string item)
        {
            typeof(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(Field<ContextMenuStrip>(form, "contextMenuStrip1"),
                new object[] { new ToolStripItemClickedEventArgs(Field<ToolStripItem>(form, item)) });
        }

        /// <summary>Asserts that image shows touch file number upright.</summary>
        private void AssertShows(Image image, int number)
        {
            byte[] data = File.ReadAllBytes(Path.Combine(sensor, number.ToString("D3") + ".pgm"));
            var bitmap = (Bitmap)image;
            foreach (var point in new[] { new Point(100, 176), new Point(150, 60), new Point(200, 300), new Point(144, 170) })
            {
                Assert.Equal(data[data.Length - 288 * 352 + 288 * point.Y + point.X], bitmap.GetPixel(point.X, point.Y).R);
            }
        }

        [Fact]
        public void EnrollNew_StoresAndListsThePrint_StillListedAfterRestart()
        {
            Touch(sensor, "whorl", "whorl", "whorl");
            SDKMainForm form = Start();
            Press(form, "btEnrollNew");

            Assert.Equal("Fingerprint capture succeeded.", Message(form));
            Assert.Equal(new[] { "00001" }, Listed(form));
            Assert.True(File.Exists(xmlFile));
            SDKMainForm restarted = Start();
            Assert.Equal(new[] { "00001" }, Listed(restarted));
            Assert.True(Field<Button>(restarted, "btIdentify").Enabled);
        }

        [Fact]
        public void EnrollNew_FirstThreeDisagree_TakesThreeMoreAndEnrollsThem()
        {
            // The arch among the first three makes enrollment ask for three more touches; the
            // seventh touch is the one Identify captures.
            Touch(sensor, "whorl", "arch", "whorl", "whorl", "whorl", "whorl", "whorl");
            SDKMainForm form = Start();
            List<string> shown = Answering(DialogResult.OK, () => Press(form, "btEnrollNew"));

            Assert.Equal(new[] { "Fingerprint image is not good. Additional image capture is required." }, shown);
            Assert.Equal("Fingerprint capture enrollment succeeded.", Message(form));
            Assert.Equal(new[] { "00001" }, Listed(form));
            Press(form, "btIdentify");
            Assert.Equal("Fingerprint found as # 00001.", Message(form));
        }

        [Fact]
        public void EnrollNew_StoredFingerAgain_ReportsItsNumber()
        {
            // The second enroll captures the same finger again, so it is reported under the
            // existing number rather than added.
            Touch(sensor, "whorl", "whorl", "whorl", "whorl", "whorl", "whorl");
            SDKMainForm form = Start();
            Press(form, "btEnrollNew");
            Press(form, "btEnrollNew");

            Assert.Equal("Print already in database as 00001", Message(form));
            Assert.Equal(new[] { "00001" }, Listed(form));
        }

        [Fact]
        public void EnrollNew_WithoutScanner_ReportsTheFailure()
        {
            Touch(sensor, "whorl", "whorl", "whorl");
            SDKMainForm form = Start();
            Press(form, "btEnrollNew");
            Answering(DialogResult.Yes, () => Choose(form, "toolStripMenuDelAll"));
            // With no sensor folder named the scanner cannot be opened; the list was emptied first
            // so the final empty list shows that the failed enroll added nothing.
            Environment.SetEnvironmentVariable("FINGER_SENSOR_DIR", null);
            List<string> shown = Answering(DialogResult.OK, () => Press(form, "btEnrollNew"));

            Assert.Contains("Failed to connect to USB scanner.", shown);
            Assert.Equal("Fingerprint capture failed.", Message(form));
            Assert.Empty(Listed(form));
        }

        [Fact]
        public void Identify_FindsAnEnrolledFingerAndShowsItsPrints_NotAnUnknownOne()
        {
            // Touches 0 to 2 enroll 00001, touches 3 to 5 enroll 00002, and touch 6 is the print
            // Identify matches.
            Touch(sensor, "arch", "arch", "arch", "lines", "lines", "lines", "lines");
            SDKMainForm form = Start();
            Press(form, "btEnrollNew");
            Press(form, "btEnrollNew");
            Press(form, "btIdentify");

            Assert.Equal("Fingerprint found as # 00002.", Message(form));
            Assert.True(Grid(form).Rows[1].Selected);
            AssertShows(Field<PictureBox>(form, "ptImage1").Image, 3);
            AssertShows(Field<PictureBox>(form, "ptImage3").Image, 5);
            AssertShows(Field<PictureBox>(Field<iScannerInterface.BioNetACS>(form, "bioNetACSIdentify"), "pbImage").Image, 6);
            // No finger on the sensor.
            Press(form, "btIdentify");
            Assert.Equal("Fingerprint not found.", Message(form));
            // A whorl matches neither enrolled finger.
            Touch(sensor, "whorl");
            Press(form, "btIdentify");
            Assert.Equal("Fingerprint not found.", Message(form));
        }

        [Fact]
        public void SelectingARow_ShowsThatPrintsImagesUpright()
        {
            Touch(sensor, "arch", "arch", "arch", "lines", "lines", "lines");
            SDKMainForm form = Start();
            Press(form, "btEnrollNew");
            Press(form, "btEnrollNew");
            Grid(form).CurrentCell = Grid(form).Rows[0].Cells[0];

            AssertShows(Field<PictureBox>(form, "ptImage1").Image, 0);
            AssertShows(Field<PictureBox>(form, "ptImage2").Image, 1);
            AssertShows(Field<PictureBox>(form, "ptImage3").Image, 2);
        }

        [Fact]
        public void SecurityLevel_DecidesHowCloseAMatchMustBe()
        {
            // The two mixed touches feed the two Identify presses; the stricter level 7 rejects
            // the half-matching print that level 4 accepts.
            Touch(sensor, "whorl", "whorl", "whorl", "mixed", "mixed");
            SDKMainForm form = Start();
            Press(form, "btEnrollNew");
            Field<ComboBox>(form, "comboSecurity").Text = "7";
            Press(form, "btIdentify");
            Assert.Equal("Fingerprint not found.", Message(form));
            Field<ComboBox>(form, "comboSecurity").Text = "4";
            Press(form, "btIdentify");
            Assert.Equal("Fingerprint found as # 00001.", Message(form));
        }

        /// <summary>
        /// Writes rows straight to the XML file without the scanner: zeroed 101376-byte (288 x 352)
        /// images and 792-byte features.
        /// </summary>
        private static void SaveRows(params int[] ids)
        {
            var ds = new FPSDKDataSet();
            foreach (int id in ids)
            {
                ds.Fingerprints.Rows.Add(id, new byte[101376], new byte[101376], new byte[101376], new byte[792]);
            }
            XMLEnrollDataStore.SaveDatatoXMLfile(ds);
        }

        /// <summary>
        /// Reads the XML file back, so the tests can check what was actually persisted rather than
        /// only what the grid shows.
        /// </summary>
        private static int[] Stored()
        {
            var ds = new FPSDKDataSet();
            XMLEnrollDataStore.LoadDataFromXMLFile(ds);
            return ds.Fingerprints.Rows.Cast<System.Data.DataRow>().Select(row => (int)row["FingerprintID"]).ToArray();
        }

        [Fact]
        public void DeleteRow_RemovesTheCurrentPrintOnlyAfterYes()
        {
            SaveRows(1, 2, 3);
            SDKMainForm form = Start();
            Grid(form).CurrentCell = Grid(form).Rows[1].Cells[0];
            // Answering No must leave both the grid and the file unchanged.
            List<string> shown = Answering(DialogResult.No, () => Choose(form, "toolStripMenuDelRow"));
            Assert.Equal(new[] { "Delete fingerprint # 00002?" }, shown);
            Assert.Equal(new[] { "00001", "00002", "00003" }, Listed(form));

            Answering(DialogResult.Yes, () => Choose(form, "toolStripMenuDelRow"));
            Assert.Equal(new[] { "00001", "00003" }, Listed(form));
            Assert.Equal(new[] { 1, 3 }, Stored());
        }

        [Fact]
        public void DeleteAll_RemovesEveryPrint()
        {
            SaveRows(1, 2, 3, 4, 5);
            SDKMainForm form = Start();
            Answering(DialogResult.Yes, () => Choose(form, "toolStripMenuDelAll"));

            Assert.Empty(Listed(form));
            Assert.Empty(Stored());
        }

        [Fact]
        public void DataConfig_SavesTheChosenStorage()
        {
            SDKMainForm form = Start();
            bool instructionsShown = false;
            try
            {
                // Index 1 is expected to pick SQL storage and reveal the fourth instruction box
                // before Save is pressed.
                WithDialogs(dialog =>
                {
                    Field<ComboBox>(dialog, "comboDataStorage").SelectedIndex = 1;
                    instructionsShown = Field<TextBox>(dialog, "txtInstruction4").Visible;
                    Field<Button>(dialog, "btnSave").PerformClick();
                }, () => Press(form, "btnDataConfig"));

                Assert.True(instructionsShown);
                Assert.Equal("SQLdatabase", SDKMainForm.strDataStorageValue);
                Assert.Equal("SQLdatabase", Properties.Settings.Default.DataStorageValue);
            }
            finally
            {
                // Restored and saved so the settings written to disk again select XML storage for
                // later runs.
                Properties.Settings.Default.DataStorageValue = "XMLfile";
                Properties.Settings.Default.Save();
            }
        }

        [Fact]
        public void LedsAndTouchSensor_AreSwitchedOnTheDeviceAsChecked()
        {
            Touch(sensor, "whorl", "whorl", "whorl", "whorl");
            SDKMainForm form = Start();
            // Click calls OnClick, which flips Checked on a check box that checks itself on click.
            Click(Field<CheckBox>(form, "ChkSensor"));
            string withLeds = DeviceLog(() => Press(form, "btEnrollNew"));
            Assert.Contains("TOUCH on", withLeds);
            Assert.Contains("LED red=0 green=1 blue=0", withLeds);

            // Unchecks the LED box and the touch sensor box, so the identify that follows must
            // switch on neither.
            Click(Field<CheckBox>(form, "ChkBox_for_LED"));
            Click(Field<CheckBox>(form, "ChkSensor"));
            string withoutLeds = DeviceLog(() => Press(form, "btIdentify"));
            Assert.Equal("Fingerprint found as # 00001.", Message(form));
            Assert.DoesNotContain("LED", withoutLeds);
            Assert.DoesNotContain("TOUCH on", withoutLeds);
        }

        /// <summary>
        /// The connection string is set through the indexer because its property has no setter;
        /// every row is deleted so each SQL test starts from an empty table.
        /// </summary>
        private static void UseSqlDatabase()
        {
            // The stand-in the test run starts (see the Makefile).
            Properties.Settings.Default["FPSDKDataSetConnectionString"] = "Data Source=127.0.0.1,14331;Initial Catalog=FPSDK;User ID=sdk;Password=sdk";
            Properties.Settings.Default.DataStorageValue = "SQLdatabase";
            using (var connection = new SqlConnection(Properties.Settings.Default.FPSDKDataSetConnectionString))
            {
                connection.Open();
                new SqlCommand("DELETE FROM Fingerprints", connection).ExecuteNonQuery();
            }
        }

        [Fact]
        public void SqlDatabase_KeepsEnrolledPrintsAcrossRestarts_UntilDeleted()
        {
            UseSqlDatabase();
            // Three whorls enroll 00001, three arches enroll 00002, and the last whorl is what
            // Identify captures after the restart.
            Touch(sensor, "whorl", "whorl", "whorl", "arch", "arch", "arch", "whorl");
            SDKMainForm form = Start();
            Press(form, "btEnrollNew");
            Press(form, "btEnrollNew");
            SDKMainForm restarted = Start();
            Assert.Equal(new[] { "00001", "00002" }, Listed(restarted));
            Press(restarted, "btIdentify");
            Assert.Equal("Fingerprint found as # 00001.", Message(restarted));

            Grid(restarted).CurrentCell = Grid(restarted).Rows[0].Cells[0];
            Answering(DialogResult.Yes, () => Choose(restarted, "toolStripMenuDelRow"));
            // Restarting after each delete proves the deletions reached the database, not only the
            // grid.
            restarted = Start();
            Assert.Equal(new[] { "00002" }, Listed(restarted));
            Answering(DialogResult.Yes, () => Choose(restarted, "toolStripMenuDelAll"));
            Assert.Empty(Listed(Start()));
        }

        [Fact]
        public void SqlDatabase_RefusedSave_IsReported()
        {
            UseSqlDatabase();
            Touch(sensor, "whorl", "whorl", "whorl", "arch", "arch", "arch");
            SDKMainForm first = Start();
            // Both forms load before either saves, so the second enrolls without knowing the row
            // the first stored; the test expects that save to be refused and reported in one
            // message box, with only 00001 left stored.
            SDKMainForm second = Start();
            Press(first, "btEnrollNew");
            List<string> shown = Answering(DialogResult.OK, () => Press(second, "btEnrollNew"));

            Assert.StartsWith("Error saving data: ", Assert.Single(shown));
            Assert.Equal(new[] { "00001" }, Listed(Start()));
        }

        [Fact]
        public void Exit_ClosesTheProgram()
        {
            SDKMainForm form = Start();
            Press(form, "btnExit");
            // Exit must close and dispose the form.
            Assert.True(form.IsDisposed);
        }
    }
}
