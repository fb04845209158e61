' Runs the "Others" tab of the main form. It fills the tab's combos, shows and enables controls
' according to admin rights, per-user tab flags, the selected interface and the printer count, and
' handles the test print, firmware download and LCD apply buttons. Tab6_Draw loads the form from
' gtInfo, and Tab6_Cmd6_4_Click copies the form back into gtInfo before PutPrinterStatus sends it.
' The LCD backlight is shown offset by 3: the scroll handler and Tab6_Draw display the value minus
' 3, and the apply click adds 3 back. Printer commands go through CXCMD_ calls addressed by giSlot
' and giScsi, with up to three attempts and Wait_PrinterBusy after each positive result.
Option Compare Text
Option Strict Off
Option Explicit On

Module Other

    '*** Tab6 Others Screen Initialize ***
    Public Sub Tab6_init_Draw()

        '*** Combo ***
        MainForm.Combo6_1.Items.Clear()
        ' Item order matters: Tab6_Cmd6_TestPrint_Click maps SelectedIndex 0 to 6 to diagnostic
        ' codes by position, so inserting or reordering entries changes which test pattern is
        ' sent.
        MainForm.Combo6_1.Items.Add("Standard Pattern(Single/Both)")
        MainForm.Combo6_1.Items.Add("Print/Media Settings")
        MainForm.Combo6_1.Items.Add("Interface Settings")
        MainForm.Combo6_1.Items.Add("Option/Laminator Settings")
        MainForm.Combo6_1.Items.Add("Printer Information Settings")
        MainForm.Combo6_1.Items.Add("Configuration Settings")
        MainForm.Combo6_1.Items.Add("All Settings(5pages)")
        MainForm.Combo6_1.SelectedIndex = 0

        MainForm.Combo6_2.Items.Clear()
        ' Item position is the counter code in both directions: Tab6_Draw selects
        ' gtInfo.iDisplayCounter as the index, and the apply click stores SelectedIndex back, so
        ' index 2 means Free Counter either way.
        MainForm.Combo6_2.Items.Add("Total Counter")
        MainForm.Combo6_2.Items.Add("Head Counter")
        MainForm.Combo6_2.Items.Add("Free Counter")
        MainForm.Combo6_2.Items.Add("Cleaning Counter")
        MainForm.Combo6_2.Items.Add("Error Counter")

        ' Only disables the apply button, for a non-admin whose giUserTab(6) flag is 0; nothing
        ' here enables it again.
        If Not gbAdmin And giUserTab(6) = 0 Then MainForm._Cmd6_4.Enabled = False

    End Sub

    Public Sub Tab6_Draw()

        MainForm.MainForm_RadioButtonListTab6(0).Checked = True
        MainForm.MainForm_RadioButtonListTab6(1).Checked = False

        '*** ID8300i Dummy System Mode ***
        If giPrinterSelectIF = 1 Then
            MainForm.Tab6_GrpArray(0).Visible = False '*** Test Print ***
            MainForm.MainForm_RadioButtonListTab6(0).Visible = False
            MainForm.MainForm_RadioButtonListTab6(1).Visible = False
            MainForm.MainForm_ButtonsListTab6(2).Visible = False
            MainForm.Tab6_GrpArray(2).Visible = False '*** File Download ***
            MainForm.Text6.Visible = False
            MainForm.MainForm_ButtonsListTab6(1).Visible = False
        Else

            ' Otherwise each group is shown unless the user is not an admin and its own flag is 0:
            ' flag 10 for test print, flag 11 for download.
            If Not gbAdmin And giUserTab(10) = 0 Then
                MainForm.Tab6_GrpArray(0).Visible = False '*** Test Print ***
                MainForm.MainForm_RadioButtonListTab6(0).Visible = False
                MainForm.MainForm_RadioButtonListTab6(1).Visible = False
                MainForm.MainForm_ButtonsListTab6(2).Visible = False
            Else
                MainForm.Tab6_GrpArray(0).Visible = True '*** Test Print ***
                MainForm.MainForm_RadioButtonListTab6(0).Visible = True
                MainForm.MainForm_RadioButtonListTab6(1).Visible = True
                MainForm.MainForm_ButtonsListTab6(2).Visible = True
            End If

            If Not gbAdmin And giUserTab(11) = 0 Then
                MainForm.Tab6_GrpArray(2).Visible = False '*** File Download ***
                MainForm.Text6.Visible = False
                MainForm.MainForm_ButtonsListTab6(1).Visible = False
            Else
                MainForm.Tab6_GrpArray(2).Visible = True
                MainForm.Text6.Visible = True
                MainForm.MainForm_ButtonsListTab6(1).Visible = True
            End If

        End If

        ' Group 5 and button 0 are visible to admins only, in every interface mode.
        If (gbAdmin = True) Then
            MainForm.Tab6_GrpArray(5).Visible = True
            MainForm.MainForm_ButtonsListTab6(0).Visible = True
        Else
            MainForm.Tab6_GrpArray(5).Visible = False
            MainForm.MainForm_ButtonsListTab6(0).Visible = False
        End If

        ' With no printer, selections are cleared and inputs disabled. Combo6_1 at -1 would make
        ' the test print click leave through Case Else.
        If giPrtMax = 0 Then
            MainForm.Combo6_1.SelectedIndex = -1
            MainForm.Combo6_1.Enabled = False
            MainForm.MainForm_RadioButtonListTab6(0).Enabled = False
            MainForm.MainForm_RadioButtonListTab6(1).Enabled = False
            MainForm.MainForm_RadioButtonListTab6(0).Checked = False
            MainForm.MainForm_RadioButtonListTab6(1).Checked = False
            MainForm.MainForm_ButtonsListTab6(2).Enabled = False

            MainForm.MainForm_ButtonsListTab6(1).Enabled = False
            MainForm._Opt6_3_0.Enabled = False
            MainForm._Opt6_3_1.Enabled = False
            MainForm._Opt6_3_0.Checked = False
            MainForm._Opt6_3_1.Checked = False
            MainForm._HScroll6_0.Enabled = False
            MainForm._Label6_3_2.Text = ""
            MainForm.Combo6_2.SelectedIndex = -1
            MainForm.Combo6_2.Enabled = False
            MainForm._Opt6_4_0.Enabled = False
            MainForm._Opt6_4_1.Enabled = False
            MainForm._Opt6_4_0.Checked = False
            MainForm._Opt6_4_1.Checked = False
        Else

            ' Visibility and enabled state are set separately, so a group hidden above is still
            ' enabled here.
            MainForm.Combo6_1.SelectedIndex = 0
            MainForm.Combo6_1.Enabled = True
            MainForm.MainForm_RadioButtonListTab6(0).Enabled = True
            MainForm.MainForm_RadioButtonListTab6(1).Enabled = True
            MainForm.MainForm_RadioButtonListTab6(0).Checked = True
            MainForm.MainForm_ButtonsListTab6(2).Enabled = True

            MainForm.MainForm_ButtonsListTab6(1).Enabled = True
            MainForm._Opt6_3_0.Enabled = True
            MainForm._Opt6_3_1.Enabled = True

            '*** Get Setting Value ***
            If gtInfo.iBuzzerMode = 0 Then
                MainForm._Opt6_3_0.Checked = True
                MainForm._Opt6_3_1.Checked = False
            Else
                MainForm._Opt6_3_0.Checked = False
                MainForm._Opt6_3_1.Checked = True
            End If

            '*** Scroll ***
            MainForm._HScroll6_0.Enabled = True
            ' The scroll holds the raw stored value and the label shows it minus 3. For example, a
            ' stored 5 shows " 2", because Str puts a leading space before non-negative numbers.
            MainForm._HScroll6_0.Value = gtInfo.iLCDBackLight
            MainForm._Label6_3_2.Text = Str(gtInfo.iLCDBackLight - 3)

            '*** Counter Data Display ***
            If (0 <= gtInfo.iDisplayCounter And gtInfo.iDisplayCounter < MainForm.Combo6_2.Items.Count) Then
                MainForm.Combo6_2.Enabled = True
                MainForm.Combo6_2.SelectedIndex = gtInfo.iDisplayCounter
            End If

            MainForm._Opt6_4_0.Enabled = True
            MainForm._Opt6_4_1.Enabled = True
            If gtInfo.iLCDFont = 0 Then
                MainForm._Opt6_4_0.Checked = True
                MainForm._Opt6_4_1.Checked = False
            Else
                MainForm._Opt6_4_0.Checked = False
                MainForm._Opt6_4_1.Checked = True
            End If

        End If

    End Sub

    '*** Tab6 Others Screen Test Print Command Click ***
    Public Sub Tab6_Cmd6_TestPrint_Click()

        Dim err, iLoopCount, iCom As Integer
        Dim sMsg As String

        sMsg = ""

        '*** Get Test Print Type ***
        Select Case MainForm.Combo6_1.SelectedIndex
            ' The standard pattern is the only type whose code depends on the pass radio buttons.
            Case 0 '*** Standard Pattern ***
                If (MainForm.MainForm_RadioButtonListTab6(0).Checked = True) Then
                    iCom = 7 '*** Single Pass ***
                ElseIf (MainForm.MainForm_RadioButtonListTab6(1).Checked = True) Then
                    iCom = 23 '*** Both Pass ***
                End If
            Case 1
                iCom = 9 '*** Print/Media Settings ***
            Case 2
                iCom = 10 '*** Interface Settings ***
            Case 3
                iCom = 11 '*** Option/Laminator Settings ***
            Case 4
                iCom = 32 '*** Printer Information ***
            Case 5
                iCom = 33 '*** Configuration Settings ***
            Case 6
                iCom = 44 '*** All Settings ***
            Case Else
                Exit Sub
        End Select

        '*** Start Test Print ***
        iLoopCount = 1
        ' At most three attempts. A result of zero or below ends the loop at once. A positive
        ' result waits for the printer and retries, and after the third try it stays in err to be
        ' reported.
        Do
            err = CXCMD_SendDiagnostic(giSlot, giScsi, 1, iCom, 1) '*** DIAG_PARENT_CODE_PRINT ***
            If (err <= 0) Then
                Exit Do
            Else
                Wait_PrinterBusy()
            End If

            iLoopCount = iLoopCount + 1
            If (iLoopCount > 3) Then Exit Do
        Loop

        ' Any nonzero result is reported: a negative one straight away, or a positive one left
        ' after three attempts.
        If err <> 0 Then
            GetErrorMsg(err, sMsg)
            MsgBox("It fails to start Test Print." & Chr(13) & "Details:" & sMsg, MsgBoxStyle.Exclamation, STR_TITLE)
        End If

    End Sub

    '*** Tab6 Others Screen File Command Click ***
    Public Sub Tab6_Cmd6_FileSelect_Click()

        ' The chosen path only goes into Text6. The download click reads it from there, so a path
        ' typed by hand works the same way.
        Dim Dlg As New OpenFileDialog

        Dlg.Filter = "Printer|*.prf|Configuration|*.cfg|Table|*.tbl|Laminator|*.lmf"
        Dlg.FilterIndex = 0
        If (Dlg.ShowDialog() = DialogResult.OK) Then
            MainForm.Text6.Text = Dlg.FileName
        End If

    End Sub

    '*** Tab6 Others Screen Download Command Click ***
    Public Sub Tab6_Cmd6_Download_Click()

        Dim err, iLoopCount As Integer
        Dim sFile, sMsg As String
        Dim ans As DialogResult
        Dim bDiagMode As Boolean = False

        sMsg = ""

        sFile = MainForm.Text6.Text
        ' An empty path is rejected before anything is sent to the printer.
        If sFile = "" Then
            MsgBox("File is not specified.",
                   MsgBoxStyle.Exclamation, STR_TITLE)
            Exit Sub
        End If

        '*** Check File Format ***
        If Not FileName_Check(sFile) Then Exit Sub

        ' TestUnitReady shows whether the printer is already in diagnostic mode. Only if it is not
        ' does this routine enter that mode, and bDiagMode records that it did, so only then does
        ' it exit the mode later.
        err = CXCMD_TestUnitReady(giSlot, giScsi)
        If err <> ERR_DIAGNOSTIC_MODE Then '*** Not Diagnostic Mode ***
            '*** Into Diagnostic Mode ***
            err = CXCMD_SendDiagnostic(giSlot, giScsi, 16, 4096, 0) '*** DIAG_PARENT_CODE_UPDATEFIRMWARE ***
            If err <> 0 Then
                GetErrorMsg(err, sMsg)
                MsgBox("It fails to update Printer Firmware." & Chr(13) & "Details:" & sMsg,
                       MsgBoxStyle.Exclamation, STR_TITLE)
                Exit Sub
            End If
            bDiagMode = True
        End If

        ' The wait cursor covers only the transfer loop and is reset before any message box.
        Cursor.Current = Cursors.WaitCursor

        iLoopCount = 1
        Do
            ' Uses the same three-attempt retry rule as the test print.
            err = CXCMD_UpdateFirmware(giSlot, giScsi, sFile, 0)
            If (err <= 0) Then
                Exit Do
            Else
                Wait_PrinterBusy()
            End If

            iLoopCount = iLoopCount + 1
            If (iLoopCount > 3) Then Exit Do
        Loop

        Cursor.Current = Cursors.Default

        ' On failure, diagnostic mode is left only if this routine entered it. The result of that
        ' exit call overwrites err and is not reported.
        If err <> 0 Then
            GetErrorMsg(err, sMsg)
            MsgBox("It fails to update Printer Firmware." & Chr(13) & "Details:" & sMsg,
                   MsgBoxStyle.Exclamation, STR_TITLE)
            If bDiagMode Then
                '*** Exit Diagnostic Mode ***
                err = CXCMD_SendDiagnostic(giSlot, giScsi, 22, -32768, 0)
            End If
        Else
            ' On success, diagnostic mode is left before the reboot offer. If leaving it fails,
            ' the routine stops without offering a reboot.
            If bDiagMode Then
                '*** Exit Diagnostic Mode ***
                err = CXCMD_SendDiagnostic(giSlot, giScsi, 22, -32768, 0)
                If err <> 0 Then
                    GetErrorMsg(err, sMsg)
                    MsgBox("It fails to reboot your Printer." & Chr(13) & "Details:" & sMsg,
                           MsgBoxStyle.Exclamation, STR_TITLE)
                    Exit Sub
                End If
                ' MsgBoxResult.Yes and DialogResult.Yes both have the value 6, so this comparison
                ' works under Option Strict Off.
                ans = MsgBox("Firmware was updated correctly." & Chr(13) & "You need to reboot your printer to run new firmware." & Chr(13) & "Would you like to reboot your printer?",
                    MsgBoxStyle.Information Or MsgBoxStyle.YesNo, STR_TITLE)
                If ans = DialogResult.Yes Then
                    '*** Reboot ***
                    err = CXCMD_RezeroUnit(giSlot, giScsi, 31)
                    If err <> 0 Then
                        GetErrorMsg(err, sMsg)
                        MsgBox("It fails to reboot your Printer." & Chr(13) & "Details:" & sMsg,
                               MsgBoxStyle.Exclamation, STR_TITLE)
                    End If
                End If
            Else
                ' When the printer was already in diagnostic mode, no exit or reboot command is
                ' sent, so the user is asked to cycle the power.
                MsgBox("Firmware was updated correctly." & Chr(13) & "Turn off and on the printer power to run new firmware.",
                       MsgBoxStyle.Information, STR_TITLE)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copies the LCD controls into gtInfo and then sends them with PutPrinterStatus. gtInfo keeps
    ''' the new values even if the send fails.
    ''' </summary>
    Public Sub Tab6_Cmd6_4_Click()

        Dim err As Integer
        Dim sMsg As String

        sMsg = ""

        '**** gtInfo Set LCD ****
        If MainForm._Opt6_3_0.Checked = True Then
            gtInfo.iBuzzerMode = 0
        Else
            gtInfo.iBuzzerMode = 1
        End If
        ' The backlight is read from the label, not the scroll: Val(" 2") + 3 = 5, which reverses
        ' the display offset. The label must therefore be kept in step by Tab6_HScroll6_0_Change.
        gtInfo.iLCDBackLight = Val(MainForm._Label6_3_2.Text) + 3

        ' A SelectedIndex of -1 (no printer, or an out-of-range stored value) keeps the previous
        ' counter setting.
        If MainForm.Combo6_2.SelectedIndex >= 0 Then
            gtInfo.iDisplayCounter = MainForm.Combo6_2.SelectedIndex
        End If

        If MainForm._Opt6_4_0.Checked = True Then
            gtInfo.iLCDFont = 0
        Else
            gtInfo.iLCDFont = 1
        End If

        err = PutPrinterStatus()
        If err <> 0 Then
            GetErrorMsg(err, sMsg)
            MsgBox(sMsg, MsgBoxStyle.Exclamation, STR_TITLE)
        End If

    End Sub

    ''' <summary>
    ''' Receives the new scroll value and updates the label with the same minus-3 offset as
    ''' Tab6_Draw. The apply click depends on this label.
    ''' </summary>
    Public Sub Tab6_HScroll6_0_Change(ByVal iValue As Integer)

        MainForm._Label6_3_2.Text = Str(iValue - 3)

    End Sub

End Module
