''' <summary>
''' Printer routines shared by the screens: error texts, busy wait, file check and the settings
''' page that holds gtInfo.
''' </summary>
Module Common

    ' Settings page of gtInfo (CXCMD_ModeSense / CXCMD_ModeSelect): page code, page length, then
    ' one byte a setting.
    Public Const PAGE_SETTING As Integer = &H21
    Public Const PAGE_SETTING_LEN As Integer = 4
    Public Const POS_BUZZER As Integer = 2
    Public Const POS_BACKLIGHT As Integer = 3
    Public Const POS_COUNTER As Integer = 4
    Public Const POS_LCDFONT As Integer = 5

    ' Result of CXCMD_TestUnitReady while the printer is in diagnostic mode
    Public Const ERR_DIAGNOSTIC_MODE As Integer = -16964864

    '*** Error Message of a Library Result ***
    Public Sub GetErrorMsg(ByVal err As Integer, ByRef sMsg As String)

        If err > 0 Then
            sMsg = "Printer is busy."
        ElseIf err = ERR_DIAGNOSTIC_MODE Then
            sMsg = "Printer is in diagnostic mode."
        Else
            sMsg = "Error code " & err
        End If

    End Sub

    '*** Wait While the Printer Is Busy ***
    Public Sub Wait_PrinterBusy()

        Dim dEnd As Date = Now.AddSeconds(1)

        Do While Now < dEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop

    End Sub

    '*** Check the Download File ***
    Public Function FileName_Check(ByVal sFile As String) As Boolean

        If Not IO.File.Exists(sFile) Then
            MsgBox("File is not found." & Chr(13) & sFile, MsgBoxStyle.Exclamation, STR_TITLE)
            Return False
        End If

        Select Case LCase(IO.Path.GetExtension(sFile))
            Case ".prf", ".cfg", ".tbl", ".lmf"
                Return True
        End Select

        MsgBox("File format is not correct." & Chr(13) & sFile, MsgBoxStyle.Exclamation, STR_TITLE)
        Return False

    End Function

    '*** Read gtInfo from the Printer ***
    Public Function GetPrinterStatus() As Integer

        Dim err As Integer
        Dim byPage(PAGE_SETTING_LEN + 1) As Byte

        err = CXCMD_ModeSense(giSlot, giScsi, 0, PAGE_SETTING, byPage(0))
        If err = 0 Then
            gtInfo.iBuzzerMode = byPage(POS_BUZZER)
            gtInfo.iLCDBackLight = byPage(POS_BACKLIGHT)
            gtInfo.iDisplayCounter = byPage(POS_COUNTER)
            gtInfo.iLCDFont = byPage(POS_LCDFONT)
        End If
        Return err

    End Function

    '*** Write gtInfo to the Printer ***
    Public Function PutPrinterStatus() As Integer

        Dim byPage(PAGE_SETTING_LEN + 1) As Byte

        byPage(0) = PAGE_SETTING
        byPage(1) = PAGE_SETTING_LEN
        byPage(POS_BUZZER) = gtInfo.iBuzzerMode
        byPage(POS_BACKLIGHT) = gtInfo.iLCDBackLight
        byPage(POS_COUNTER) = gtInfo.iDisplayCounter
        byPage(POS_LCDFONT) = gtInfo.iLCDFont
        Return CXCMD_ModeSelect(giSlot, giScsi, 1, PAGE_SETTING, byPage(0))

    End Function

End Module
