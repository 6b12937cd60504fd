/*
 * Runs a desktop fingerprint enrollment and identification sample built around two scanner
 * controls, and keeps enrolled prints in a typed DataSet that mirrors a grid. The constructor
 * reads the storage choice from settings. InitEnroll then loads the stored rows into the
 * Fingerprints table and adds one grid row per record, keeping the DataRow in that grid row's Tag.
 * Enrolling calls the enroll control, whose capture events fill three preview slots and raw image
 * copies; the resulting feature is checked against every stored feature and, if new, is added to
 * the table and grid and saved. Identifying captures one image, extracts a feature and runs the
 * same comparison, while grid menu deletions remove table rows and save again.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;

using System.Drawing.Imaging;
using System.Threading;

using SDKSampleCSharp.FPSDKDataSetTableAdapters;
using BioNetACSLib;

namespace SDKSampleCSharp
{
    public partial class SDKMainForm : Form
    {
        /// <summary>
        /// White 288×352 placeholder shared by all three preview boxes between scans; only
        /// InitEnroll disposes and recreates it.
        /// </summary>
        private Bitmap m_bmpInitialization;

        /// <summary>
        /// Number of CaptureStart events in the current enrollment; EnrollStart resets it, and it
        /// is used modulo 3 to pick the preview slot.
        /// </summary>
        private int m_iCaptureCount;		// capture count
        /// <summary>
        /// 24-bit pixel buffers handed to CreateBitmap, one per preview slot, sized in InitEnroll
        /// to hold 288×352 pixels of three bytes each.
        /// </summary>
        private byte[] m_raw1 = null;
        private byte[] m_raw2 = null;
        private byte[] m_raw3 = null;
        /// <summary>
        /// Bitmaps currently shown in the preview boxes; whichever code replaces one disposes the
        /// previous bitmap first.
        /// </summary>
        private Bitmap m_bmp1 = null;
        private Bitmap m_bmp2 = null;
        private Bitmap m_bmp3 = null;

        /// <summary>
        /// Selectors passed to LED_CONTROL_DELAY; any other value leaves all three LEDs off during
        /// the delay.
        /// </summary>
        private const byte RED_LED = 0;
        private const byte GREEN_LED = 1;
        private const byte BLUE_LED = 2;

        /// <summary>
        /// Copies of the latest raw image for each slot, written by the enroll CaptureEnd handler
        /// and stored into the Image1 to Image3 columns by AddFinger.
        /// </summary>
        private byte[] dbImg1;
        private byte[] dbImg2;
        private byte[] dbImg3;

		/// <summary>
		/// True while Enroll or CaptureImage/ExtractFeatures run, so RowEnter does not redraw the
		/// previews from the grid mid-scan.
		/// </summary>
		private bool scanInProgress;

        /// <summary>
        /// Next FingerprintID to assign; InitEnroll sets it to one more than the largest stored ID.
        /// </summary>
        private int nextFPNumber=1;
        private FPSDKDataSet ds;
        private FPSDKDataSet.FingerprintsDataTable fpTable;
		/// <summary>
		/// Mirror of the LED checkbox, read before each LED_CONTROL_DELAY call.
		/// </summary>
		private bool m_ChkLED;

        // Entry point for the application
        [STAThread]
        static void Main() 
		{
			Application.EnableVisualStyles();
			Application.SetCompatibleTextRenderingDefault(false);
			Application.Run(new SDKMainForm());
		}
		
		public SDKMainForm()
		{
			InitializeComponent();

			// initialize
            m_ChkLED = ChkBox_for_LED.Checked;
			// Passes the checkbox's initial state (checked by the designer) to the scanner
			// interface; the click handler keeps the two in step afterwards.
			iScannerInterface.BioNetACS._LEDChkBox(m_ChkLED);
            // Must run before InitEnroll, whose storage switch reads the strDataStorageValue set
            // here.
            GetDataStorageSelection();
			InitEnroll();
		}

        private void InitEnroll()
        {
            // disable identify
            btIdentify.Enabled = false;
            
            // 101376 is 288 × 352, the pixel count CreateBitmap reads, so each buffer holds 304128
            // bytes, three per pixel.
            m_raw1 = new byte[101376 * 3];
            m_raw2 = new byte[101376 * 3];
            m_raw3 = new byte[101376 * 3];

            // initialize the image
            if (null != m_bmpInitialization)
            {
                m_bmpInitialization.Dispose();
            }
            m_bmpInitialization = new Bitmap(288, 352);

            int x, y;
            for (x = 0; x < m_bmpInitialization.Width; x++)
            {
                for (y = 0; y < m_bmpInitialization.Height; y++)
                {
                    // Paints the placeholder white pixel by pixel, 101376 SetPixel calls, once per
                    // InitEnroll.
                    m_bmpInitialization.SetPixel(x, y, Color.FromArgb(255, 255, 255));
                }
            }

            // set security level
            comboSecurity.Text = "4";

            // load enrollment data
            ds = new FPSDKDataSet();
            fpTable = ds.Fingerprints;

            // An unrecognised value only shows a message, leaving the table empty, so the grid
            // starts empty and identify stays disabled.
            switch (strDataStorageValue)
            {
                case "SQLdatabase":
                    LoadDataFromSQLdatabase();
                    break;
                case "XMLfile":
                    XMLEnrollDataStore.LoadDataFromXMLFile(ds);
                    break;
                default:
                    MessageBox.Show("Application Error - InitEnroll(): Valid values are \"SQLdatabase\" and \"XMLfile");
                    break;
            }
           

            // add enrollments saved in the database to the grid
            // find the largest print number saved so far
            nextFPNumber = 0;

            // Tracks the highest ID while filling the grid. Example: stored IDs 2, 7 and 5 leave
            // nextFPNumber at 7, then 8 after the loop; an empty table gives 1. Because only the
            // maximum counts, deleting the highest print lets its number be reused at the next
            // start.
            foreach (DataRow fpRow in fpTable.Rows)
            {
                int fpNumber = (int)fpRow["FingerprintID"];
                if (fpNumber > nextFPNumber)
                {
                    nextFPNumber = fpNumber;
                }

                // add the finger to the grid and save a reference
                // to the row in the tag property of the grid row
                string displayNumber = FormatFPNumber(fpNumber);
                dgSavedData.Rows.Add(displayNumber);
                // Rows.Add appends, so the last row is the one just added.
                var newFPRow = dgSavedData.Rows[dgSavedData.Rows.Count - 1];

                // Tag links each grid row to its DataRow; lookup, display and delete all go
                // through it, since the grid is not bound to the table.
                newFPRow.Tag = fpRow;
                newFPRow.Cells[0].ReadOnly = true;
            }
            nextFPNumber++;
            if (fpTable.Rows.Count > 0)
            {
                btIdentify.Enabled = true;
            }
        }

        private void btEnrollNew_Click(object sender, EventArgs e)
        {
            // disable enroll & identify
            btEnrollNew.Enabled = false;
            btIdentify.Enabled = false;
            // Suppresses RowEnter previews while Enroll runs; its capture events fire before it
            // returns.
            scanInProgress = true;

            // initialize
            ptImage1.Image = m_bmpInitialization;
            ptImage2.Image = m_bmpInitialization;
            ptImage3.Image = m_bmpInitialization;
            

            //capture images
            int nRet = bioNetACSEnroll.Enroll();
            scanInProgress = false;
            btEnrollNew.Enabled = true;
            
            // enrollment is not finished. return failure.
            if (0 == nRet)
            {
                lbMessage.BackColor = Color.Salmon;
                lbMessage.ForeColor = Color.Black;
                lbMessage.Text = "Fingerprint capture failed.";

                //if failed enroll, identify is enabled when data exists
                if (dgSavedData.Rows.Count > 0)
                { btIdentify.Enabled = true; }
                else
                { btIdentify.Enabled = false; }
				
				//LED Control error case
				if (m_ChkLED == true)
					{ LED_CONTROL_DELAY(RED_LED,1000); }
				
                return;
            }

            // Exactly three captures gets the first message; any other count, such as after a
            // fourth capture was requested, gets the second.
            if (m_iCaptureCount == 3)
            {
                lbMessage.BackColor = Color.ForestGreen;
                lbMessage.ForeColor = Color.White;
                lbMessage.Text = "Fingerprint capture succeeded.";
            }
            else
            {
                lbMessage.BackColor = Color.Thistle;
                lbMessage.ForeColor = Color.Black;
                lbMessage.Text = "Fingerprint capture enrollment succeeded.";
            }

            //if succeeded enrollment, identify is enabled
            btIdentify.Enabled = true;

            // save feature data
            int idx = nRet % 6;
            byte[] featureData = bioNetACSEnroll.GetFeat(idx);

            // Even when AddFinger finds a duplicate and adds nothing, the method still goes on to
            // the green LED below.
            AddFinger(featureData);

			//LED Control - ON when fingerprint captured.
			if (m_ChkLED == true)
				{ LED_CONTROL_DELAY(GREEN_LED,1000); }

        }

        // will return a five digit, zero padded string
        private string FormatFPNumber(int fpNumber)
        {
            // Example: 42 becomes "00042"; PadLeft never truncates, so 123456 stays six digits.
            return fpNumber.ToString().PadLeft(5, '0');
        }

        private void AddFinger(byte[] enrollFeature)
        {
            int itemNumber=0;
            int gridRowIndex=0;

            // A match against any stored print, at the level currently in the combo, returns
            // before a row is created, so one finger is not stored twice.
            if (FeatureInDatabase(enrollFeature, out itemNumber, out gridRowIndex))
            {
                lbMessage.Text = "Print already in database as " + FormatFPNumber(itemNumber);
                return;
            }

            DataRow newRow = fpTable.NewRow();
            newRow["FingerprintID"] = nextFPNumber;
            // These images are the latest captures for each slot from the enroll CaptureEnd
            // handler.
            newRow["Image1"] = dbImg1;
            newRow["Image2"] = dbImg2;
            newRow["Image3"] = dbImg3;
            newRow["Feature"] = enrollFeature;

            fpTable.Rows.Add(newRow);
            
            // add the finger to the grid and save a reference
            // to the row in the tag property of the grid row
            string displayNumber = FormatFPNumber(nextFPNumber);
            dgSavedData.Rows.Add(displayNumber);
            var newFPRow = dgSavedData.Rows[dgSavedData.Rows.Count - 1];

            newFPRow.Tag = newRow;
            // Setting CurrentCell moves the current row, which raises RowEnter; with
            // scanInProgress already false, that redraws the previews from the new row's stored
            // images.
            newFPRow.Selected = true;            
            dgSavedData.CurrentCell = newFPRow.Cells[0];

            nextFPNumber++;

			//Save Enroll data to the database
            SaveData();
        }

        private bool FeatureInDatabase(byte[] testFeature, out int itemNumber, out int gridRowIndex)
        {
            // Level comes from the combo text on every call, so a change in the combo applies to
            // the next comparison.
            bioNetACSEnroll.SetSecurityLevel(Convert.ToInt32(comboSecurity.Text));

            // go through all items in database, and check if identical
            dgSavedData.ClearSelection();

            // Rows are checked in grid order and the first positive comparison wins, so with
            // several matches the earliest row is reported.
            foreach (DataGridViewRow dgRow in dgSavedData.Rows)
            {
                DataRow fpRow = dgRow.Tag as DataRow;

                byte[] enrollFeature = (byte[])fpRow["Feature"];

                // if matched
                int nIdentifyResult = bioNetACSIdentify.CompareFeature9052vs9052(testFeature, enrollFeature);

                // Any result above zero counts as a match; zero or below moves on to the next row.
                if (nIdentifyResult > 0)
                {
                    dgRow.Selected = true;

                    itemNumber = (int)fpRow["FingerprintID"];
                    gridRowIndex = dgRow.Index;
                    return true;
                }
            }
            // -1 in both outputs marks no match; callers only use them when true is returned.
            itemNumber = -1;
            gridRowIndex = -1;
            return false;
        }

        private void bioNetACSEnroll_EnrollStart()
        {
            bioNetACSEnroll.SetSecurityLevel(Convert.ToInt32(comboSecurity.Text));
            // Reset here so CaptureStart numbers this enrollment's captures from 1.
            m_iCaptureCount = 0;
        }

        private void bioNetACSEnroll_EnrollEnd(int captureImageCount, int resultFeatureCount)
        {
        }

        private void bioNetACSEnroll_CaptureStart(int beginIndex)
        {
            // Captures 1 to 3 are the normal scans; reaching 4 means the control asked for more.
            m_iCaptureCount++;

            //do not support additional image
            if (m_iCaptureCount == 4)
            {
                lbMessage.Text = "Additional Scan is required.";

                MessageBox.Show("Fingerprint image is not good. Additional image capture is required.", "[Fingerprint Enrollment]");

                //initialize image
                ptImage1.Image = m_bmpInitialization;
                ptImage2.Image = m_bmpInitialization;
                ptImage3.Image = m_bmpInitialization;

                // Repaints the whole form so the cleared previews show before the next scan.
                this.Refresh();
            }

            lbMessage.BackColor = Color.RoyalBlue;
            lbMessage.ForeColor = Color.White;
            lbMessage.Text = "Scan your finger.";
            // Refresh forces the paint now, since the UI thread is busy inside Enroll and ordinary
            // repaints would wait.
            lbMessage.Refresh();
        }


        private Bitmap CreateBitmap(byte[] rawImage, byte[] rawData)
        {
            // The loop reads the first 101376 bytes of the rotated image and writes each gray byte
            // three times as blue, green and red, filling 304128 bytes, which equals 864 × 352.
            byte[] upright = BioNetACSLib.BioNetACSDLL._RotateImage(rawImage, true);
            int iRawIndex = 0;
            for (int i = 0; i < 101376; i++)
            {
                rawData[iRawIndex++] = upright[i];
                rawData[iRawIndex++] = upright[i];
                rawData[iRawIndex++] = upright[i];
            }

            // Stride 864 is 288 pixels × 3 bytes, a multiple of 4 as GDI+ requires. The pixels are
            // copied into the bitmap's own memory, since a 24bpp bitmap drawn straight from the
            // buffer does not show under Mono's libgdiplus.
            Bitmap bitmap = new Bitmap(288, 352, PixelFormat.Format24bppRgb);
            BitmapData bits = bitmap.LockBits(new Rectangle(0, 0, 288, 352), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb);
            System.Runtime.InteropServices.Marshal.Copy(rawData, 0, bits.Scan0, 864 * 352);
            bitmap.UnlockBits(bits);
            return bitmap;
        }

        private void bioNetACSEnroll_CaptureEnd(int index, byte[] tmpImage)
        {
            // Slot is the count modulo 3: captures 1 and 4 go to slot 1, 2 and 5 to slot 2, 3 and
            // 6 to slot 3, so extra scans overwrite earlier ones.
            switch (m_iCaptureCount % 3)
            {
                case 1:
                    dbImg1 = new byte[tmpImage.GetLength(0)];
                    System.Array.Copy(tmpImage, dbImg1, tmpImage.GetLength(0));
                    
                    if (null != m_bmp1)
                    {
                        m_bmp1.Dispose();
                    }
                    m_bmp1 = CreateBitmap(tmpImage, m_raw1);
                    ptImage1.Image = m_bmp1;
                    this.ptImage1.Refresh();
                    break;
                case 2:
                    dbImg2 = new byte[tmpImage.GetLength(0)];
                    System.Array.Copy(tmpImage, dbImg2, tmpImage.GetLength(0));
                    
                    if (null != m_bmp2)
                    {
                        m_bmp2.Dispose();
                    }
                    m_bmp2 = CreateBitmap(tmpImage, m_raw2);
                    ptImage2.Image = m_bmp2;
                    this.ptImage2.Refresh();
                    break;
                default:
                    dbImg3 = new byte[tmpImage.GetLength(0)];
                    System.Array.Copy(tmpImage, dbImg3, tmpImage.GetLength(0));
                    
                    if (null != m_bmp3)
                    {
                        m_bmp3.Dispose();
                    }
                    m_bmp3 = CreateBitmap(tmpImage, m_raw3);
                    ptImage3.Image = m_bmp3;
                    this.ptImage3.Refresh();
                    break;
            }

            // After slots 1 and 2 the user must lift the finger before the next capture; after
            // slot 3 there is no wait.
            if ((m_iCaptureCount % 3) != 0)
            { 
                lbMessage.BackColor = Color.Orange;
                lbMessage.ForeColor = Color.Black;
                lbMessage.Text = "Remove your finger.";
                lbMessage.Refresh();

                // Polls every 50 ms on the UI thread until the sensor reports no finger; the form
                // does not respond meanwhile.
                while (bioNetACSEnroll.IsFingerOnSensor())
                {
                    System.Threading.Thread.Sleep(50);
                }
            }
        }

        private void bioNetACSIdentify_CaptureStart(int beginIndex)
        {
            lbMessage.BackColor = Color.RoyalBlue;
            lbMessage.ForeColor = Color.White;
            lbMessage.Text = "Scan your finger.";
            lbMessage.Refresh();
        }

        private void bioNetACSIdentify_CaptureEnd(int index, byte[] tmpImage)
        {
            // Clears the prompt text but leaves the colours set by CaptureStart.
            lbMessage.Text = " ";
        }


        private void btIdentify_Click(object sender, EventArgs e)
        {
            // disable enroll & identify
            scanInProgress = true;
            btEnrollNew.Enabled = false;
            btIdentify.Enabled = false;

            // initialize
            ptImage1.Image = m_bmpInitialization;
            // Each preview is repainted at once because the capture call below blocks the UI
            // thread.
            this.ptImage1.Refresh();
            
            ptImage2.Image = m_bmpInitialization;
            this.ptImage2.Refresh();

            ptImage3.Image = m_bmpInitialization;
            this.ptImage3.Refresh();

            // capture
            byte[] identifyRaw = bioNetACSIdentify.CaptureImage();

            // identify
            byte[] identifyData = bioNetACSIdentify.ExtractFeatures(identifyRaw);
            scanInProgress = false;

            int itemNumber = 0;
            int gridRowIndex = 0;
            // Same comparison as the enrollment duplicate check, against every grid row.
            if (FeatureInDatabase(identifyData, out itemNumber, out gridRowIndex))
            {
                lbMessage.BackColor = Color.ForestGreen;
                lbMessage.ForeColor = Color.White;
                lbMessage.Text = "Fingerprint found as # " + FormatFPNumber(itemNumber) + ".";

                // Shows the stored images of the matched row in the three preview boxes.
                DisplayGridPrints(gridRowIndex);
                //matched

				//LED Control - ON when fingerprint matched.
				if (m_ChkLED == true)
					{ LED_CONTROL_DELAY(GREEN_LED,1000); }
            }
            else
            {
                lbMessage.BackColor = Color.Salmon;
                lbMessage.ForeColor = Color.Black;
                lbMessage.Text = "Fingerprint not found.";
                
				//LED Control - RED ON when match failed.
				if (m_ChkLED == true)
					{ LED_CONTROL_DELAY(RED_LED,1000); }
            }            
            // Both buttons end enabled whatever the result.
            btEnrollNew.Enabled = true;
            btIdentify.Enabled = true;

        }

        private void DisplayGridPrints(int gridRowIndex)
        {
            var fpRow = dgSavedData.Rows[gridRowIndex];
            var printRecord = fpRow.Tag as DataRow;
            if (printRecord != null)
            {
                // As in CaptureEnd, each preview is kept in m_bmp1 to m_bmp3 and the one it
                // replaces is disposed.
                if (null != m_bmp1) { m_bmp1.Dispose(); }
                if (null != m_bmp2) { m_bmp2.Dispose(); }
                if (null != m_bmp3) { m_bmp3.Dispose(); }
                ptImage1.Image = m_bmp1 = CreateBitmap((byte[])printRecord["Image1"], m_raw1);
                ptImage2.Image = m_bmp2 = CreateBitmap((byte[])printRecord["Image2"], m_raw2);
                ptImage3.Image = m_bmp3 = CreateBitmap((byte[])printRecord["Image3"], m_raw3);
            }
        }

        private void dgSavedData_RowEnter(object sender, DataGridViewCellEventArgs e)
        {
            // A negative index is not a data row, so it is ignored.
            if (e.RowIndex < 0)
            {
                return;
            }

            // Mid-scan the previews belong to the capture, so grid focus changes must not replace
            // them.
            if (scanInProgress)
            {
                return;
            }

            DisplayGridPrints(e.RowIndex);
        }

        private void contextMenuStrip1_ItemClicked(object sender, ToolStripItemClickedEventArgs e)
        {
            bool saveRequired = false;
            // Dispatches on the menu item's text, so these strings must match the item texts set
            // in the designer.
            switch (e.ClickedItem.Text)
            {
                case "Delete Row":
                    // prompt for confirmation
                    var curGridRow = dgSavedData.CurrentRow;
                    if (curGridRow != null)
                    {
                        var printRecord = curGridRow.Tag as DataRow;
                        if (printRecord != null)
                        {
                            if (MessageBox.Show("Delete fingerprint # " + FormatFPNumber((int)printRecord["FingerprintID"]) + "?", "PRIRADEX SDK", MessageBoxButtons.YesNo)
                                == DialogResult.Yes)
                            {
                                // DataRow.Delete marks the row deleted, or removes it outright if
                                // it was added and never accepted; the grid row is removed
                                // separately.
                                printRecord.Delete();
                                dgSavedData.Rows.Remove(curGridRow);

                                saveRequired = true;
                            }
                        }
                    }
                    break;
                case "Delete All":
                    if (MessageBox.Show("Delete all data?", "PRIRADEX SDK", MessageBoxButtons.YesNo)
                       == DialogResult.Yes)
                    {
                        // Walks backwards so removing a row does not shift the indices still to
                        // visit; rows without a DataRow tag are kept.
                        for (int i = dgSavedData.Rows.Count - 1; i >= 0; i--)
                        {
                            var dgRow = dgSavedData.Rows[i];
                            var printRecord = dgRow.Tag as DataRow;
                            if (printRecord != null)
                            {
                                printRecord.Delete();
                                dgSavedData.Rows.Remove(dgRow);
                            }
                        }
                        // Set after confirmation even when the grid was empty, so a save still
                        // runs.
                        saveRequired = true;
                    }
                    break;
            }
			
			// One save covers every deletion made by this click.
			if (saveRequired) { SaveData(); }
		}
		
        private void btnDataConfig_Click(object sender, EventArgs e)
        {
            Form dataconfigForm = new SDKDataConfigForm();
            // Modal; nothing here reloads data after it closes.
            dataconfigForm.ShowDialog();
        }

        private void btnExit_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void GetDataStorageSelection()
        {
            // ApplicationSettingsBase.Upgrade carries saved user settings forward; clearing the
            // flag keeps it from running again in this session.
            if (Properties.Settings.Default.ShouldUpgrade)
            {
                Properties.Settings.Default.Upgrade();
                Properties.Settings.Default.ShouldUpgrade = false;
            }

            // Expected to be "SQLdatabase" or "XMLfile"; load and save both switch on it.
            strDataStorageValue = Properties.Settings.Default.DataStorageValue;
        }

        private void LoadDataFromSQLdatabase()
        {
            // A new adapter is made for each fill and disposed afterwards.
            using (FingerprintsTableAdapter ta = new FingerprintsTableAdapter())
            {
                ta.Fill(fpTable);
            }
        }

        private void SaveDatatoSQLdatabase()
        {
            using (FingerprintsTableAdapter ta = new FingerprintsTableAdapter())
            {
                // Update writes added and deleted rows; AcceptChanges then marks all rows
                // unchanged so the next save sends only later changes.
                ta.Update(fpTable);
                fpTable.AcceptChanges();
            }
        }

        /// <summary>
        /// Public and static; InitEnroll and SaveData both read it.
        /// </summary>
        public static string strDataStorageValue;

        private void SaveData()
        {
            // Any exception from either store is shown as a message and swallowed, and the
            // in-memory table and grid keep the change.
            try
            {
                switch (strDataStorageValue)
                {
                    case "SQLdatabase":
                        SaveDatatoSQLdatabase();
                        break;
                    case "XMLfile":
                        XMLEnrollDataStore.SaveDatatoXMLfile(ds);
                        break;
                    default:
                        MessageBox.Show("Application Error - SaveData(): Valid values are \"SQLdatabase\" and \"XMLfile");
                        break;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Error saving data: " + ex.Message);
            }
        }

        private void comboSecurity_SelectedIndexChanged(object sender, EventArgs e)
        {
        }

		private void LED_CONTROL_DELAY(byte ledidx, int delay)
		{
            // A zero result from opening means no LED changes and no close call.
            if (BioNetACSDLL._OpenNetAccessDevice() == 0) { return; }
            
			bool redled = false;
			bool greenled = false;
			bool blueled = false;
				
			if (ledidx == RED_LED) { redled = true; }
			else if (ledidx == GREEN_LED) { greenled = true; }
			else if (ledidx == BLUE_LED) { blueled = true; }
			// Exactly one LED is lit for a known selector.
			BioNetACSDLL._ControlLED(redled, greenled, blueled);

			// Blocks the calling UI thread for delay milliseconds; every caller here passes 1000.
			Thread.Sleep(delay);
			
			// Leaves the blue LED on, then closes the device opened above.
			BioNetACSDLL._ControlLED(false, false, true); //blue led on
            BioNetACSDLL._CloseNetAccessDevice();
		}
		
		private void ChkBox_for_Led_Click(object sender, EventArgs e)
		{
			// Keeps m_ChkLED and the scanner interface in step with the checkbox.
			if (ChkBox_for_LED.Checked == true)
			{
				m_ChkLED = true;
				iScannerInterface.BioNetACS._LEDChkBox(true);
			}
			else
			{
				m_ChkLED = false;
				iScannerInterface.BioNetACS._LEDChkBox(false);
			}
		}
		
		private void ChkSensor_Click(object sender, EventArgs e)
		{
			if (ChkSensor.Checked == true)
			{
				// Forwards the touch-sensor setting to the scanner interface; nothing else here
				// reads it.
				iScannerInterface.BioNetACS._SensorChkBox(true);
			}
			else
			{
				iScannerInterface.BioNetACS._SensorChkBox(false);
			}
		}

		private void OnCheckBlink()
		{
        
		}
	}
}
