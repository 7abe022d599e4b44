Imports System.IO
Imports System.Reflection

''' <summary>
''' Exercises the main form through TestHost: loading with and without a CAD process, the per-user
''' settings file, the median switch on widening, and saving and opening section files. The private
''' saveFile and loadFile are reached by reflection, and host.Messages collects any message shown.
''' </summary>
Public Class FormTests
    <Fact>
    Public Sub Load_BesideCadProcess_SendsKeyins()
        Using host As New TestHost()
            Dim lines As String() = host.TakeOutput()
            Assert.True(host.Form.Visible)
            ' Loading beside the CAD process sends key-ins that lock annotation scale and set the
            ' text style.
            Assert.Contains("keyin: lock useannotationscale on", lines)
            Assert.Contains("keyin: textstyle active ""BRINODEX_Medium-Left Center""", lines)
        End Using
    End Sub

    <Fact>
    Public Sub Load_WithoutCadProcess_Closes()
        ' TestHost(False) starts without the process; the form closes and sends nothing.
        Using host As New TestHost(False)
            Assert.False(host.Form.Visible)
            Assert.Empty(host.TakeOutput())
        End Using
    End Sub

    <Fact>
    Public Sub Load_ReadsSettingsFileFromUserFolder()
        ' The file sits in the parent of UserAppDataPath, named after the entry assembly with
        ' ".config.xml".
        Dim settingsFile As String = Path.Combine(Path.GetDirectoryName(Application.UserAppDataPath),
            Path.GetFileNameWithoutExtension(Assembly.GetEntryAssembly().Location) & ".config.xml")
        Dim saved As New UserSettings With {.DIMENSION_STYLE = "Test Dimensions", .GroupStr = "|A|"}
        saved.Save()
        Try
            Using host As New TestHost()
                Assert.Equal("Test Dimensions", gConfig.DIMENSION_STYLE)
                Assert.Equal("|A|", gConfig.GroupStr)
            End Using
        Finally
            ' Deleted in Finally so later hosts load without the saved style and group string.
            File.Delete(settingsFile)
        End Try
    End Sub

    <Fact>
    Public Sub Widening_SwitchesOnlyBarrierAndMountableMediansToNone()
        Using host As New TestHost()
            With host.Form
                .rbnMedDepressed.Checked = True
                .rbnWidening.Checked = True
                ' A depressed median stays when widening is picked; a barrier median is switched
                ' to none.
                Assert.True(.rbnMedDepressed.Checked)
                .rbnAsphalt.Checked = True
                .rbnMedBarrier.Checked = True
                .rbnWidening.Checked = True
                Assert.True(.rbnMedNone.Checked)
            End With
        End Using
    End Sub

    Private Shared Sub CallFile(ByVal form As frmMain, ByVal method As String, ByVal fileName As String)
        ' Invokes a private instance method of frmMain that takes one file name.
        GetType(frmMain).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {fileName})
    End Sub

    <Fact>
    Public Sub SaveThenOpen_GivesBackTypesAndValues()
        Dim first As String = Path.GetTempFileName()
        Dim second As String = Path.GetTempFileName()
        Using host As New TestHost()
            With host.Form
                .rbnConcrete.Checked = True
                .txtT4.Value = 9
                .rbnMedDepressed.Checked = True
                .txtLM.Value = 12
                .txtRM.Value = 14
                .txtLIS.Value = 4
                .txtZSMedian.Value = 4
                .rbnLtCBarrier.Checked = True
                .txtWSL.Value = 5
                .txtLB.Value = 2
                .rbnRtCMountable.Checked = True
                .txtWSR.Value = 6
            End With
            CallFile(host.Form, "saveFile", first)
        End Using
        Using host As New TestHost()
            CallFile(host.Form, "loadFile", first)
            Assert.True(host.Form.rbnMedDepressed.Checked)
            CallFile(host.Form, "saveFile", second)
            Assert.Empty(host.Messages)
        End Using
        ' A loaded file saved again gives the same text, so each type and value reads back as
        ' saved.
        Assert.Equal(File.ReadAllText(first), File.ReadAllText(second))
    End Sub

    <Fact>
    Public Sub Open_FileWithoutVersion_KeepsMedianZSlopes()
        Dim settings As String = Path.GetTempFileName()
        ' A file with no version line; the median z-slope width of 8 set before loading must
        ' survive the load.
        File.WriteAllLines(settings, {"Overlay", "2", "1.5", "1", "0", "0", "0", "None", "3", "-1.5", "10", "4",
            "10", "0", "12", "0", "0", "0", "0", "12", "0", "10", "Barrier", "5", "0", "0", "2", "0", "None", "0"})
        Using host As New TestHost()
            host.Form.txtZMedian.Value = 8
            CallFile(host.Form, "loadFile", settings)
            Assert.Empty(host.Messages)
            Assert.True(host.Form.rbnOverlay.Checked)
            Assert.Equal(4, host.Form.txtZSOutside.Value)
            Assert.Equal(8, host.Form.txtZMedian.Value)
            Assert.Equal(5, host.Form.txtWSL.Value)
        End Using
    End Sub

    <Fact>
    Public Sub Open_NonNumericLine_ReportsError()
        Dim settings As String = Path.GetTempFileName()
        ' The third line must be a number, so "thick" ends the load with one error message.
        File.WriteAllLines(settings, {"Version 2.0", "Asphalt", "thick"})
        Using host As New TestHost()
            CallFile(host.Form, "loadFile", settings)
            Assert.Equal({"Error reading file"}, host.Messages)
        End Using
    End Sub
End Class
