Imports System.Runtime.InteropServices
Imports System.Threading

Imports SDKSampleVB.BioNetACSLib
Imports SDKSampleVB.SDKSample

Public Class SDKMainForm
#Region "Variables"
    Private m_bmpInitialization As Bitmap
    Private m_iCaptureCount As Integer = 0
    Private m_bmp1 As Bitmap
    Private m_bmp2 As Bitmap
    Private m_bmp3 As Bitmap
    Private dbImg1 As Byte ()
    Private dbImg2 As Byte ()
    Private dbImg3 As Byte ()
    Private scanInProgress As Boolean = False
    Private ds As FPSDKDataSet
    Private fpTable As FPSDKDataSet.FingerprintsDataTable
    Private nextFPNumber As Integer = 1
    Public Shared strDataStorageValue As String = ""
    Private buf1 As Byte()
    Public Const Image_Width As Integer = 288
    Public Const Image_Height As Integer = 352
#End Region

#Region "LED"

    Private Const RED_LED As Byte = 0
    Private Const GREEN_LED As Byte = 1
    Private Const BLUE_LED As Byte = 2
    Private m_ChkLED As Boolean
#End Region

#Region "Sensor"
    Private m_ChkSensor As Boolean
#End Region

#Region "Contructor"
    ''' <summary>
    ''' Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' This must run before InitEnroll, which chooses SQL or XML loading from
        ' strDataStorageValue.
        GetDataStorageSelection()
        'LED Default with ON
        'Enroll을 시작하기 전에 LED를 ON한다.
        m_ChkLED = ChkLed.Checked
        ' The LED setting is passed to the device before any enrolment starts.
        BioNetACSLib.BioNetACS._LEDChkBox(m_ChkLED)

        InitEnroll()
    End Sub
#End Region

