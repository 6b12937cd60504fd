Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Reflection
Imports SDKSampleVB
Imports SDKSampleVB.SDKSample

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The program's jobs, run through SDKMainForm as a user runs them, on the scanner stand-in.
''' </summary>
Public Class SDKMainFormTests
    Implements IDisposable

    ''' <summary>
    ''' The storage file the program reads and writes in XML mode. The constructor deletes it, so
    ''' each test starts with no prints.
    ''' </summary>
    Private ReadOnly xmlFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "QuaroBex", "SDKFingerprintData.xml")
    Private ReadOnly forms As New List(Of Form)
    ''' <summary>
    ''' xUnit builds a new instance of this class for each test. Each test therefore gets its own
    ''' empty sensor folder, and FINGER_SENSOR_DIR points at it.
    ''' </summary>
    Private ReadOnly sensor As String = NewSensor()

    Public Sub New()
        File.Delete(xmlFile)
        ' Every test defaults to XML storage. Tests that want SQL switch it before they start a
        ' form.
        Global.SDKSampleVB.My.MySettings.Default.DataStorageValue = "XMLfile"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form As Form In forms
            form.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Showing the form and pumping messages lets its Load handlers run, so the grid is filled
    ''' before the test reads it. Each form is kept so that Dispose can close it.
    ''' </summary>
    Private Function Start() As SDKMainForm
        Dim form As New SDKMainForm()
        forms.Add(form)
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    ''' <summary>
    ''' Reads the first cell of each grid row, which holds the five-digit print number, for example
    ''' "00001".
    ''' </summary>
    Private Shared Function Listed(ByVal form As SDKMainForm) As String()
        Return form.dgSavedData.Rows.Cast(Of DataGridViewRow)().Select(Function(row) CStr(row.Cells(0).Value)).ToArray()
    End Function

    ''' <summary>
    ''' CheckBox has no PerformClick, so the protected OnClick is called through reflection. This
    ''' toggles the box just as a user click would.
    ''' </summary>
    Private Shared Sub Click(ByVal control As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Raises ItemClicked on the context menu, which is what picking that menu item does.
    ''' </summary>
    Private Shared Sub Choose(ByVal form As SDKMainForm, ByVal item As ToolStripItem)
        GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form.contextMenuStrip1, New Object() {New ToolStripItemClickedEventArgs(item)})
    End Sub

    ''' <summary>The upright gray value of touch file number at row r, column c.</summary>
    Private Function Pixel(ByVal number As Integer, ByVal r As Integer, ByVal c As Integer) As Integer
        Dim data() As Byte = File.ReadAllBytes(Path.Combine(sensor, number.ToString("D3") & ".pgm"))
        ' The PGM header has no fixed length, so the pixels are counted back from the end of the
        ' file. For example, row 176, column 100 sits at offset Length − 101376 + 288·176 + 100 =
        ' Length − 101376 + 50788.
        Return data(data.Length - 288 * 352 + 288 * r + c)
    End Function

    Private Sub AssertShows(ByVal image As Image, ByVal number As Integer)
        Dim bitmap As Bitmap = CType(image, Bitmap)
        ' Each Point is (x, y). Y is passed as the row, so a flipped or rotated display would fail
        ' the check at these off-centre points.
        For Each point As Point In New Point() {New Point(100, 176), New Point(150, 60), New Point(200, 300), New Point(144, 170)}
            Assert.Equal(Pixel(number, point.Y, point.X), CInt(bitmap.GetPixel(point.X, point.Y).R))
        Next
    End Sub

    <Fact>
    Public Sub EnrollNew_StoresAndListsThePrint_StillListedAfterRestart()
        ' Three matching touches become files 000 to 002 and are all used by one enrollment.
        Touch(sensor, "whorl", "whorl", "whorl")
        Dim form As SDKMainForm = Start()
        form.btEnrollNew.PerformClick()

        Assert.Equal("Fingerprint capture succeeded.", form.lbMessage.Text)
        Assert.Equal({"00001"}, Listed(form))
        Assert.True(File.Exists(xmlFile))
        ' A second form loads the XML file again, which simulates a restart.
        Dim restarted As SDKMainForm = Start()
        Assert.Equal({"00001"}, Listed(restarted))
        Assert.True(restarted.btIdentify.Enabled)
    End Sub

    <Fact>
    Public Sub EnrollNew_FirstThreeDisagree_TakesThreeMoreAndEnrollsThem()
        ' The second touch differs, so the first three disagree. A message box asks for more, the
        ' next three whorls complete enrollment, and the seventh is left for Identify.
        Touch(sensor, "whorl", "arch", "whorl", "whorl", "whorl", "whorl", "whorl")
        Dim form As SDKMainForm = Start()
        Dim shown As List(Of String) = Answering(DialogResult.OK, Sub() form.btEnrollNew.PerformClick())

        Assert.Equal({"Fingerprint image is not good. Additional image capture is required."}, shown)
        Assert.Equal("Fingerprint capture enrollment succeeded.", form.lbMessage.Text)
        Assert.Equal({"00001"}, Listed(form))
        form.btIdentify.PerformClick()
        Assert.Equal("Fingerprint found as # 00001.", form.lbMessage.Text)
    End Sub

    <Fact>
    Public Sub EnrollNew_SixTouchesWithoutAgreement_Fails()
        ' No three of these six touches form an agreeing set, so both rounds fail.
        Touch(sensor, "whorl", "arch", "whorl", "arch", "lines", "whorl")
        Dim form As SDKMainForm = Start()
        Answering(DialogResult.OK, Sub() form.btEnrollNew.PerformClick())

        Assert.Equal("Fingerprint capture failed.", form.lbMessage.Text)
        Assert.Empty(Listed(form))
    End Sub

    <Fact>
    Public Sub EnrollNew_ABlankTouch_Fails()
        Touch(sensor, "whorl", "blank", "whorl")
        Dim form As SDKMainForm = Start()
        form.btEnrollNew.PerformClick()

        Assert.Equal("Fingerprint capture failed.", form.lbMessage.Text)
        Assert.Empty(Listed(form))
    End Sub

    <Fact>
    Public Sub EnrollNew_StoredFingerAgain_ReportsItsNumber()
        ' The second click captures three touches of the same finger. The program reports the
        ' existing number instead of adding a row.
        Touch(sensor, "whorl", "whorl", "whorl", "whorl", "whorl", "whorl")
        Dim form As SDKMainForm = Start()
        form.btEnrollNew.PerformClick()
        form.btEnrollNew.PerformClick()

        Assert.Equal("Print already in database as 00001", form.lbMessage.Text)
        Assert.Equal({"00001"}, Listed(form))
    End Sub

    <Fact>
    Public Sub EnrollNew_WithoutScanner_ReportsTheFailure()
        Touch(sensor, "whorl", "whorl", "whorl")
        Dim form As SDKMainForm = Start()
        form.btEnrollNew.PerformClick()
        ' Clearing the stored print first means the later failure cannot be blamed on a duplicate.
        Answering(DialogResult.Yes, Sub() Choose(form, form.toolStripMenuDelAll))
        ' Without the variable, the device has no folder to read touches from.
        Environment.SetEnvironmentVariable("FINGER_SENSOR_DIR", Nothing)
        Dim shown As List(Of String) = Answering(DialogResult.OK, Sub() form.btEnrollNew.PerformClick())

        Assert.Contains("Failed to connect to USB scanner.", shown)
        Assert.Equal("Fingerprint capture failed.", form.lbMessage.Text)
        Assert.Empty(Listed(form))
    End Sub

    <Fact>
    Public Sub Identify_FindsAnEnrolledFingerAndShowsItsPrints_NotAnUnknownOne()
        ' Touches 0 to 2 (arch) become 00001, 3 to 5 (lines) become 00002, and touch 6 is used by
        ' Identify.
        Touch(sensor, "arch", "arch", "arch", "lines", "lines", "lines", "lines")
        Dim form As SDKMainForm = Start()
        form.btEnrollNew.PerformClick()
        form.btEnrollNew.PerformClick()
        form.btIdentify.PerformClick()

        Assert.Equal("Fingerprint found as # 00002.", form.lbMessage.Text)
        Assert.True(form.dgSavedData.Rows(1).Selected)
        ' The found print's first and third images are files 3 and 5. The identify view shows the
        ' touch that was just captured, file 6.
        AssertShows(form.ptImage1.Image, 3)
        AssertShows(form.ptImage3.Image, 5)
        AssertShows(form.bioNetACSIdentify.pbImage.Image, 6)
        ' No finger on the sensor.
        form.btIdentify.PerformClick()
        Assert.Equal("Fingerprint not found.", form.lbMessage.Text)
        ' A finger that was never enrolled must not match.
        Touch(sensor, "whorl")
        form.btIdentify.PerformClick()
        Assert.Equal("Fingerprint not found.", form.lbMessage.Text)
    End Sub

    <Fact>
    Public Sub SelectingARow_ShowsThatPrintsImagesUpright()
        ' Selecting row 0 should show the images of 00001, which are touches 0, 1 and 2.
        Touch(sensor, "arch", "arch", "arch", "lines", "lines", "lines")
        Dim form As SDKMainForm = Start()
        form.btEnrollNew.PerformClick()
        form.btEnrollNew.PerformClick()
        form.dgSavedData.CurrentCell = form.dgSavedData.Rows(0).Cells(0)

        AssertShows(form.ptImage1.Image, 0)
        AssertShows(form.ptImage2.Image, 1)
        AssertShows(form.ptImage3.Image, 2)
    End Sub

    <Fact>
    Public Sub SecurityLevel_DecidesHowCloseAMatchMustBe()
        ' "mixed" shares the whorl's upper half. Touch 3 is tried at level 7 and touch 4 at level
        ' 4, since each Identify uses one touch.
        Touch(sensor, "whorl", "whorl", "whorl", "mixed", "mixed")
        Dim form As SDKMainForm = Start()
        form.btEnrollNew.PerformClick()
        form.comboSecurity.Text = "7"
        form.btIdentify.PerformClick()
        Assert.Equal("Fingerprint not found.", form.lbMessage.Text)
        form.comboSecurity.Text = "4"
        form.btIdentify.PerformClick()
        Assert.Equal("Fingerprint found as # 00001.", form.lbMessage.Text)
    End Sub

    Private Sub SaveRows(ByVal ParamArray ids() As Integer)
        Dim ds As New FPSDKDataSet()
        For Each id As Integer In ids
            ' New Byte(101375) has 101376 elements, because VB gives the upper bound. These are
            ' zero-filled images of 288 × 352 and 792-byte features, written straight to XML
            ' without the device.
            ds.Fingerprints.AddFingerprintsRow(id, New Byte(101375) {}, New Byte(101375) {}, New Byte(101375) {}, New Byte(791) {})
        Next
        XMLEnrollDataStore.SaveDatatoXMLfile(ds)
    End Sub

    ''' <summary>
    ''' Reads back what is actually in the XML file, independent of any form.
    ''' </summary>
    Private Function Stored() As Integer()
        Dim ds As New FPSDKDataSet()
        XMLEnrollDataStore.LoadDataFromXMLFile(ds)
        Return ds.Fingerprints.Select(Function(row) row.FingerprintID).ToArray()
    End Function

    <Fact>
    Public Sub DeleteRow_RemovesTheCurrentPrintOnlyAfterYes()
        ' Row 1 is 00002. Answering No must leave both the grid and the file unchanged.
        SaveRows(1, 2, 3)
        Dim form As SDKMainForm = Start()
        form.dgSavedData.CurrentCell = form.dgSavedData.Rows(1).Cells(0)
        Dim shown As List(Of String) = Answering(DialogResult.No, Sub() Choose(form, form.toolStripMenuDelRow))
        Assert.Equal({"Delete fingerprint # 00002?"}, shown)
        Assert.Equal({"00001", "00002", "00003"}, Listed(form))

        Answering(DialogResult.Yes, Sub() Choose(form, form.toolStripMenuDelRow))
        Assert.Equal({"00001", "00003"}, Listed(form))
        ' The deletion must also reach storage, not only the grid.
        Assert.Equal({1, 3}, Stored())
    End Sub

    <Fact>
    Public Sub DeleteAll_RemovesEveryPrint()
        SaveRows(1, 2, 3, 4, 5)
        Dim form As SDKMainForm = Start()
        Answering(DialogResult.Yes, Sub() Choose(form, form.toolStripMenuDelAll))

        Assert.Empty(Listed(form))
        Assert.Empty(Stored())
    End Sub

    <Fact>
    Public Sub DataConfig_SavesTheChosenStorage()
        Dim form As SDKMainForm = Start()
        Dim instructionsShown As Boolean
        Try
            ' The handler runs on each timer tick while the modal dialog is open. Clicking Save
            ' closes the dialog, and control then returns from PerformClick.
            WithDialogs(Sub(dialog)
                            Dim config As SDKDataConfigForm = CType(dialog, SDKDataConfigForm)
                            ' Index 1 of the storage list is the SQL choice; choosing it reveals
                            ' the extra instruction text.
                            config.comboDataStorage.SelectedIndex = 1
                            instructionsShown = config.txtInstruction4.Visible
                            config.btnSave.PerformClick()
                        End Sub, Sub() form.btnDataConfig.PerformClick())

            Assert.True(instructionsShown)
            Assert.Equal("SQLdatabase", SDKMainForm.strDataStorageValue)
            Assert.Equal("SQLdatabase", Global.SDKSampleVB.My.MySettings.Default.DataStorageValue)
        Finally
            ' The saved setting is restored so that later starts read XML again.
            Global.SDKSampleVB.My.MySettings.Default.DataStorageValue = "XMLfile"
            Global.SDKSampleVB.My.MySettings.Default.Save()
        End Try
    End Sub

    <Fact>
    Public Sub LedsAndTouchSensor_AreSwitchedOnTheDeviceAsChecked()
        Touch(sensor, "whorl", "whorl", "whorl", "whorl")
        Dim form As SDKMainForm = Start()
        ' Toggles the touch-sensor box before enrolling. The native library logs each device call
        ' to standard error, and DeviceLog captures that output.
        Click(form.ChkSensor)
        Dim withLeds As String = DeviceLog(Sub() form.btEnrollNew.PerformClick())
        Assert.Contains("TOUCH on", withLeds)
        Assert.Contains("LED red=0 green=1 blue=0", withLeds)

        ' Toggling both boxes again means Identify must send no LED calls and must not switch the
        ' touch sensor on.
        Click(form.ChkLed)
        Click(form.ChkSensor)
        Dim withoutLeds As String = DeviceLog(Sub() form.btIdentify.PerformClick())
        Assert.Equal("Fingerprint found as # 00001.", form.lbMessage.Text)
        Assert.DoesNotContain("LED", withoutLeds)
        Assert.DoesNotContain("TOUCH on", withoutLeds)
    End Sub

    ''' <summary>
    ''' Runs before any form starts, so the table adapters are built with this connection string.
    ''' The table is emptied so that numbering starts at 00001.
    ''' </summary>
    Private Sub UseSqlDatabase()
        ' The stand-in the test run starts (see the Makefile).
        Global.SDKSampleVB.My.MySettings.Default("FPSDKDataSetConnectionString") = "Data Source=127.0.0.1,14331;Initial Catalog=FPSDK;User ID=sdk;Password=sdk"
        Global.SDKSampleVB.My.MySettings.Default.DataStorageValue = "SQLdatabase"
        Using connection As New SqlConnection(Global.SDKSampleVB.My.MySettings.Default.FPSDKDataSetConnectionString)
            connection.Open()
            Call New SqlCommand("DELETE FROM Fingerprints", connection).ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub SqlDatabase_KeepsEnrolledPrintsAcrossRestarts_UntilDeleted()
        UseSqlDatabase()
        ' whorl ×3 becomes 00001, arch ×3 becomes 00002, and the last whorl is used by Identify.
        Touch(sensor, "whorl", "whorl", "whorl", "arch", "arch", "arch", "whorl")
        Dim form As SDKMainForm = Start()
        form.btEnrollNew.PerformClick()
        form.btEnrollNew.PerformClick()
        Dim restarted As SDKMainForm = Start()
        Assert.Equal({"00001", "00002"}, Listed(restarted))
        restarted.btIdentify.PerformClick()
        Assert.Equal("Fingerprint found as # 00001.", restarted.lbMessage.Text)

        restarted.dgSavedData.CurrentCell = restarted.dgSavedData.Rows(0).Cells(0)
        ' Each delete is checked through a fresh form, so what is asserted is what the database
        ' kept.
        Answering(DialogResult.Yes, Sub() Choose(restarted, restarted.toolStripMenuDelRow))
        restarted = Start()
        Assert.Equal({"00002"}, Listed(restarted))
        Answering(DialogResult.Yes, Sub() Choose(restarted, restarted.toolStripMenuDelAll))
        Assert.Empty(Listed(Start()))
    End Sub

    <Fact>
    Public Sub SqlDatabase_RefusedSave_IsReported()
        UseSqlDatabase()
        Touch(sensor, "whorl", "whorl", "whorl", "arch", "arch", "arch")
        ' Both forms load the table while it is still empty. After the first form saves 00001, the
        ' second form's data still lacks that row, and its save is refused and reported.
        Dim first As SDKMainForm = Start()
        Dim second As SDKMainForm = Start()
        first.btEnrollNew.PerformClick()
        Dim shown As List(Of String) = Answering(DialogResult.OK, Sub() second.btEnrollNew.PerformClick())

        Assert.StartsWith("Error saving data: ", Assert.Single(shown))
        ' Only the first form's print reaches the database.
        Assert.Equal({"00001"}, Listed(Start()))
    End Sub

    <Fact>
    Public Sub DefaultStorage_LastsAcrossExitAndStart()
        SaveRows(1)
        ' The settings singleton is replaced through reflection so that each "start" reads the
        ' settings afresh, as a new process would.
        Dim settings As FieldInfo = GetType(Global.SDKSampleVB.My.MySettings).GetField("defaultInstance", BindingFlags.NonPublic Or BindingFlags.Static)
        Dim before As Object = settings.GetValue(Nothing)
        ' No saved settings yet: Mono keeps them under XDG_DATA_HOME. Each start reads them afresh.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Path.Combine(Path.GetTempPath(), "settings-" & Guid.NewGuid().ToString("N")))
        Try
            ' A new instance reads settings from that empty folder.
            settings.SetValue(Nothing, New Global.SDKSampleVB.My.MySettings())
            Start()
            ' What My.Application does at shutdown.
            Global.SDKSampleVB.My.MySettings.Default.Save()
            settings.SetValue(Nothing, New Global.SDKSampleVB.My.MySettings())
            Dim restarted As SDKMainForm = Nothing
            ' Any message box during the second start is recorded; none is expected, and the print
            ' saved earlier must be listed.
            Dim shown As List(Of String) = Answering(DialogResult.OK, Sub() restarted = Start())

            Assert.Empty(shown)
            Assert.Equal({"00001"}, Listed(restarted))
        Finally
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Nothing)
            ' The original instance is put back so that later tests share the usual settings.
            settings.SetValue(Nothing, before)
        End Try
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheProgram()
        Dim form As SDKMainForm = Start()
        ' Exit must close and dispose the form, not just hide it.
        form.btnExit.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub
End Class
