' Wraps a native fingerprint scanner library in a Windows Forms control that captures images,
' shows them and enrolls a finger. Every capture goes through _Capture, which polls the device up
' to 50 times, redraws each read through _LoadImage into the picture box, and raises CaptureStart
' and CaptureEnd around the attempt. Enroll drives three captures and asks the library for a
' single template. When the library answers -1, Enroll captures three more images for a
' two-template result. Images and features are kept in the FingerImage and FingerFeat slots, which
' GetImage and GetFeat copy out by 1-based index. The LED and touch-sensor options are shared by
' all instances through static setters.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Runtime.InteropServices

Namespace BioNetACSLib
    Public Class BioNetACS
        Inherits UserControl
        Implements IBioNetACS

        ''' <summary>
        ''' Raised by _Capture only after the device status check passes, with the slot being
        ''' filled: 0 for CaptureImage, 0 to 5 during Enroll.
        ''' </summary>
        Public Event CaptureStart(ByVal beginIndex As Integer) Implements IBioNetACS.CaptureStart
        Public Event EnrollStart() Implements IBioNetACS.EnrollStart
        Public Event EnrollEnd(ByVal captureImageCount As Integer, ByVal resultFeatureCount As Integer) Implements IBioNetACS.EnrollEnd
        ''' <summary>
        ''' Receives the capture buffer itself, not a copy: either the stored enrollment slot or the
        ''' shared image field, so a handler that keeps it sees later captures overwrite it.
        ''' </summary>
        Public Event CaptureEnd(ByVal index As Integer, ByVal tmpImage() As Byte) Implements IBioNetACS.CaptureEnd

        Public Const Image_Width As Integer = 288
        Public Const Image_Height As Integer = 352
        ''' <summary>
        ''' Read by the capture loop; while it is False and the LED option is on, the LED toggles on
        ''' each poll.
        ''' </summary>
        Dim m_CheckBlink As Boolean = False

        Dim m_bmp As Bitmap
        Dim buf() As Byte

        ''' <summary>
        ''' Shared, so every instance of the control follows the last value set through _LEDChkBox
        ''' or _SensorChkBox.
        ''' </summary>
        Private Shared m_ChkBox_for_LED As Boolean
        Private Shared m_ChkBox_for_Sensor As Boolean

        ''' <summary>
        ''' Sized from the library when the instance is created; field initializers run before the
        ''' body of New, so these sizes are read ahead of the _AlgoInit call.
        ''' </summary>
        Private image(BioNetACSDLL._GetImgSize() - 1) As Byte
        Private feat(BioNetACSDLL._GetFeatSize() - 1) As Byte
        Dim enrollImageCount As Integer = 0
        Dim enrollFeatCount As Integer = 0
        Dim enrollResult As Integer = 0

        Private FingerImage()() As Byte = Nothing
        Private FingerFeat()() As Byte = Nothing

        Public Shared Sub _SensorChkBox(ByVal status As Boolean)
            m_ChkBox_for_Sensor = status
        End Sub

        Public Shared Sub _LEDChkBox(ByVal status As Boolean)
            m_ChkBox_for_LED = status
        End Sub

        Private Sub _LoadImage(ByVal raw() As Byte)
            ' An empty array leaves the current picture as it is.
            If raw.Length = 0 Then
                Exit Sub
            End If
            Dim srcW As Integer = 0
            Dim srcH As Integer = 0
            Dim src As Integer = 0
            Dim dst As Integer = 0

            For srcH = 0 To Image_Height - 1
                For srcW = 0 To Image_Width - 1
                    ' The raw image is stored column by column, 352 bytes per column, so pixel x =
                    ' 1, y = 0 is raw(352).
                    src = Image_Height * srcW + srcH
                    ' Pixels past the end of a short array are skipped, keeping whatever buf held
                    ' from the previous image.
                    If src < raw.Length Then
                        For j As Integer = 0 To 2
                            ' The target mirrors both axes. raw(0) (x = 0, y = 0) lands at pixel 288 *
                            ' 351 + 287, whose three bytes start at 3 times that.
                            dst = 3 * (Image_Width * (Image_Height - 1 - srcH) + (Image_Width - 1 - srcW)) + j
                            ' Each gray value is inverted (0 becomes 255) and written to all three
                            ' colour bytes, giving a gray pixel in the 24-bit format.
                            buf(dst) = Not raw(src)
                        Next
                    End If
                Next
            Next


            ' The old bitmap is released before the new one takes its place in the picture box.
            If Not m_bmp Is Nothing Then
                m_bmp.Dispose()
            End If

            ' The pixels are copied into the Bitmap's own memory (a Bitmap drawn straight from
            ' unmanaged memory in 24-bit format does not show under Mono's libgdiplus). The stride
            ' is 288 * 3 = 864 bytes per row of 24-bit pixels.
            m_bmp = New System.Drawing.Bitmap(Image_Width, Image_Height, Imaging.PixelFormat.Format24bppRgb)
            Dim bits As Imaging.BitmapData = m_bmp.LockBits(New Rectangle(0, 0, Image_Width, Image_Height), Imaging.ImageLockMode.WriteOnly, Imaging.PixelFormat.Format24bppRgb)
            Marshal.Copy(buf, 0, bits.Scan0, Image_Width * 3 * Image_Height)
            m_bmp.UnlockBits(bits)

            Me.pbImage.Image = m_bmp

            ' Repainting at once lets each poll of the capture loop show up while the loop is
            ' still running.
            Me.Refresh()
        End Sub '_LoadImage

        Function CaptureImage() As Byte()
            If DesignMode Then
                Return Nothing
            End If

            ' This fills and returns the shared image field, so the next capture overwrites an
            ' array the caller already holds. A failed capture leaves it blank.
            _Capture(image, 0, 0)
            Return image
        End Function

        Function GetEnrollImageCount() As Integer
            Return enrollImageCount
        End Function

        Function GetEnrollFeatCount() As Integer
            Return enrollFeatCount
        End Function

        Function GetEnrollResult() As Integer
            Return enrollResult
        End Function

        Function GetImage(ByVal index As Integer) As Byte()
            Dim outImage(BioNetACSDLL._GetImgSize() - 1) As Byte
            Try
                ' The index is 1-based, so GetImage(1) copies slot 0. An index outside 1 to 6
                ' throws, shows the error and returns the new zero-filled array. Unlike
                ' CaptureImage, the caller always gets its own copy.
                Array.Copy(FingerImage(index - 1), 0, outImage, 0, BioNetACSDLL._GetImgSize())
            Catch ex As Exception
                Trace.WriteLine(ex)
                MessageBox.Show(ex.Message(), "[BioNetACS]", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

            Return outImage
        End Function

        Function GetFeat(ByVal index As Integer) As Byte()
            Dim outFeat(BioNetACSDLL._GetFeatSize() - 1) As Byte
            Try
                ' Same 1-based lookup as GetImage, returning a copy of the feature slot, or a
                ' zero-filled array when the index is out of range.
                Array.Copy(FingerFeat(index - 1), 0, outFeat, 0, BioNetACSDLL._GetFeatSize())
            Catch ex As Exception
                Trace.WriteLine(ex)
                MessageBox.Show(ex.Message(), "[BioNetACS]", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Return outFeat
        End Function

        Sub SetSecurityLevel(ByVal newSecurityLevel As Integer)
            BioNetACSDLL._PutSecurityLevel(newSecurityLevel)
        End Sub

        Function CompareFeature9052vs9052(ByVal pOne9052() As Byte, ByVal pTwo9052() As Byte) As Integer
            Return BioNetACSDLL._CompareFt9052vs9052(pOne9052, pTwo9052)
        End Function

        Function ExtractFeatures(ByVal pImg() As Byte) As Byte()
            Dim feature(BioNetACSDLL._GetFeatSize() - 1) As Byte
            Try
                ' If the library call throws, the error is shown and the zero-filled buffer is
                ' still returned, so a caller cannot tell a failure from the result alone.
                BioNetACSDLL._ExtractFt(pImg, feature)
            Catch ex As Exception
                Trace.WriteLine(ex)
                MessageBox.Show(ex.Message(), "[BioNetACS]", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
            Return feature
        End Function

        Function Enroll() As Integer
            ' Resetting first means a failed run reports zeros rather than values left from an
            ' earlier enrollment.
            enrollImageCount = 0
            enrollFeatCount = 0
            enrollResult = 0

            ' Two scratch buffers receive the merged templates from the library before they are
            ' copied into their FingerFeat slots.
            Dim featTmp(1)() As Byte
            For i As Integer = 0 To 1
                ReDim featTmp(i)(BioNetACSDLL._GetFeatSize() - 1)
            Next

            Fire_EnrollStart()

            ' A failed capture ends the enrollment as failed (result 0), with no further captures.
            Dim captured As Boolean = True
            For ii As Integer = 0 To 2
                captured = captured AndAlso _Capture(FingerImage(ii), ii, 2)
            Next

            If captured Then
                ' Images 0 to 2 go in. A positive result names the 1-based slot whose feature is
                ' replaced by featTmp(0); on -1 the code captures three more images.
                enrollResult = BioNetACSDLL._Enroll_SingleTemplate(FingerImage(0), FingerImage(1), FingerImage(2), FingerFeat(0), FingerFeat(1), FingerFeat(2), featTmp(0))
            End If
            If enrollResult = -1 Then
                ' Slots 3 to 5 are filled here; a capture failure at this stage also ends with
                ' result 0.
                For ii As Integer = 3 To MAX_IMAGE - 1
                    captured = captured AndAlso _Capture(FingerImage(ii), ii, MAX_IMAGE - 1)
                Next
                enrollResult = 0
                If captured Then
                    ' Takes the first three features together with the three new images, and fills
                    ' both scratch buffers.
                    enrollResult = BioNetACSDLL._Enroll_MultiTemplate(FingerFeat(0), FingerFeat(1), FingerFeat(2), FingerImage(3), FingerImage(4), FingerImage(5), featTmp(0), featTmp(1))
                End If
                If enrollResult > 0 Then
                    Dim i As Integer = 0
                    Dim j As Integer = 0

                    ' The result packs two 1-based slot numbers as tens and units digits. For
                    ' example, 25 gives i = 2 and j = 5, so featTmp(0) goes to FingerFeat(1) and
                    ' featTmp(1) to FingerFeat(4).
                    i = enrollResult \ 10
                    j = enrollResult Mod 10

                    enrollImageCount = 2
                    enrollFeatCount = 2

                    i = i - 1
                    j = j - 1
                    Array.Copy(featTmp(0), 0, FingerFeat(i), 0, FingerFeat(0).Length)
                    Array.Copy(featTmp(1), 0, FingerFeat(j), 0, FingerFeat(0).Length)
                End If

            ElseIf enrollResult > 0 Then
                ' A single-template result of 2 writes featTmp(0) into FingerFeat(1).
                Array.Copy(featTmp(0), 0, FingerFeat(enrollResult - 1), 0, FingerFeat(0).Length)
                enrollImageCount = 3
                enrollFeatCount = 1
            Else
                ' Any other result, including a failed capture or a negative answer other than -1,
                ' reports no images and no features.
                enrollImageCount = 0
                enrollFeatCount = 0
            End If
            ' EnrollEnd fires on every path, after a failed capture too, and before the result is
            ' returned.
            Fire_EnrollEnd(enrollImageCount, enrollFeatCount)

            Return enrollResult
        End Function

        Function IsFingerOnSensor() As Boolean
            Dim isOnSensor As Boolean = True
            Dim ret As Integer = 0
            ' Opens the device for a single read. Only a successful open (1) followed by a read
            ' returning anything but 0 counts as a finger, and the device is closed in both cases.
            If BioNetACSDLL._OpenNetAccessDevice() = 1 Then
                Dim outImage(BioNetACSDLL._GetImgSize() - 1) As Byte
                ret = BioNetACSDLL._GetNetAccessImage(outImage)
                If ret = 0 Then
                    isOnSensor = False
                End If
            Else
                isOnSensor = False
            End If
            BioNetACSDLL._CloseNetAccessDevice()
            Return isOnSensor
        End Function

        ''' <summary>
        ''' Returns True when an image was taken. The buffer is cleared first, so a failed capture
        ''' leaves it blank, not holding an earlier image.
        ''' </summary>
        Private Function _Capture(ByVal imageBuffer() As Byte, ByVal currentIndex As Integer, ByVal lastIndex As Integer) As Boolean
            Dim status As Integer
            Dim blink = False
            Array.Clear(imageBuffer, 0, imageBuffer.Length)

            ' A failing status check returns before CaptureStart, so no capture events are raised
            ' and the buffer stays cleared.
            If (BioNetACSDLL._GetDeviceStatus() <> 1) Then
                'Can't get device status.
                MessageBox.Show("Failed to connect to USB scanner.", "[Error]", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
            Fire_CaptureStart(currentIndex)

            Cursor.Current = Cursors.WaitCursor

            ' An open result of 0 skips polling. Status then stays 0, so the device is still
            ' closed below and the call returns False.
            If Not BioNetACSDLL._OpenNetAccessDevice() = 0 Then
                If m_ChkBox_for_Sensor = True Then
                    BioNetACSDLL._ControlTOUCH(True)
                End If
                ' Polls up to 50 reads, and each read is drawn at once so the user sees the finger
                ' while placing it.
                For i As Integer = 0 To 49
                    If m_ChkBox_for_LED = True Then
                        If m_CheckBlink = True Then
                            If blink = True Then
                                If i Mod 2 = 1 Then
                                    BioNetACSDLL._ControlLED(False, False, True)
                                Else
                                    BioNetACSDLL._ControlLED(False, False, False)
                                End If
                            End If
                        Else
                            ' The LED is on during odd polls and off during even ones, blinking
                            ' once per two reads.
                            If i Mod 2 = 1 Then
                                BioNetACSDLL._ControlLED(False, False, True)
                            Else
                                BioNetACSDLL._ControlLED(False, False, False)
                            End If
                        End If
                    End If
                    status = BioNetACSDLL._GetNetAccessImage(imageBuffer)
                    Me._LoadImage(imageBuffer)

                    ' A -1 ends the attempt: the LED and touch sensor are switched off and the
                    ' device is closed here, and the steps after the loop rely on that.
                    If status = -1 Then
                        If m_ChkBox_for_LED = True Then
                            BioNetACSDLL._ControlLED(False, False, False)
                        End If
                        BioNetACSDLL._ControlTOUCH(False)
                        BioNetACSDLL._CloseNetAccessDevice()
                        Exit For
                    End If

                    ' A status above 1 marks a captured image, and it is what makes the function
                    ' return True.
                    If status > 1 Then
                        Exit For
                    End If

                    ' DoEvents lets the form paint and handle input between reads, so event
                    ' handlers may run while a capture is still in progress.
                    Application.DoEvents()

                Next

                ' A -1 read has already switched off and closed the device inside the loop.
                If status <> -1 Then
                    If m_ChkBox_for_LED = True Then
                        BioNetACSDLL._ControlLED(False, False, False)
                    End If
                    ' The touch sensor is switched off whether or not the option turned it on.
                    BioNetACSDLL._ControlTOUCH(False)
                End If

            End If

            If status <> -1 Then BioNetACSDLL._CloseNetAccessDevice()
            Cursor.Current = Cursors.Default

            ' CaptureEnd fires for every attempt that passed the status check, whether it
            ' succeeded or not.
            Fire_CaptureEnd(currentIndex, imageBuffer)
            Return status > 1
        End Function

        Sub SaveImage()

        End Sub

        Public Sub New()
            ' This call is required by the Windows Form Designer.
            InitializeComponent()
            ' Add any initialization after the InitializeComponent() call
            Me.SetStyle(ControlStyles.ResizeRedraw, True)

            ' ReDim takes the upper bound, so buf gets one byte more than width times height times
            ' 3.
            ReDim buf(BioNetACSDLL._GetImgWidth() * BioNetACSDLL._GetImgHeight() * 3)
            BioNetACSDLL._AlgoInit()

            Dim j As Integer
            ' Six image and six feature slots are allocated up front, and Enroll and _Capture
            ' write into these arrays in place rather than replacing them.
            ReDim Me.FingerImage(MAX_IMAGE - 1)
            For j = 0 To MAX_IMAGE - 1
                ReDim Me.FingerImage(j)(BioNetACSDLL._GetImgSize() - 1)
            Next

            ReDim Me.FingerFeat(MAX_FEATURE - 1)
            For j = 0 To MAX_FEATURE - 1
                ReDim Me.FingerFeat(j)(BioNetACSDLL._GetFeatSize() - 1)
            Next
        End Sub 'New

        ' This int variable is to set the maximum value of enroll
        Const MAX_IMAGE As Integer = 6
        ''' <summary>
        ''' Enroll indexes FingerFeat by the slot numbers the library returns, and this size bounds
        ''' them.
        ''' </summary>
        Const MAX_FEATURE As Integer = 6

        Private Sub BioNetACS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            ' A zero-filled image inverts to all 255, so the control starts out white.
            Dim tmpImage(BioNetACSDLL._GetImgSize() - 1) As Byte
            _LoadImage(tmpImage)
        End Sub


        ''' <summary>
        ''' Public so callers through the interface can raise the events; each event is raised
        ''' synchronously on the calling thread.
        ''' </summary>
        Public Sub Fire_CaptureStart(ByVal beginIndex As Integer) Implements IBioNetACS.Fire_CaptureStart
            RaiseEvent CaptureStart(beginIndex)
        End Sub

        Public Sub Fire_EnrollStart() Implements IBioNetACS.Fire_EnrollStart
            RaiseEvent EnrollStart()
        End Sub

        Public Sub Fire_EnrollEnd(ByVal captureImageCount As Integer, ByVal resultFeatureCount As Integer) Implements IBioNetACS.Fire_EnrollEnd
            RaiseEvent EnrollEnd(captureImageCount, resultFeatureCount)
        End Sub

        Public Sub Fire_CaptureEnd(ByVal index As Integer, ByVal tmpImage() As Byte) Implements IBioNetACS.Fire_CaptureEnd
            RaiseEvent CaptureEnd(index, tmpImage)
        End Sub
    End Class 'BioNetACS
End Namespace
