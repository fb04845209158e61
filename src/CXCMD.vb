''' <summary>
''' Declares the native entry points the program calls: device commands addressed by a slot and SCSI
''' id, network functions addressed by an integer session handle, and certificate conversion
''' routines in a third library. Network use starts with P_Connect, which fills hCCB; the P_ calls
''' that take that handle follow, and P_Close ends the session. Output values come back through
''' ByRef arguments. Byte buffers are passed as the first element of a caller-allocated array, so
''' the native code writes into that array.
''' </summary>
Module CXCMD

    '***************************************************************************
    '*
    '* CX LIBRARY DECLARATION(CXCMD.vb)
    '*
    '***************************************************************************

    '***************************************************************************
    ' 1.CX COMMON COMMAND
    '***************************************************************************

    ' DLL FILE NAME
    Public Const FILE_USBDLL                            As String = "PDR41CX2.dll"
    ''' <summary>
    ''' The Declare statements below repeat these names as literal Lib strings, so renaming a
    ''' library file means changing both places.
    ''' </summary>
    Public Const FILE_NETDLL                            As String = "PDR42CX2.dll"

    ' SCSI FUNCTION
    Declare Function CXCMD_ScanPrinter Lib "PDR41CX2.dll" (ByRef piSlot As Integer, ByRef piSCSI As Integer) As Integer
    Declare Function CXCMD_ScanPrinterNext Lib "PDR41CX2.dll" (ByRef piSlot As Integer, ByRef piSCSI As Integer) As Integer
    Declare Function CXCMD_CheckIfConnected Lib "PDR41CX2.dll" (ByRef piSlot As Integer, ByRef piSCSI As Integer) As Integer
    ''' <summary>
    ''' From here on slot and SCSI id are passed by value, as inputs identifying the target device.
    ''' </summary>
    Declare Function CXCMD_TestUnitReady Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer) As Integer
    ''' <summary>
    ''' For a ByRef Byte buffer, pass arr(0) of a Byte array the caller has sized; the native side
    ''' gets only its address, and nothing here checks the array's length.
    ''' </summary>
    Declare Function CXCMD_ReadPosition Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByRef pcBuffer As Byte) As Integer
    Declare Function CXCMD_StandardInquiry Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByRef pcBuffer As Byte) As Integer
    Declare Function CXCMD_ModeSense Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iPC As Integer, ByVal iPage As Integer, ByRef pcBuffer As Byte) As Integer
    Declare Function CXCMD_ModeSelect Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iSp As Integer, ByVal iPage As Integer, ByRef pcBuffer As Byte) As Integer
    Declare Function CXCMD_LogSense Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iPage As Integer, ByRef pcBuffer As Byte) As Integer
    Declare Function CXCMD_LogSelect Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iMode As Integer) As Integer
    Declare Function CXCMD_SendDiagnostic Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iTestMode As Integer, ByVal iTestPattern As Integer, ByVal iTestCount As Integer) As Integer
    ''' <summary>
    ''' A Declare with no Ansi, Unicode or Auto modifier marshals this String as ANSI.
    ''' </summary>
    Declare Function CXCMD_UpdateFirmware Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal pwFilename As String, ByVal iDataID As Integer) As Integer

    Declare Function CXCMD_GetPrinterStatus Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByRef piPrinterError As Integer, ByRef piPrinterStatus As Integer, ByRef piLamiError As Integer, ByRef piLamiStatus As Integer) As Integer

    Declare Function CXCMD_WriteBuffer Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iMode As Integer, ByVal iBufferID As Integer, ByRef pcBuffer As Byte, ByVal iOffset As Integer, ByVal iLength As Integer) As Integer
    Declare Function CXCMD_ReadBuffer Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iMode As Integer, ByVal iBufferID As Integer, ByRef pcBuffer As Byte, ByVal iOffset As Integer, ByVal iLength As Integer) As Integer
    ''' <summary>
    ''' Alias binds this to the same native export as CXCMD_ReadBuffer. Only the buffer type
    ''' differs, which lets callers receive data into an Int16 array with the same mode, ID, offset
    ''' and length arguments.
    ''' </summary>
    Declare Function CXCMD_JobInfo Lib "PDR41CX2.dll" Alias "CXCMD_ReadBuffer" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iMode As Integer, ByVal iBufferID As Integer, ByRef pwBuffer As Int16, ByVal iOffset As Integer, ByVal iLength As Integer) As Integer


    ''' <summary>
    ''' The password is passed as a byte buffer, and its length is given separately in iLen.
    ''' </summary>
    Declare Function CXCMD_SecurityLock Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iCmd As Integer, ByRef pcPassword As Byte, ByVal iLen As Integer) As Integer
    Declare Function CXCMD_RezeroUnit Lib "PDR41CX2.dll" (ByVal iSlot As Integer, ByVal iSCSI As Integer, ByVal iAction As Integer) As Integer

    ' CX FUNCTION
    Declare Function P_Connect Lib "PDR42CX2.dll" (ByRef hCCB As Integer, ByVal iCommType As Integer, ByRef piErrorCode As Integer, ByVal bIPv6 As Integer, ByRef pcIPAddr As Byte, ByRef pcPrinterInfo As Byte, ByVal iTimer As Integer) As Integer

    Declare Function P_Close Lib "PDR42CX2.dll" (ByVal hCCB As Integer, ByRef piErrorCode As Integer) As Integer
    ''' <summary>
    ''' The first/next pair share one signature and write into the caller's pcPrinterInfo buffer. A
    ''' buffer of that name is what P_Connect and the P_Flush request calls accept.
    ''' </summary>
    Declare Function U_Set1stPrinterInfo Lib "PDR42CX2.dll" (ByVal iInfoID As Integer, ByRef pcPrinterInfo As Byte) As Integer
    Declare Function U_SetNextPrinterInfo Lib "PDR42CX2.dll" (ByVal iInfoID As Integer, ByRef pcPrinterInfo As Byte) As Integer

    ''' <summary>
    ''' Each flush reports an error code and a sequence number through ByRef arguments, and
    ''' bIgnoreInvalid is an Integer flag.
    ''' </summary>
    Declare Function P_FlushSettingReq Lib "PDR42CX2.dll" (ByVal hCCB As Integer, ByRef piErrorCode As Integer, ByRef piSeqNumber As Integer, ByRef pcPrinterInfo As Byte, ByVal iSource As Integer, ByVal bIgnoreInvalid As Integer) As Integer
    Declare Function P_FlushPropertyReq Lib "PDR42CX2.dll" (ByVal hCCB As Integer, ByRef piErrorCode As Integer, ByRef piSeqNumber As Integer, ByRef pcPrinterInfo As Byte, ByVal bIgnoreInvalid As Integer) As Integer
    Declare Function P_FlushStatusReq Lib "PDR42CX2.dll" (ByVal hCCB As Integer, ByRef piErrorCode As Integer, ByRef piSeqNumber As Integer, ByRef pcPrinterInfo As Byte, ByVal bIgnoreInvalid As Integer) As Integer

    ''' <summary>
    ''' Setting values follow the same first/next shape. pcData of iLength bytes goes in under
    ''' iSettingID, into the pcSettingValue buffer that P_FlushSettingValue takes.
    ''' </summary>
    Declare Function U_Set1stSettingValue Lib "PDR42CX2.dll" (ByVal iSettingID As Integer, ByVal iLength As Integer, ByRef pcData As Byte, ByRef pcSettingValue As Byte) As Integer
    Declare Function U_SetNextSettingValue Lib "PDR42CX2.dll" (ByVal iSettingID As Integer, ByVal iLength As Integer, ByRef pcData As Byte, ByRef pcSettingValue As Byte) As Integer
    Declare Function P_FlushSettingValue Lib "PDR42CX2.dll" (ByVal hCCB As Integer, ByRef piErrorCode As Integer, ByRef piSeqNumber As Integer, ByRef pcSettingValue As Byte, ByVal bIgnoreInvalid As Integer, ByVal bNoReply As Integer) As Integer

    ''' <summary>
    ''' ptPrinterList is an Integer list handle passed ByRef to every list call.
    ''' U_GetPrinterListData needs an iLength, which U_GetPrinterListSize reports through piLength.
    ''' </summary>
    Declare Function U_OpenPrinterList Lib "PDR42CX2.dll" (ByRef ptPrinterList As Integer) As Integer
    Declare Function P_RefreshPrinterList Lib "PDR42CX2.dll" (ByVal bIPv6 As Integer, ByRef ptPrinterList As Integer, ByRef piErrorCode As Integer, ByVal iTimer As Integer) As Integer
    Declare Function U_FreePrinterList Lib "PDR42CX2.dll" (ByRef ptPrinterList As Integer) As Integer
    Declare Function U_GetPrinterListSize Lib "PDR42CX2.dll" (ByRef ptPrinterList As Integer, ByRef piLength As Integer) As Integer
    ''' <summary>
    ''' pPrinterList is a Define.typPRINTERLIST structure passed ByRef, so its layout must match
    ''' what the native code writes.
    ''' </summary>
    Declare Function U_GetPrinterListData Lib "PDR42CX2.dll" (ByRef ptPrinterList As Integer, ByRef pPrinterList As Define.typPRINTERLIST, ByVal iLength As Integer) As Integer

    Declare Function P_QueryQueueStatus Lib "PDR42CX2.dll" (ByVal hCCB As Integer, ByRef piErrorCode As Integer, ByRef piSeqNumber As Integer) As Integer
    ''' <summary>
    ''' piSeqNumber relates a reply to the sequence numbers returned by the flush and queue-query
    ''' calls. The data type and length come back alongside the reply bytes.
    ''' </summary>
    Declare Function P_CheckReply Lib "PDR42CX2.dll" (ByVal hCCB As Integer, ByRef piErrorCode As Integer, ByRef piSeqNumber As Integer, ByRef piDataType As Integer, ByRef pbyReplyData As Byte, ByRef piLength As Integer, ByVal iTimer As Integer) As Integer
    ''' <summary>
    ''' Unlike CXCMD_SecurityLock, this function takes an IP address buffer and an IPv6 flag instead
    ''' of a slot/SCSI pair or a session handle.
    ''' </summary>
    Declare Function Px_SecurityLock Lib "PDR42CX2.dll" (ByVal bIPv6 As Integer, ByRef pbyIPAdr As Byte, ByVal iCmd As Integer, ByRef pbySecurityPwd As Byte, ByVal iLen As Integer) As Integer

    ' XIKE FUNCTION
    Declare Function CXIKE_Pkcs12 Lib "PCP20CE.dll" (ByRef pcBuffer As Byte, ByVal iLength As Integer, ByRef pbyPassData As Byte, ByVal iPassLen As Integer, ByRef pbyPublicData As Byte, ByRef piPublicLen As Integer, ByRef pbyPrivateData As Byte, ByRef piPrivateLen As Integer) As Integer
    Declare Function CXIKE_DerToPem Lib "PCP20CE.dll" (ByRef pcBuffer As Byte, ByVal iLength As Integer, ByRef pbyPemData As Byte, ByRef piPemLen As Integer) As Integer

End Module
