''' <summary>
''' When the window loads it wires the three Tab6 list buttons to their Tab6 routines. It then scans
''' for printers, counting them into giPrtMax and keeping the first one's slot and SCSI ID as the
''' selected printer. If any printer was found, it reads that printer's settings into gtInfo before
''' the tab is drawn. Afterwards, scroll-bar changes and the apply button forward to their Tab6
''' routines.
''' </summary>
Public Class MainForm

    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        Dim err, iSlot, iScsi As Integer

        AddHandler MainForm_ButtonsListTab6(0).Click, Sub() Tab6_Cmd6_FileSelect_Click()
        AddHandler MainForm_ButtonsListTab6(1).Click, Sub() Tab6_Cmd6_Download_Click()
        AddHandler MainForm_ButtonsListTab6(2).Click, Sub() Tab6_Cmd6_TestPrint_Click()

        '*** Search Printer ***
        giPrtMax = 0
        ' Scanning stops at the first non-zero result; with no printer giPrtMax stays 0 and
        ' giSlot/giScsi are left untouched.
        err = CXCMD_ScanPrinter(iSlot, iScsi)
        Do While err = 0
            If giPrtMax = 0 Then
                giSlot = iSlot
                giScsi = iScsi
            End If
            giPrtMax = giPrtMax + 1
            err = CXCMD_ScanPrinterNext(iSlot, iScsi)
        Loop

        '*** Get Setting Value ***
        If giPrtMax > 0 Then GetPrinterStatus()

        Tab6_init_Draw()
        Tab6_Draw()

    End Sub

    Private Sub _HScroll6_0_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles _HScroll6_0.ValueChanged
        Tab6_HScroll6_0_Change(_HScroll6_0.Value)
    End Sub

    Private Sub _Cmd6_4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles _Cmd6_4.Click
        Tab6_Cmd6_4_Click()
    End Sub

End Class
