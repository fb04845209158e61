''' <summary>
''' Start of the program: who runs it and what the config file allows, then the main window.
''' </summary>
Module StartUp

    Public Sub Main()

        Dim sTab() As String

        gbAdmin = New WindowsPrincipal(WindowsIdentity.GetCurrent()).IsInRole(WindowsBuiltInRole.Administrator)

        '*** Config File ***
        sTab = Split(ConfigurationManager.AppSettings("UserTab"), ",")
        For i As Integer = 0 To UBound(sTab)
            giUserTab(i) = Val(sTab(i))
        Next
        giPrinterSelectIF = Val(ConfigurationManager.AppSettings("PrinterSelectIF"))

        Application.Run(MainForm)

    End Sub

End Module
