''' <summary>
''' Types and globals shared by the screens of the status monitor.
''' </summary>
Module Define

    '***************************************************************************
    ' 1. TYPE
    '***************************************************************************

    ' Printer list of the network library (U_GetPrinterListData)
    Public Structure typPRINTERLIST
        Public iCount As Integer
    End Structure

    ' Printer settings shown on the screens (GetPrinterStatus / PutPrinterStatus)
    Public Structure typINFO
        Public iBuzzerMode As Integer
        Public iLCDBackLight As Integer
        Public iDisplayCounter As Integer
        Public iLCDFont As Integer
    End Structure

    '***************************************************************************
    ' 2. GLOBAL
    '***************************************************************************

    Public gbAdmin As Boolean                   ' Program runs as an administrator
    Public giUserTab(11) As Integer             ' User permissions from the config file (1 = allowed)
    Public giPrinterSelectIF As Integer         ' Printer interface from the config file (0 = USB)
    Public giPrtMax As Integer                  ' Number of printers found
    Public giSlot As Integer                    ' Slot of the selected printer
    Public giScsi As Integer                    ' SCSI ID of the selected printer
    Public gtInfo As typINFO                    ' Settings of the selected printer

End Module