#Region "Enroll initialization"

    'Initialize for enrollment.

    ''' <summary>
    ''' Initialize for enrollment.
    ''' </summary>
    Private Sub InitEnroll()
        ' ReDim takes an upper bound, so this gives 304129 bytes, one more than the 864 * 352 =
        ' 304128 that a 288x352 24bpp bitmap needs.
        ReDim buf1(304128)
        btIdentify.Enabled = False

        'Create initialization image.
        If Not (m_bmpInitialization Is Nothing) Then
            m_bmpInitialization.Dispose()
        End If

        m_bmpInitialization = New Bitmap(Image_Width, Image_Height)
        Dim i As Integer
        For i = 0 To m_bmpInitialization.Width - 1
            Dim j As Integer
            For j = 0 To m_bmpInitialization.Height - 1
                m_bmpInitialization.SetPixel(i, j, Color.FromArgb(255, 255, 255))
            Next
        Next
        comboSecurity.Text = "4"
        ds = New FPSDKDataSet()
        fpTable = ds.Fingerprints

        ' For any value other than these two, nothing is loaded and the grid starts empty.
        Select Case strDataStorageValue
            Case "SQLdatabase"
                LoadDataFromSQLdatabase()
            Case "XMLfile"
                XMLEnrollDataStore.LoadDataFromXMLFile(ds)
            Case Else
                MessageBox.Show("Application Error - InitEnroll(): Valid values are ""SQLdatabase"" and ""XMLfile")
        End Select

        'add saved data in grid.
        nextFPNumber = 0
        ' This finds the highest stored FingerprintID. With IDs 1, 4 and 7, nextFPNumber ends at
        ' 8. With an empty table it ends at 1. If the highest ID was deleted, that ID is reused
        ' after a restart.
        For Each dr As DataRow In fpTable.Rows
            Dim itemNumber As Integer = CInt(dr("FingerprintID"))
            If (itemNumber > nextFPNumber) Then
                nextFPNumber = itemNumber
            End If
            Dim gridFPNumber As String = FormatFPNumber(itemNumber)
            dgSavedData.Rows.Add(gridFPNumber)

            '// Add the data row object to the grid row's tag property.
            Dim gridRow As DataGridViewRow = dgSavedData.Rows(dgSavedData.Rows.Count - 1)
            ' The grid row keeps a reference to its DataRow. Lookup, display and delete all reach
            ' the stored data through this Tag.
            gridRow.Tag = dr

            '// Make first column of gridview not editable.
            gridRow.Cells(0).ReadOnly = True
        Next dr

        '// set nextFPNumber to one higher than highest in database.
        nextFPNumber += 1

        '// if there are existing prints, allow user to identify
        '// what was previously saved.
        If (fpTable.Rows.Count > 0) Then
            btIdentify.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Changes the internal fingerprint number to user-presentable string format.
    ''' Assumes that maximum fingerprint number is less than 100000
    ''' </summary>
    ''' <param name="fpNumber">Fingerprint Number</param>
    ''' <returns>formatted fingerprint number</returns>
    Private Function FormatFPNumber(ByVal fpNumber As Integer) As String
        ' Pads to at least five digits: 42 becomes "00042". A number of six or more digits is
        ' returned whole, not cut.
        Return (fpNumber.ToString().PadLeft(5, "0"c))
    End Function

    ''' <summary>
    ''' Adds new enrolled finger to fingerprint database.
    ''' All requisite data storage is handled here.
    ''' </summary>
    ''' <param name="enrollFeature"></param>
    Private Sub AddFinger(ByVal enrollFeature As Byte())
        '// Test to see if print exists already.
        Dim itemNumber As Integer = 0
        Dim gridRowIndex As Integer = 0
        ' The duplicate check uses the security level currently in comboSecurity. A matched print
        ' is reported by its existing number and nothing is stored.
        If (FeatureInDatabase(enrollFeature, itemNumber, gridRowIndex)) Then
            lbMessage.Text = "Print already in database as " + FormatFPNumber(itemNumber)
        Else
            '// Add new row to dataset, grid, and finger database.
            Dim dr As DataRow = fpTable.NewRow()
            dr("FingerprintID") = nextFPNumber
            dr("Image1") = dbImg1
            dr("Image2") = dbImg2
            dr("Image3") = dbImg3
            dr("Feature") = enrollFeature
            fpTable.Rows.Add(dr)

            '// Add the data row object to the grid row's tag property.
            Dim gridFPNumber As String = FormatFPNumber(nextFPNumber)
            dgSavedData.Rows.Add(gridFPNumber)

            Dim gridRow As DataGridViewRow = dgSavedData.Rows(dgSavedData.Rows.Count - 1)
            gridRow.Tag = dr
            gridRow.Selected = True
            dgSavedData.CurrentCell = gridRow.Cells(0)

            '// increment fingerprint number.
            nextFPNumber = nextFPNumber + 1

            ' The store is written after every single enrolment. A save error is reported by
            ' SaveData, but the row stays in the in-memory table and the grid.
            SaveData()
        End If
    End Sub

    ''' <summary>
    ''' Test to see if print exists in database
    ''' </summary>
    ''' <param name="testFeature">input. features of print to test</param>
    ''' <param name="itemNumber">output. internal finger number</param>
    ''' <param name="gridRowIndex">output. grid row index corresponding to finger</param>
    ''' <returns>true if print was found, false if not found</returns>
    Private Function FeatureInDatabase(ByVal testFeature As Byte(), ByRef itemNumber As Integer, ByRef gridRowIndex As Integer) As Boolean
        Dim resultScore As Integer
        bioNetACSEnroll.SetSecurityLevel(Convert.ToInt32(comboSecurity.Text))

        ' //// Compare with existing data.
        dgSavedData.ClearSelection()

        For Each gridRow As DataGridViewRow In dgSavedData.Rows()
            '// Get the data row object from the grid row's tag property.

            Dim dr As DataRow = TryCast(gridRow.Tag, DataRow)
            resultScore = bioNetACSIdentify.CompareFeature9052vs9052(testFeature, CType(dr("Feature"), Byte()))

            ' Any score above 0 counts as a match. The first matching row in grid order wins.
            If (resultScore > 0) Then
                gridRow.Selected = True
                itemNumber = CInt(dr("FingerprintID"))
                gridRowIndex = gridRow.Index
                Return True
            End If
        Next gridRow
        ' itemNumber and gridRowIndex are left unchanged when no print matches.
        Return False
    End Function

#End Region

#Region "Enroll Event"

    '/*Enroll할 때 발생하는 event들 ( Enrollment have occurence event at that time)*/

    'Enroll할 때 가장 먼저 일어나는 event ( Today the most first event is happened at it's enrollment)
    Private Sub bioNetACSEnroll_EnrollStart() Handles bioNetACSEnroll.EnrollStart
        'Security Level Setting
        bioNetACSEnroll.SetSecurityLevel(Convert.ToInt32(comboSecurity.Text))
        ' This resets the counter that CaptureStart and CaptureEnd use to choose the preview slot.
        m_iCaptureCount = 0
    End Sub

    Private Sub bioNetACSEnroll_EnrollEnd(ByVal captureImageCount As Integer, ByVal resultFeatureCount As Integer) Handles bioNetACSEnroll.EnrollEnd
    End Sub

    'Capture를 시작할 때 발생하는 event ( When captrure is start)
    Private Sub bioNetACSEnroll_CaptureStart(ByVal beginIndex As Integer) Handles bioNetACSEnroll.CaptureStart
        m_iCaptureCount += 1


        ' A fourth capture means the first set of three was not accepted. The previews are reset
        ' so that the next set fills all three slots again.
        If m_iCaptureCount = 4 Then
            lbMessage.Text = "Additional Scan is required."
            MessageBox.Show("Fingerprint image is not good. Additional image capture is required.", "[Fingerprint Enrollment]")
            ptImage1.Image = m_bmpInitialization
            ptImage2.Image = m_bmpInitialization
            ptImage3.Image = m_bmpInitialization
            Refresh()
        End If
        '사용자가 지문을 센서에 대도록 status메세지를 갱신한다. ( update the status message)
        lbMessage.BackColor = Color.RoyalBlue
        lbMessage.ForeColor = Color.White
        lbMessage.Text = "Scan your finger."
        lbMessage.Refresh()

    End Sub

    Private Function CreateBitmap(ByVal tmpImage As Byte()) As Bitmap
        Dim i As Integer = 0
        Dim j As Integer = 0

        Dim src As Integer = 0
        Dim dst As Integer = 0
        Dim m As Integer = 0

        Do While (j <= Image_Height - 1)
            i = 0
            Do While (i <= Image_Width - 1)

                ' The source image is read column by column: column i holds 352 consecutive bytes,
                ' so the input must hold at least 288 * 352 = 101376 bytes.
                src = ((Image_Height * i) + j)
                m = 0
                Do While (m <= 2)
                    dst = 3 * ((Image_Width * ((Image_Height - 1) - j)) + ((Image_Width - 1) - i)) + m
                    ' Not on a Byte inverts it (255 - value), so a 0 becomes 255 and a 200 becomes
                    ' 55. The target index runs j and i backwards, which flips the image both
                    ' vertically and horizontally.
                    buf1(dst) = Not tmpImage(src)
                    m += 1
                Loop
                i += 1
            Loop
            j += 1
        Loop

        ' The stride of 864 is 288 pixels times 3 bytes for 24bpp, and it is a multiple of 4 as
        ' GDI+ requires. The pixels are copied into the Bitmap's own memory, since a 24bpp Bitmap
        ' drawn straight from unmanaged memory does not show under Mono's libgdiplus.
        Dim bitmap As New Bitmap(Image_Width, Image_Height, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Dim bits As System.Drawing.Imaging.BitmapData = bitmap.LockBits(New Rectangle(0, 0, Image_Width, Image_Height), System.Drawing.Imaging.ImageLockMode.WriteOnly, System.Drawing.Imaging.PixelFormat.Format24bppRgb)
        Marshal.Copy(buf1, 0, bits.Scan0, 864 * Image_Height)
        bitmap.UnlockBits(bits)
        Return bitmap
    End Function

    Private Sub bioNetACSEnroll_CaptureEnd(ByVal index As Integer, ByVal tmpImage As Byte()) Handles bioNetACSEnroll.CaptureEnd
        '생체 영상을 연속적으로 찍어 3장의 생체영상을 만든다. (Enroll)
        '( It takes continuously biological image and make a three biological images.)
        Select Case (m_iCaptureCount Mod 3)
            Case 1
                dbImg1 = New Byte(tmpImage.GetLength(0) - 1) {}
                Array.Copy(tmpImage, dbImg1, tmpImage.GetLength(0))
                ' The old bitmap is disposed before the new one takes its place.
                If Not (m_bmp1 Is Nothing) Then
                    m_bmp1.Dispose()
                End If
                m_bmp1 = CreateBitmap(tmpImage)
                ptImage1.Image = m_bmp1
                ptImage1.Refresh()
            Case 2
                dbImg2 = New Byte(tmpImage.GetLength(0) - 1) {}
                Array.Copy(tmpImage, dbImg2, tmpImage.GetLength(0))
                If Not (m_bmp2 Is Nothing) Then
                    m_bmp2.Dispose()
                End If
                m_bmp2 = CreateBitmap(tmpImage)
                ptImage2.Image = m_bmp2
                ptImage2.Refresh()
            Case Else
                dbImg3 = New Byte(tmpImage.GetLength(0) - 1) {}
                Array.Copy(tmpImage, dbImg3, tmpImage.GetLength(0))
                If Not (m_bmp3 Is Nothing) Then
                    m_bmp3.Dispose()
                End If
                m_bmp3 = CreateBitmap(tmpImage)
                ptImage3.Image = m_bmp3
                ptImage3.Refresh()

        End Select

        '사용자가 손가락을 센서에서 떼도록 status message표시를 갱신한다. ( update the status message)
        If (Not ((m_iCaptureCount Mod 3) = 0)) Then
            '사용자에게 손가락을 때도록 요청한다. ( Request the user to blow fingers)
            lbMessage.BackColor = Color.Orange
            lbMessage.ForeColor = Color.Black
            lbMessage.Text = "Remove your finger."
            lbMessage.Refresh()
            Do While (bioNetACSEnroll.IsFingerOnSensor())
                Thread.Sleep(50)
            Loop
        End If
    End Sub

#End Region

#Region "Identify Event"

    Private Sub bioNetACSIdentify_CaptureStart(ByVal beginIndex As Integer) Handles bioNetACSIdentify.CaptureStart

        '손가락을 센서에 대도록 status message표시를 갱신한다. ( update the status message)
        lbMessage.BackColor = Color.RoyalBlue
        lbMessage.ForeColor = Color.White
        lbMessage.Text = "Scan your finger."
        lbMessage.Refresh()

    End Sub

    Private Sub bioNetACSIdentify_CaptureEnd(ByVal index As Integer, ByVal tmpImage As Byte()) Handles bioNetACSIdentify.CaptureEnd
        lbMessage.Text = " "
    End Sub

    Private Sub DisplayGridPrints(ByVal gridRowIndex As Integer)
        Dim gridRow As DataGridViewRow = dgSavedData.Rows(gridRowIndex)
        Dim dr As DataRow = TryCast(gridRow.Tag, DataRow)
        ' If a grid row has no DataRow in its Tag, the previews are left as they are.
        If (Not (dr Is Nothing)) Then
            ' As in CaptureEnd, each preview is kept in m_bmp1 to m_bmp3 and the one it replaces
            ' is disposed.
            If Not (m_bmp1 Is Nothing) Then m_bmp1.Dispose()
            If Not (m_bmp2 Is Nothing) Then m_bmp2.Dispose()
            If Not (m_bmp3 Is Nothing) Then m_bmp3.Dispose()
            m_bmp1 = CreateBitmap(CType(dr("Image1"), Byte()))
            m_bmp2 = CreateBitmap(CType(dr("Image2"), Byte()))
            m_bmp3 = CreateBitmap(CType(dr("Image3"), Byte()))
            ptImage1.Image = m_bmp1
            ptImage2.Image = m_bmp2
            ptImage3.Image = m_bmp3
        End If
    End Sub

    Private Sub dgSavedData_RowEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgSavedData.RowEnter
        ' A negative RowIndex is skipped. Rows are not previewed while a scan is using the picture
        ' boxes.
        If (e.RowIndex < 0) Then Return
        If (scanInProgress) Then Return
        DisplayGridPrints(e.RowIndex)
    End Sub

#End Region


#Region "Data Store and Delete"

#Region "Data Storage Method"

    ''' <summary>
    ''' Path to the common application data folder
    ''' </summary>
    ''' <returns>Path to App Data</returns>
    Private Shared Function DataSavePath() As String
        Return System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\QuaroBex"
    End Function

    Private Sub SDKMainForm_Load(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub GetDataStorageSelection()
        ' Get settings file (update it if previous version exists)
        If My.Settings.ShouldUpgrade Then
            My.Settings.Upgrade()
            My.Settings.ShouldUpgrade = False
        End If

        ' Mono saves a user setting never assigned in the run as empty, so the default storage
        ' would be lost at Exit (My.Application saves the settings); assigned, it is saved as it is.
        My.Settings.DataStorageValue = My.Settings.DataStorageValue
        strDataStorageValue = My.Settings.DataStorageValue
    End Sub

    ''' <summary>
    ''' Loads the fingerprint data from the SQL database.
    ''' </summary>
    Private Sub LoadDataFromSQLdatabase()
        '/// Make the new tableAdapter.
        Using fpTA As New FPSDKDataSetTableAdapters.FingerprintsTableAdapter()
            fpTA.Fill(fpTable)
        End Using

    End Sub

    Private Sub SaveDatatoSQLdatabase()
        '/// Make the new tableAdapter.
        Using fpTA As New FPSDKDataSetTableAdapters.FingerprintsTableAdapter()

            '/// Update the fpTable (which updates underlying dataset),
            '/// then accept changes.
            fpTA.Update(fpTable)
            ' Rows are marked unchanged after Update, so the next save does not send them again.
            fpTable.AcceptChanges()
        End Using
    End Sub

