''' <summary>
''' Holds the program's title text as one public constant for other modules.
''' </summary>
Module CXModel

    '***************************************************************************
    ' 1. MODEL LIST
    '***************************************************************************

    Public Const STR_TITLE  As String = "XID8300i Status Monitor"

End Module
