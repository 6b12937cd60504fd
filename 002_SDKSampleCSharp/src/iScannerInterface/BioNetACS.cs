/*
 * A WinForms control that drives a fingerprint scanner through the native BioNetACSDLL wrapper and
 * shows each frame live in a docked picture box. Captures poll the sensor on the UI thread, with
 * Application.DoEvents keeping the window responsive. Enroll fills six reusable image and feature
 * slots through _Capture, then GetImage and GetFeat copy slots out by one-based index.
 * CaptureStart and CaptureEnd are raised around each capture, and EnrollStart and EnrollEnd around
 * enrollment. Two static flags, set through _LEDChkBox and _SensorChkBox, are shared by every
 * instance and change how the next capture drives the LED and touch sensor.
 */
namespace iScannerInterface
{
	using System;
	using System.Drawing;
	using System.ComponentModel;
	using System.Windows.Forms;
    using System.Diagnostics;
    using System.Drawing.Imaging;
    using System.Runtime.InteropServices;

    public partial class BioNetACS : System.Windows.Forms.UserControl, IBioNetACS
    {
        /// <summary>
        /// Shared capture buffer, sized by the native library, that CaptureImage fills and returns
        /// on every call.
        /// </summary>
        byte[] image = new byte[BioNetACSLib.BioNetACSDLL._GetImgSize()];
        byte[] feat = new byte[BioNetACSLib.BioNetACSDLL._GetFeatSize()];
        private System.Windows.Forms.PictureBox pbImage;		
        private System.Drawing.Bitmap m_bmp = null;
        /// <summary>
        /// Staging array indexed [x, y, channel], which _LoadImage fills with three equal channel
        /// values per pixel.
        /// </summary>
        private byte[,,] buf;
        private bool m_CheckBlink;
        /// <summary>
        /// Static, so one setting applies to every BioNetACS instance; it is read fresh on each
        /// poll in _Capture.
        /// </summary>
        private static bool m_ChkBox_for_LED = false;					//밝기 조절
        private static bool m_ChkSensor = false;						//민감도 조절

        //apply enroll
        private const int MAX_IMAGE = 6;
        private const int MAX_FEATURE = 6;
        /// <summary>
        /// These three values are set only by Enroll and keep their values until the next Enroll
        /// call.
        /// </summary>
        private int enrollImageCount;
        private int enrollFeatCount;
        private int enrollResult;
        /// <summary>
        /// Slots 0 to 2 hold the first three enrollment captures and slots 3 to 5 the extra three;
        /// the arrays are reused in place on every Enroll.
        /// </summary>
        private byte[][] FingerImage;
        private byte[][] FingerFeat;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components = null;
        public BioNetACS()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();
            // Makes the control repaint its whole area when resized, not only the newly exposed
            // part.
            SetStyle(ControlStyles.ResizeRedraw, true);

            buf = new byte[BioNetACSLib.BioNetACSDLL._GetImgWidth(), BioNetACSLib.BioNetACSDLL._GetImgHeight(), 3];

            // Initializes the native algorithm once per control, before any extraction, comparison
            // or enrollment call this control makes.
            BioNetACSLib.BioNetACSDLL._AlgoInit();

            //enroll 등록을 위한 배열 merge
            FingerImage = new byte[MAX_IMAGE][];
            // Slots are allocated once here; _Capture and the native enroll calls write into them
            // without reallocating.
            for (int i = 0; i < MAX_IMAGE; i++)
            {
                FingerImage[i] = new byte[BioNetACSLib.BioNetACSDLL._GetImgSize()];
            }

            FingerFeat = new byte[MAX_FEATURE][];
            for (int i = 0; i < MAX_FEATURE; i++)
            {
                FingerFeat[i] = new byte[BioNetACSLib.BioNetACSDLL._GetFeatSize()];
            }
        }


        #region API wrapper
        //Inteface funcion 


        //지문 이미지 캡쳐
        public byte[] CaptureImage()
        {
            // Captures into the shared field buffer; each call overwrites the array returned by
            // the previous call, so callers keeping an image must copy it. A failed capture leaves
            // it blank.
            _Capture(image, 0, 0);
            return image;
        }

        public int GetEnrollImageCount()
        {
            return enrollImageCount;
        }

