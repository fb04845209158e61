''' <summary>
''' The Others tab on the default MainForm, against the stand-in printer library.
''' </summary>
Public Class OthersTabTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temporary file; the printer library writes every command it
    ''' receives here, named by PDR41CX2_LOG.
    ''' </summary>
    Private ReadOnly sLog As String = IO.Path.GetTempFileName()

    Public Sub New()
        ' xUnit builds a new instance per test, so every test starts with one printer, an
        ' administrator, the USB interface and no user permissions.
        Environment.SetEnvironmentVariable("PDR41CX2_LOG", sLog)
        Environment.SetEnvironmentVariable("PDR41CX2_PRINTERS", "1")
        Environment.SetEnvironmentVariable("PDR41CX2_STATE", Nothing)
        gbAdmin = True
        giPrinterSelectIF = 0
        Array.Clear(giUserTab, 0, giUserTab.Length)
    End Sub

    ''' <summary>
    ''' Closing every open form disposes the default MainForm, so the next access through My.Forms
    ''' builds and loads a fresh one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        IO.File.Delete(sLog)
    End Sub

    ''' <summary>
    ''' Showing the default instance runs MainForm_Load, and DoEvents lets the pending load and
    ''' paint messages finish before any assertion.
    ''' </summary>
    Private Function Shown() As MainForm
        Dim f As MainForm = StatusMonitor.My.MyProject.Forms.MainForm
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' What the printer received since the last call
    Private Function Received() As String
        ' Reading and then truncating means each call returns only the commands since the previous
        ' call; tests call it once beforehand to discard the load-time traffic.
        Received = IO.File.ReadAllText(sLog)
        IO.File.WriteAllText(sLog, "")
    End Function

    ' Runs a job, answering each message box it opens; gives back the texts of those boxes.
    Private Function Answering(ByVal answer As DialogResult, ByVal job As Action) As List(Of String)
        Dim lMsg As New List(Of String)
        ' The job blocks inside modal message boxes, but this WinForms timer still ticks on the UI
        ' thread within their message loop. Every 50 ms it reads each modal box's private
        ' msgbox_text and closes the box by setting DialogResult to the given answer.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                   lMsg.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                                   f.DialogResult = answer
                               Next
                           End Sub
        t.Start()
        Try
            job()
        Finally
            ' Disposing in Finally stops the timer even when the job throws, so it cannot close
            ' boxes opened by later tests.
            t.Dispose()
        End Try
        Return lMsg
    End Function

    <Fact>
    Public Sub Start_OpensTitledWindowDrawnFromPrinterSettings()
        ' Writing through PutPrinterStatus and then clearing gtInfo means that whatever the form
        ' shows must come from the read during load.
        gtInfo = New typINFO With {.iBuzzerMode = 1, .iLCDBackLight = 7, .iDisplayCounter = 2, .iLCDFont = 1}
        Assert.Equal(0, PutPrinterStatus())
        gtInfo = Nothing
        Dim f As MainForm = StatusMonitor.My.MyProject.Forms.MainForm
        Dim sSeen As String = ""
        ' Shown fires after Load; closing the form there ends Application.Run, so StartUp.Main
        ' returns to the test.
        AddHandler f.Shown, Sub()
                                sSeen = String.Join("|", f.Text, f._Opt6_3_1.Checked, f._HScroll6_0.Value, f._Label6_3_2.Text,
                                                    f.Combo6_2.SelectedIndex, f._Opt6_4_1.Checked, f.Combo6_1.SelectedIndex)
                                f.Close()
                            End Sub
        StartUp.Main()
        ' Buzzer 1 checks _Opt6_3_1, backlight 7 becomes the scroll value, counter 2 becomes
        ' Combo6_2 index 2, and font 1 checks _Opt6_4_1.
        Assert.Equal("XID8300i Status Monitor|True|7| 4|2|True|0", sSeen)
        Assert.Equal(1, giPrtMax)
        Assert.Equal(Environment.UserName = "root", gbAdmin)
    End Sub

    <Fact>
    Public Sub Tab6_Draw_ShowsWhatTheUserMayUse()
        ' A non-admin with no permissions sees no groups and cannot apply. giUserTab(10) reveals
        ' group 0 and giUserTab(11) reveals group 2. An admin on interface 1 instead gets the
        ' download buttons.
        gbAdmin = False
        Dim f = Shown()
        Assert.False(f.Tab6_GrpArray(0).Visible)
        Assert.False(f.Tab6_GrpArray(2).Visible)
        Assert.False(f.Tab6_GrpArray(5).Visible)
        Assert.False(f._Cmd6_4.Enabled)

        giUserTab(10) = 1
        Tab6_Draw()
        Assert.True(f.Tab6_GrpArray(0).Visible)
        Assert.False(f.Tab6_GrpArray(2).Visible)
        giUserTab(11) = 1
        Tab6_Draw()
        Assert.True(f.Tab6_GrpArray(2).Visible)
        Assert.False(f.MainForm_ButtonsListTab6(0).Visible)

        gbAdmin = True
        giPrinterSelectIF = 1
        Tab6_Draw()
        Assert.False(f.Tab6_GrpArray(0).Visible)
        Assert.False(f.Tab6_GrpArray(2).Visible)
        Assert.True(f.MainForm_ButtonsListTab6(0).Visible)
        Assert.True(f.MainForm_ButtonsListTab6(0).Enabled)
    End Sub

    <Fact>
    Public Sub NoPrinter_ClearsAndDisablesAll()
        ' With no printer found, the form is drawn empty and only file selection stays enabled;
        ' test print then sends nothing.
        Environment.SetEnvironmentVariable("PDR41CX2_PRINTERS", "0")
        Dim f = Shown()
        Assert.Equal(0, giPrtMax)
        Assert.Equal(-1, f.Combo6_1.SelectedIndex)
        Assert.False(f.MainForm_ButtonsListTab6(2).Enabled)
        Assert.False(f.MainForm_ButtonsListTab6(1).Enabled)
        Assert.True(f.MainForm_ButtonsListTab6(0).Enabled)
        Assert.False(f._Opt6_3_0.Checked Or f._Opt6_3_1.Checked Or f._Opt6_4_0.Checked Or f._Opt6_4_1.Checked)
        Assert.Equal("", f._Label6_3_2.Text)
        Assert.Equal(-1, f.Combo6_2.SelectedIndex)
        Received()
        Tab6_Cmd6_TestPrint_Click()
        Assert.Equal("", Received())
    End Sub

    <Fact>
    Public Sub TestPrint_SendsPatternOfTypeAndPass()
        Dim f = Shown()
        ' The patterns are traced as follows: i=0 uses combo 0 with radio 1 off, giving 7; i=1
        ' uses combo 0 with radio 1 on, giving 23; from i=2 on the combo index is i-1, giving 9,
        ' 10, 11, 32, 33 and 44.
        Dim iPattern() As Integer = {7, 23, 9, 10, 11, 32, 33, 44}
        For i As Integer = 0 To UBound(iPattern)
            f.Combo6_1.SelectedIndex = Math.Max(i - 1, 0)
            f.MainForm_RadioButtonListTab6(1).Checked = (i = 1)
            Received()
            f.MainForm_ButtonsListTab6(2).PerformClick()
            Assert.Contains("SendDiagnostic slot=0 scsi=0 mode=1 pattern=" & iPattern(i) & " count=1" & vbLf, Received())
        Next
    End Sub

    <Fact>
    Public Sub LcdApply_WritesWhatTheControlsShow_AndReadsItBack()
        Dim f = Shown()
        ' These controls map to buzzer 1, backlight 10 (0a), counter 3 and font 1, and are sent as
        ' page 33 (&H21) with sp=1. Reading the page back must rebuild the same typINFO.
        f._Opt6_3_1.Checked = True
        f._HScroll6_0.Value = 10
        f.Combo6_2.SelectedIndex = 3
        f._Opt6_4_1.Checked = True
        Received()
        f._Cmd6_4.PerformClick()
        Assert.Contains("ModeSelect slot=0 scsi=0 sp=1 page=33 values= 01 0a 03 01" & vbLf, Received())
        gtInfo = Nothing
        Assert.Equal(0, GetPrinterStatus())
        Assert.Equal(New typINFO With {.iBuzzerMode = 1, .iLCDBackLight = 10, .iDisplayCounter = 3, .iLCDFont = 1}, gtInfo)
    End Sub

    <Fact>
    Public Sub Download_SendsFileInDiagnosticMode_AndRebootsOnYes()
        Dim f = Shown()
        ' The space in the file name checks that the full path reaches the library unchanged.
        Dim sFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "firmware test.prf")
        IO.File.WriteAllBytes(sFile, New Byte(9) {})
        f.Text6.Text = sFile
        Received()
        Dim lMsg = Answering(DialogResult.Yes, Sub() f.MainForm_ButtonsListTab6(1).PerformClick())
        Assert.StartsWith("Firmware was updated correctly.", Assert.Single(lMsg))
        ' Expected order: ready check, entry to diagnostic mode (mode 16), a 10-byte firmware
        ' send, mode 22, and RezeroUnit 31 only because the answer was Yes.
        Assert.Equal("TestUnitReady slot=0 scsi=0" & vbLf &
                     "SendDiagnostic slot=0 scsi=0 mode=16 pattern=4096 count=0" & vbLf &
                     "UpdateFirmware slot=0 scsi=0 file=" & sFile & " bytes=10 id=0" & vbLf &
                     "SendDiagnostic slot=0 scsi=0 mode=22 pattern=-32768 count=0" & vbLf &
                     "RezeroUnit slot=0 scsi=0 action=31" & vbLf, Received())

        Answering(DialogResult.No, Sub() Tab6_Cmd6_Download_Click())
        Assert.DoesNotContain("RezeroUnit", Received())

        ' Already in diagnostic mode: no mode change, and the user is told to cycle power.
        CXCMD_SendDiagnostic(0, 0, 16, 4096, 0)
        Received()
        ' The direct SendDiagnostic call above leaves the printer in diagnostic mode, so the
        ' download skips the mode change and asks for a power cycle instead.
        lMsg = Answering(DialogResult.OK, Sub() Tab6_Cmd6_Download_Click())
        Assert.Contains("Turn off and on the printer power", Assert.Single(lMsg))
        Assert.DoesNotContain("SendDiagnostic", Received())
        ' The same RezeroUnit call that ended the first download is sent here before the file is
        ' removed.
        CXCMD_RezeroUnit(0, 0, 31)
        IO.File.Delete(sFile)
    End Sub

    <Fact>
    Public Sub Download_RefusesEmptyPathAndWrongFiles_BeforeAnyPrinterCommand()
        Dim f = Shown()
        Dim sDir As String = IO.Path.GetTempPath()
        Dim sWrong As String = IO.Path.Combine(sDir, "firmware.txt")
        Dim sRight As String = IO.Path.Combine(sDir, "firmware.TBL")
        IO.File.WriteAllText(sWrong, "x")
        IO.File.WriteAllText(sRight, "x")
        Received()

        ' An empty Text6 is refused with a single message. A missing file and a wrong extension
        ' are also refused, while ".TBL" passes because the extension is lower-cased before the
        ' check. No printer command is sent in any of these cases.
        Assert.Equal({"File is not specified."}, Answering(DialogResult.OK, Sub() Tab6_Cmd6_Download_Click()))
        Dim bOk As Boolean = True
        Assert.StartsWith("File is not found.", Assert.Single(Answering(DialogResult.OK, Sub() bOk = FileName_Check(sDir & "missing.prf"))))
        Assert.False(bOk)
        Assert.StartsWith("File format is not correct.", Assert.Single(Answering(DialogResult.OK, Sub() bOk = FileName_Check(sWrong))))
        Assert.False(bOk)
        Assert.Empty(Answering(DialogResult.OK, Sub() bOk = FileName_Check(sRight)))
        Assert.True(bOk)
        Assert.Equal("", Received())
        IO.File.Delete(sWrong)
        IO.File.Delete(sRight)
    End Sub

    <Fact>
    Public Sub GetErrorMsg_TellsBusyDiagnosticModeAndCode()
        Dim sMsg As String = ""
        ' A positive result means busy and ERR_DIAGNOSTIC_MODE gets its own text; any other value
        ' is shown as its number.
        GetErrorMsg(1, sMsg)
        Assert.Equal("Printer is busy.", sMsg)
        GetErrorMsg(-16964864, sMsg)
        Assert.Equal("Printer is in diagnostic mode.", sMsg)
        GetErrorMsg(-3, sMsg)
        Assert.Equal("Error code -3", sMsg)
    End Sub

End Class