#End Region


#Region "Saving Data to File"

    '/*★ 지문 데이터 저장 & 삭제 코드 ★*/

    '/* 지문이 등록 또는 삭제 되었을 때, 물리적 저장소에 데이터를 저장한다. (Saving)*/
    '/* Save data at physical storage in case of change Done or delete of fingerprint

    Private Sub SaveData()
        ' Save errors are shown to the user and not rethrown, so callers continue as if the save
        ' succeeded.
        Try
            Select Case strDataStorageValue
                Case "SQLdatabase"
                    SaveDatatoSQLdatabase()
                Case "XMLfile"
                    XMLEnrollDataStore.SaveDatatoXMLfile(ds)
                Case Else
                    MessageBox.Show("Application Error - SaveData(): Valid values are ""SQLdatabase"" and ""XMLfile")
            End Select
        Catch ex As Exception
            MessageBox.Show("Error saving data: " + ex.Message)
        End Try
    End Sub

#End Region

    Private Sub comboSecurity_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

    End Sub

#End Region

#Region "Command Button click event."

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    Private Sub btnDataConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDataConfig.Click
        Dim dataConfigForm As Form = New SDKDataConfigForm()
        dataConfigForm.ShowDialog()
    End Sub

    '[지문 등록 버튼] Register fingerprint button
    Private Sub btEnrollNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEnrollNew.Click
        '/* 지문을 등록 버튼을 누르면 아래의 메서드가 실행되고 리턴 값에 따라 이벤트들이 발생한다. */
        btEnrollNew.Enabled = False
        btIdentify.Enabled = False

        ptImage1.Image = m_bmpInitialization
        ptImage2.Image = m_bmpInitialization
        ptImage3.Image = m_bmpInitialization

        ' Enroll() blocks until enrolment ends. scanInProgress stops RowEnter from replacing the
        ' live previews with stored prints during that time.
        scanInProgress = True
        Dim capCount As Integer = bioNetACSEnroll.Enroll()
        scanInProgress = False

        btEnrollNew.Enabled = True

        ' A capCount of 0 means the capture failed. Identify is enabled again only if there are
        ' stored prints to match against.
        If (capCount = 0) Then
            lbMessage.BackColor = Color.Salmon
            lbMessage.ForeColor = Color.Black
            lbMessage.Text = "Fingerprint capture failed."
            btIdentify.Enabled = dgSavedData.Rows.Count > 0
            If m_ChkLED = True Then
                LED_CONTROL_DELAY(RED_LED, 1000)
            End If
            Return
        End If

        ' m_iCaptureCount is 3 only when the first set of three captures was enough. Any other
        ' value means extra captures were needed.
        If (m_iCaptureCount = 3) Then
            lbMessage.BackColor = Color.ForestGreen
            lbMessage.ForeColor = Color.White
            lbMessage.Text = "Fingerprint capture succeeded."
        Else
            lbMessage.BackColor = Color.Thistle
            lbMessage.ForeColor = Color.Black
            lbMessage.Text = "Fingerprint capture enrollment succeeded."
        End If
        btIdentify.Enabled = True
        ' Worked numbers: capCount 3 gives 3, and capCount 6 gives 0.
        Dim captureID As Integer = capCount Mod 6
        'Get enrolled finger feature     
        Dim enrollFeature As Byte() = bioNetACSEnroll.GetFeat(captureID)

        '// this routine can be replaced with new finger store routine.
        AddFinger(enrollFeature)
        If m_ChkLED = True Then
            LED_CONTROL_DELAY(GREEN_LED, 1000)
        End If
    End Sub

    Private Sub contextMenuStrip1_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles contextMenuStrip1.ItemClicked
        Dim dataChanged As Boolean = False
        Select Case (e.ClickedItem.Text)
            Case "Delete Row"
                '// Delete Row
                Dim gridRow As DataGridViewRow = dgSavedData.CurrentRow
                If (Not (gridRow Is Nothing)) Then

                    '// Get the data row object from the grid row's tag property.
                    Dim dr As DataRow = TryCast(gridRow.Tag, DataRow)
                    If (Not (dr Is Nothing)) Then
                        ' The row is removed only after the user answers Yes. A No leaves
                        ' dataChanged False, so nothing is saved.
                        Dim result As Boolean = (MessageBox.Show(("Delete fingerprint # " _
                                    + (FormatFPNumber(CInt(dr("FingerprintID"))) + "?")), "Northwind SDK", MessageBoxButtons.YesNo) _
                                    = DialogResult.Yes)
                        '// Delete data row from the data table in the dataset.
                        '// Delete grid row from the DataGridView
                        If result Then
                            dr.Delete()
                            dgSavedData.Rows.Remove(gridRow)
                            dataChanged = True
                        End If
                    End If
                End If
            Case "Delete All"

                '// Confirm with user that they want to delete all.
                If (MessageBox.Show("Delete all data?", "Northwind SDK", _
                            MessageBoxButtons.YesNo) = DialogResult.Yes) Then

                    '// for each grid row, remove row and data row object
                    '// from dgSavedData.Rows and fpTable.Rows.
                    '// The rows are walked last first, so each removal leaves the rows still to visit in place.
                    For i As Integer = dgSavedData.Rows.Count - 1 To 0 Step -1
                        Dim gridRow As DataGridViewRow = dgSavedData.Rows(i)
                        '// Get the data row object from the grid row's tag property.
                        Dim dr As DataRow = TryCast(gridRow.Tag, DataRow)

                        If (Not (dr Is Nothing)) Then
                            dr.Delete()
                            dgSavedData.Rows.Remove(gridRow)
                        End If
                    Next i
                    dataChanged = True
                End If
        End Select
        If dataChanged Then
            SaveData()
        End If
    End Sub