        public int GetEnrollFeatCount()
        {
            return enrollFeatCount;
        }

        public int GetEnrollResult()
        {
            return enrollResult;
        }

        //index = 1~3
        public byte[] GetImage(int index)
        {
            // Returns a copy, so callers can keep it across later enrollments. An index outside 1
            // to 6 makes Array.Copy throw; the error is shown and a zero-filled array is returned.
            byte[] tmpImage = new byte[BioNetACSLib.BioNetACSDLL._GetImgSize()];
            try
            {
                Array.Copy(FingerImage[index - 1], 0, tmpImage, 0, BioNetACSLib.BioNetACSDLL._GetImgSize());
            }
            catch (Exception e)
            {
                Trace.WriteLine(e);
                MessageBox.Show(e.Message, "[BioNetACS]", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            return tmpImage;
        }

        //index = 1~3
        public byte[] GetFeat(int index)
        {
            // Same copy-out rule as GetImage: one-based index, and a zero-filled array comes back
            // when the index is out of range.
            byte[] tmpFeat = new byte[BioNetACSLib.BioNetACSDLL._GetFeatSize()];
            try
            {
                Array.Copy(FingerFeat[index - 1], 0, tmpFeat, 0, BioNetACSLib.BioNetACSDLL._GetFeatSize());
            }
            catch (Exception e)
            {
                Trace.WriteLine(e);
                MessageBox.Show(e.Message, "[BioNetACS]", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            return tmpFeat;
        }


        public void SetSecurityLevel(int newSecurityLevel)
        {
            BioNetACSLib.BioNetACSDLL._PutSecurityLevel(newSecurityLevel);			//minium 1,  max 9
        }

        //Feature 매칭 결과 (int)
        public int CompareFeature9052vs9052(byte[] pOne9052, byte[] pTwo9052)
        {
            // Passes the native comparison score through unchanged; no range check is done here.
            return BioNetACSLib.BioNetACSDLL._CompareFt9052vs9052(pOne9052, pTwo9052);
        }

        //이미지로부터 Feature 추출
        public byte[] ExtractFeatures(byte[] pImg)
        {
            // A fresh array per call. An exception from the native call is shown in a message box
            // and not rethrown, so the caller still receives the array.
            byte[] tmpFeat = new byte[BioNetACSLib.BioNetACSDLL._GetFeatSize()];
            try
            {
                BioNetACSLib.BioNetACSDLL._ExtractFt(pImg, tmpFeat);
            }
            catch (Exception e)
            {
                Trace.WriteLine(e);
                MessageBox.Show(e.Message, "[BioNetACS]", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            return tmpFeat;
        }

        public int Enroll()
        {
            // Reset first so a failed run never reports the counts of an earlier one.
            enrollImageCount = 0;
            enrollFeatCount = 0;
            enrollResult = 0;

            //중간 과정에서만 사용하는 배열
            byte[][] FingerTemp_FEAT = new byte[2][];	//multi-template 기준으로 2로 정의
            for (int i = 0; i < 2; i++)
                FingerTemp_FEAT[i] = new byte[BioNetACSLib.BioNetACSDLL._GetFeatSize()];

            Fire_EnrollStart();

            //capture 과정을 반복하던 것을 풀어준, enroll 샘플 코드
            // A failed capture ends the enrollment as failed (result 0), with no further captures.
            bool captured = true;
            // Each capture reports CaptureStart and CaptureEnd with its slot index, 0 to 2 here.
            for (int capCnt = 0; capCnt < 3; capCnt++)
            {
                captured = captured && _Capture(FingerImage[capCnt], capCnt, 2);
            }
            //1st _Capture를 거친 후, Enroll API로 단일 템플릿 등록 시도 
            if (captured)
                enrollResult = BioNetACSLib.BioNetACSDLL._Enroll_SingleTemplate(FingerImage[0], FingerImage[1],
                    FingerImage[2], FingerFeat[0], FingerFeat[1], FingerFeat[2], FingerTemp_FEAT[0]);
            // -1 from the single-template call means the three images did not make one template;
            // it is reached only when all three captures succeeded.
            if (enrollResult == -1)
            {
                //단일 템플릿 등록 실패시에는 3 장 이미지 추가로 Capture 수행 후 멀티 템플릿 등록 시도 
                for (int capCnt = 3; capCnt < MAX_IMAGE; capCnt++)
                {
                    // captured is still true on entry, so slots 3 to 5 are filled unless one of
                    // these captures fails.
                    captured = captured && _Capture(FingerImage[capCnt], capCnt, MAX_IMAGE - 1);
                }
                // Cleared so a skipped multi-template call ends as failure (0), not as the earlier
                // -1.
                enrollResult = 0;
                if (captured)
                    enrollResult = BioNetACSLib.BioNetACSDLL._Enroll_MultiTemplate(FingerFeat[0], FingerFeat[1],
                        FingerFeat[2], FingerImage[3], FingerImage[4], FingerImage[5], FingerTemp_FEAT[0], FingerTemp_FEAT[1]);
                if (enrollResult > 0)
                {
                    int Index = 0;
                    int Index2 = 0;

                    // The result packs two one-based slot numbers as tens and units; for example
                    // 23 gives Index 2 and Index2 3, and after the decrements the new templates
                    // overwrite FingerFeat[1] and FingerFeat[2].
                    Index = enrollResult / 10;
                    Index2 = enrollResult % 10;

                    enrollImageCount = 2;
                    enrollFeatCount = 2;

                    --Index;
                    --Index2;
                    //newly created template 덮어 씌우기 				
                    Array.Copy(FingerTemp_FEAT[0], 0, FingerFeat[Index], 0, FingerFeat[0].Length);
                    Array.Copy(FingerTemp_FEAT[1], 0, FingerFeat[Index2], 0, FingerFeat[0].Length);
                }
            }
            else if (enrollResult > 0)
            {
                //단일 템플릿 등록 성공
                Array.Copy(FingerTemp_FEAT[0], 0, FingerFeat[enrollResult - 1], 0, FingerFeat[0].Length);
                // On single-template success enrollResult is a one-based slot: 2 copies the new
                // template over FingerFeat[1]. The counts report three images and one template.
                enrollImageCount = 3;
                enrollFeatCount = 1;
            }
            else
            {
                //앞선 과정에서 3장 Enroll Fail
                enrollImageCount = 0;
                enrollFeatCount = 0;
            }
            // Fires on every path, including failure, where both counts are 0.
            Fire_EnrollEnd(enrollImageCount, enrollFeatCount);
            return enrollResult;
        }

        public bool IsFingerOnSensor()
        {
            // True only when the device opens with 1 and a read returns nonzero. Close is called
            // even when the open failed.
            bool IsFingerOn = true;
            int ret = 0;
            if (BioNetACSLib.BioNetACSDLL._OpenNetAccessDevice() == 1)
            {
                // A local buffer that hides the field of the same name, so this check leaves the
                // image returned by CaptureImage untouched.
                byte[] image = new byte[BioNetACSLib.BioNetACSDLL._GetImgSize()];
                ret = BioNetACSLib.BioNetACSDLL._GetNetAccessImage(image);
                if (ret == 0)
                {
                    IsFingerOn = false;
                }
            }
            else
            {
                IsFingerOn = false;
            }
            BioNetACSLib.BioNetACSDLL._CloseNetAccessDevice();
            return IsFingerOn;
        }
        #endregion

        //지문 이미지 캡쳐, 기본적인 _Capture 과정
        // Returns true when an image was taken. The buffer is cleared first, so a failed capture
        // leaves it blank, not holding an earlier image.
        private bool _Capture(byte[] imageBuffer, int currentIndex, int lastIndex)
        {
            bool blink = false;
            int ret = 0;
            Array.Clear(imageBuffer, 0, imageBuffer.Length);

            // Without a connected device this returns before CaptureStart, so neither capture
            // event fires.
            if (BioNetACSLib.BioNetACSDLL._GetDeviceStatus() != 1)
            {
                MessageBox.Show("Failed to connect to USB scanner.", "[Error]", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return false;
            }
            // Indexes are 0 to 5 during Enroll and 0 for CaptureImage.
            Fire_CaptureStart(currentIndex);

            Cursor.Current = Cursors.WaitCursor;
            // Any nonzero open result counts as opened here, unlike IsFingerOnSensor, which
            // requires exactly 1.
            if (BioNetACSLib.BioNetACSDLL._OpenNetAccessDevice() != 0)
            {
                if (m_ChkSensor)
                {
                    // Touch sensing is switched on only when the sensor flag is set, but after
                    // polling it is switched off in every path.
                    BioNetACSLib.BioNetACSDLL._ControlTOUCH(true);
                }
                // Polls the sensor at most 50 times, pumping messages between tries so the live
                // image repaints; if no finger arrives in time CaptureEnd still fires, and the
                // capture counts as failed.
                for (int i = 0; i < 50; ++i)
                {
                    if (m_ChkBox_for_LED)
                    {
                        if (m_CheckBlink == true)
                        {
                            // With blinking enabled this branch only runs when blink is set, and
                            // blink is never set in this method.
                            if (blink == true)
                            {
                                if (i % 2 == 1)
                                {
                                    BioNetACSLib.BioNetACSDLL._ControlLED(false, false, true);
                                }
                                else
                                {
                                    BioNetACSLib.BioNetACSDLL._ControlLED(false, false, false);
                                }
                            }
                        }
                        else
                        {
                            // Without blinking, the LED is set on for odd tries and off for even
                            // ones, so it flashes while the sensor is polled.
                            if (i % 2 == 1)
                            {
                                BioNetACSLib.BioNetACSDLL._ControlLED(false, false, true);
                            }
                            else
                            {
                                BioNetACSLib.BioNetACSDLL._ControlLED(false, false, false);
                            }
                        }
                    }
                    // Every frame is drawn, even when no finger is present, giving a live preview.
                    ret = BioNetACSLib.BioNetACSDLL._GetNetAccessImage(imageBuffer);
                    _LoadImage(imageBuffer);
                    // -1 ends polling at once: the LED and touch sensor are switched off and the
                    // device is closed here.
                    if (ret == -1)
                    {
                        if (m_ChkBox_for_LED)
                        {
                            BioNetACSLib.BioNetACSDLL._ControlLED(false, false, false);
                        }
                        BioNetACSLib.BioNetACSDLL._ControlTOUCH(false);
                        BioNetACSLib.BioNetACSDLL._CloseNetAccessDevice();
                        break;
                    }
                    else if (ret > 1)
                    {
                        // A value above 1 means an image was taken; 0 and 1 keep polling.
                        break;
                    }
                    Application.DoEvents();
                }

                // A -1 read has already switched off and closed the device inside the loop.
                if (ret != -1)
                {
                    if (m_ChkBox_for_LED)
                    {
                        BioNetACSLib.BioNetACSDLL._ControlLED(false, false, false);
                    }
                    BioNetACSLib.BioNetACSDLL._ControlTOUCH(false);
                }
            }
            // ret is still 0 when the open failed, so close runs in that case too.
            if (ret != -1)
                BioNetACSLib.BioNetACSDLL._CloseNetAccessDevice();
            Cursor.Current = Cursors.Default;
            // Handlers receive the capture buffer itself, the same array held in FingerImage or
            // the image field, not a copy.
            Fire_CaptureEnd(currentIndex, imageBuffer);
            // Only a result above 1 counts as success; -1, 0, 1 and a timeout all return false.
            return ret > 1;
        }

        public void SaveImage()
        {
        }

        /// <summary>
        /// Shows the raw image (352 samples a column, both axes mirrored) upright in pbImage, each
        /// sample inverted, and repaints at once, since _Capture keeps the UI thread busy.
        /// </summary>
        private void _LoadImage(byte[] raw)
        {
            byte[] upright = BioNetACSLib.BioNetACSDLL._RotateImage(raw, true);
            if (m_bmp != null)
                m_bmp.Dispose();
            // A new bitmap is built for each frame, and the previous one is disposed above.
            m_bmp = new Bitmap(288, 352, PixelFormat.Format24bppRgb);
            BitmapData bits = m_bmp.LockBits(new Rectangle(0, 0, 288, 352), ImageLockMode.WriteOnly, PixelFormat.Format24bppRgb);
            for (int y = 0; y < 352; y++)
            {
                for (int x = 0; x < 288; x++)
                {
                    for (int j = 0; j < 3; j++)
                    {
                        // Reads the rotated image row-major at 288 samples a row and copies each
                        // value into all three channels, giving a gray pixel.
                        buf[x, y, j] = upright[288 * y + x];
                        // Uses Stride rather than 3 * 288 because bitmap rows can be padded; for
                        // example x = 1, y = 2 writes bytes Stride * 2 + 3 to Stride * 2 + 5.
                        Marshal.WriteByte(bits.Scan0, bits.Stride * y + 3 * x + j, buf[x, y, j]);
                    }
                }
            }
            m_bmp.UnlockBits(bits);
            pbImage.Image = m_bmp;
            Refresh();
        }

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            // Disposed whether or not disposing is true.
            if (m_bmp != null)
                m_bmp.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.pbImage = new System.Windows.Forms.PictureBox();
            this.SuspendLayout();
            // 
            // pbImage
            // 
            this.pbImage.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pbImage.Location = new System.Drawing.Point(0, 0);
            this.pbImage.Name = "pbImage";
            this.pbImage.Size = new System.Drawing.Size(264, 352);
            this.pbImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.pbImage.TabIndex = 0;
            this.pbImage.TabStop = false;
            // 
            // BioNetACS
            // 
            this.Controls.Add(this.pbImage);
            this.Name = "BioNetACS";
            this.Size = new System.Drawing.Size(264, 352);
            this.Load += new System.EventHandler(this.BioNetACS_Load);
            this.ResumeLayout(false);

        }

        #region Event 
        //API Callbacks
        public event Event_CaptureStart CaptureStart;
        public event Event_EnrollStart EnrollStart;
        public event Event_EnrollEnd EnrollEnd;
        public event Event_CaptureEnd CaptureEnd;

        /// <summary>
        /// Public, so callers can raise these events directly; nothing happens when no handler is
        /// attached.
        /// </summary>
        public void Fire_CaptureStart(int beginIndex)
        {
            if (CaptureStart != null) CaptureStart(beginIndex);
        }

        public void Fire_EnrollStart()
        {
            if (EnrollStart != null) EnrollStart();
        }

        public void Fire_EnrollEnd(int captureImageCount, int resultFeatureCount)
        {
            if (EnrollEnd != null) EnrollEnd(captureImageCount, resultFeatureCount);
        }

        public void Fire_CaptureEnd(int index, byte[] tmpImage)
        {
            if (CaptureEnd != null) CaptureEnd(index, tmpImage);
        }
        #endregion

        /// <summary>
        /// Draws a zeroed frame so the box shows an image before the first capture.
        /// </summary>
        private void BioNetACS_Load(object sender, System.EventArgs e)
        {			
            _LoadImage(new byte[BioNetACSLib.BioNetACSDLL._GetImgSize()]);
        }

        /// <summary>
        /// Static: changes the LED behaviour of every instance on its next poll.
        /// </summary>
        public static void _LEDChkBox(bool status)
        {
            m_ChkBox_for_LED = status;

        }

        /// <summary>
        /// Static: decides whether any instance turns on touch sensing at the start of its next
        /// capture.
        /// </summary>
        public static void _SensorChkBox(bool status)
        {
            m_ChkSensor = status;
        }
    }

    /// <summary>
    /// Covers only the events and their Fire methods; capture, enrollment and matching are reached
    /// only through the BioNetACS class.
    /// </summary>
    public interface IBioNetACS
    {
        event Event_CaptureStart CaptureStart;
        event Event_EnrollStart EnrollStart;
        event Event_EnrollEnd EnrollEnd;
        event Event_CaptureEnd CaptureEnd;

        void Fire_CaptureStart(int beginIndex);
        void Fire_EnrollStart();
        void Fire_EnrollEnd(int captureImageCount, int resultFeatureCount);
        void Fire_CaptureEnd(int index, byte[] tmpImage);
    }

    /// <summary>
    /// Receives the capture index that _Capture passes as currentIndex.
    /// </summary>
    public delegate void Event_CaptureStart(int beginIndex);
    public delegate void Event_EnrollStart();
    /// <summary>
    /// Receives the image and template counts that Enroll sets: 3 and 1, 2 and 2, or 0 and 0.
    /// </summary>
    public delegate void Event_EnrollEnd(int captureImageCount, int resultFeatureCount);
    /// <summary>
    /// The array passed is the live capture buffer, so handlers that keep it should copy it.
    /// </summary>
    public delegate void Event_CaptureEnd(int index, byte[] tmpImage);
}