#End Region

    '/* Identify */
    '[지문 인식 과정 버튼]

    '/* 지문을 확인 버튼을 누르면 아래의 메서드가 실행되고 리턴 값에 따라 이벤트들이 발생한다. */
    Private Sub btIdentify_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btIdentify.Click
        ' scanInProgress covers the capture and feature extraction, and is cleared before the
        ' search. The search selects grid rows, which may fire RowEnter.
        scanInProgress = True

        btEnrollNew.Enabled = False
        btIdentify.Enabled = False

        ptImage1.Image = m_bmpInitialization
        ptImage1.Refresh()
        ptImage2.Image = m_bmpInitialization
        ptImage2.Refresh()
        ptImage3.Image = m_bmpInitialization
        ptImage3.Refresh()


        '[지문] Fingerprints
        Dim bcSrcImage As Byte() = Nothing              '/* Source image class */
        Dim bcFeature As Byte() = Nothing               '/* Fingerprint features */

        '/* 등록된(존재하는)지문 영상(bcSrcImage)을 가지고 지문 특징점(bcFeature)를 추출한다. */
        bcSrcImage = bioNetACSIdentify.CaptureImage()
        bcFeature = bioNetACSIdentify.ExtractFeatures(bcSrcImage)

        scanInProgress = False

        Dim match As Boolean
        Dim itemNumber As Integer = 0
        Dim gridRowIndex As Integer = 0
        ' The match reuses FeatureInDatabase, which also selects the matched grid row.
        match = FeatureInDatabase(bcFeature, itemNumber, gridRowIndex)

        If (match) Then
            lbMessage.BackColor = Color.ForestGreen
            lbMessage.ForeColor = Color.White
            lbMessage.Text = ("Fingerprint found as # " _
                        + (FormatFPNumber(itemNumber) + "."))
            DisplayGridPrints(gridRowIndex)
            If m_ChkLED = True Then
                LED_CONTROL_DELAY(GREEN_LED, 1000)
            End If
        Else
            lbMessage.BackColor = Color.Salmon
            lbMessage.ForeColor = Color.Black
            lbMessage.Text = "Fingerprint not found."
            If m_ChkLED = True Then
                LED_CONTROL_DELAY(RED_LED, 1000)
            End If
        End If

        btEnrollNew.Enabled = True
        btIdentify.Enabled = True
    End Sub

    Private Sub LED_CONTROL_DELAY(ByVal ledidx As Byte, ByVal delay As Integer)

        ' If the device cannot be opened (the call returns 0), the LED flash is skipped.
        If BioNetACSDLL._OpenNetAccessDevice() = 0 Then
            Return
        End If

        Dim redOn As Boolean = False
        Dim greenOn As Boolean = False
        Dim blueOn As Boolean = False

        If ledidx = RED_LED Then
            redOn = True
        ElseIf ledidx = GREEN_LED Then
            greenOn = True
        ElseIf ledidx = BLUE_LED Then
            blueOn = True
        End If

        BioNetACSDLL._ControlLED(redOn, greenOn, blueOn)

        ' This blocks the UI thread for the whole delay, 1000 ms at every call site.
        Threading.Thread.Sleep(delay)

        ' After the flash, only the blue LED is left on, whichever colour was shown.
        BioNetACSDLL._ControlLED(False, False, True)

        BioNetACSDLL._CloseNetAccessDevice()
    End Sub

    '/** LED **/
    Private Sub ChkBox_for_Led(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkLed.Click
        If (ChkLed.Checked) Then
            m_ChkLED = True
            BioNetACS._LEDChkBox(True)
        Else
            m_ChkLED = False
            BioNetACS._LEDChkBox(False)
        End If
    End Sub

    '/** Sensor **/
    Private Sub ChkBox_for_Sensor(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSensor.Click
        If (ChkSensor.Checked) Then
            m_ChkSensor = True
            BioNetACS._SensorChkBox(True)
        Else
            m_ChkSensor = False
            BioNetACS._SensorChkBox(False)
        End If
    End Sub


End Class
