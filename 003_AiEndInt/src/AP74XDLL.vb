' Declares the board's native interface: return codes, vendor and device identifiers, a
' board-count limit, four structures and Declare bindings to exports of AP74xDLL. Twelve
' operations come in pairs: one form takes a board number bdno, and an S-prefixed twin, bound to
' the underscore-prefixed export, takes none. The handshake code in mdlHndl uses only the
' S-prefixed memory calls. Memory reads and writes are overloaded on Integer and Single, so the
' same native export serves either 32-bit type.
Option Strict Off
Option Explicit On
Module AP74XDLL

    '************** Error value
    Public Const RTOK As Integer = &H0
    ''' <summary>
    ''' Hex literals with the top bit set are negative Integers, so RTNG1 to RTNG5 equal -1 to -5
    ''' and RTNG10 to RTNG12 equal -10 to -12. The shown callers test only against RTOK, so every
    ''' nonzero return is treated as failure.
    ''' </summary>
    Public Const RTNG1 As Integer = &HFFFFFFFF
    Public Const RTNG2 As Integer = &HFFFFFFFE
    Public Const RTNG3 As Integer = &HFFFFFFFD
    Public Const RTNG4 As Integer = &HFFFFFFFC
    Public Const RTNG5 As Integer = &HFFFFFFFB
    Public Const RTNG10 As Integer = &HFFFFFFF6
    Public Const RTNG11 As Integer = &HFFFFFFF5
    Public Const RTNG12 As Integer = &HFFFFFFF4

    '************** VENDER ID
    Public Const VENID As Integer = &H8919

    '************** DEVICE ID
    Public Const DEVID As Integer = &H10000000

    '************** max board number
    Public Const BOARD_MAX As Integer = 16

    '************** type define
    Public nAP74Xdll As Integer

    '
    ' BOARD INFO STRUCTURE
    Public Structure BDINFO
        ''' <summary>
        ''' Bus and Device are 16-bit Short while the other fields are 32-bit Integer. A VB
        ''' Structure keeps sequential layout, so reordering or retyping a field changes the memory
        ''' image any native routine would see.
        ''' </summary>
        Dim Valid As Integer
        Dim Bus As Short
        Dim Device As Short
        Dim address As Integer
        Dim int_no As Integer
        Dim entryp As Integer
    End Structure

    '
    ' PCI CONFIG INFO STRUCTURE
    Public Structure PCICFG
        Dim BdBaseAddress As Integer  ' BASE ADDRESS
        Dim BdIntNo As Integer      ' INTERRUPTION NUMBER
    End Structure

    '
    ' SENDING INFO STRUCTURE
    Public Structure SENDINFO
        Dim Adrs As Integer   ' DESTINATION ADRESS ON BOARD
        Dim dlen As Integer   ' DATA LENGTH
    End Structure

    '
    ' USB CONFIG INFO STRUCTURE
    Public Structure USBCFG
        Dim version As Integer        ' Module version
    End Structure

#Region "system fumction"
    Public Declare Function AP74X_OpenDevice Lib "AP74xDLL" Alias "AP74X_OpenDevice" () As Integer
    Public Declare Sub AP74X_CloseDevice Lib "AP74xDLL" Alias "AP74X_CloseDevice" ()
    Public Declare Function AP74X_Resume Lib "AP74xDLL" Alias "AP74X_Resume" () As Integer
    ''' <summary>
    ''' Each bdno-taking function names the board on every call; the shown handshake code uses only
    ''' the S-prefixed forms instead.
    ''' </summary>
    Public Declare Function AP74X_SelBd Lib "AP74xDLL" Alias "AP74X_SelBd" (ByVal bdno As Integer) As Integer
    Public Declare Function AP74X_Valid Lib "AP74xDLL" Alias "AP74X_Valid" (ByVal bdno As Integer) As Integer
    Public Declare Function AP74X_GetExtSize Lib "AP74xDLL" Alias "AP74X_GetExtSize" (ByVal bdno As Integer, ByRef size As Integer) As Integer
    ''' <summary>
    ''' The Alias with a leading underscore binds this twin to a different export than
    ''' AP74X_GetExtSize, and the two parameter lists differ by the bdno argument, so the aliases
    ''' must not be swapped.
    ''' </summary>
    Public Declare Function SAP74X_GetExtSize Lib "AP74xDLL" Alias "_AP74X_GetExtSize" (ByRef size As Integer) As Integer
    Public Declare Function AP74X_Run Lib "AP74xDLL" Alias "AP74X_Run" (ByVal bdno As Integer) As Integer
    Public Declare Function SAP74X_Run Lib "AP74xDLL" Alias "_AP74X_Run" () As Integer
    Public Declare Function AP74X_ResetBd Lib "AP74xDLL" Alias "AP74X_ResetBd" (ByVal bdno As Integer) As Integer
    Public Declare Function SAP74X_ResetBd Lib "AP74xDLL" Alias "_AP74X_ResetBd" () As Integer
    ''' <summary>
    ''' dest is declared as a single Byte passed ByRef, so the native routine receives an address;
    ''' length is passed separately, and nothing here ties it to a buffer size.
    ''' </summary>
    Public Declare Function AP74X_GetChar Lib "AP74xDLL" Alias "AP74X_GetChar" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Byte) As Integer
    Public Declare Function SAP74X_GetChar Lib "AP74xDLL" Alias "_AP74X_GetChar" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Byte) As Integer
    Public Declare Function AP74X_PutChar Lib "AP74xDLL" Alias "AP74X_PutChar" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Byte, ByVal chk As Integer) As Integer
    Public Declare Function SAP74X_PutChar Lib "AP74xDLL" Alias "_AP74X_PutChar" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Byte, ByVal chk As Integer) As Integer
    Public Declare Function AP74X_GetMem Lib "AP74xDLL" Alias "AP74X_GetMem" (ByVal bdno As Integer, ByVal src As Integer, ByRef dest As Integer) As Integer
    ''' <summary>
    ''' This overload reaches the same AP74X_GetMem export as the Integer one, and the compiler
    ''' picks between them by argument type. A Long variable resolves to this Single form rather
    ''' than the Integer one, because Long widens only to Single; the Integer variables in mdlHndl
    ''' bind to the Integer form.
    ''' </summary>
    Public Declare Function AP74X_GetMem Lib "AP74xDLL" Alias "AP74X_GetMem" (ByVal bdno As Integer, ByVal src As Integer, ByRef dest As Single) As Integer
    Public Declare Function SAP74X_GetMem Lib "AP74xDLL" Alias "_AP74X_GetMem" (ByVal src As Integer, ByRef dest As Integer) As Integer
    Public Declare Function SAP74X_GetMem Lib "AP74xDLL" Alias "_AP74X_GetMem" (ByVal src As Integer, ByRef dest As Single) As Integer
    Public Declare Function AP74X_GetArray Lib "AP74xDLL" Alias "AP74X_GetArray" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Integer) As Integer
    Public Declare Function AP74X_GetArray Lib "AP74xDLL" Alias "AP74X_GetArray" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Single) As Integer
    Public Declare Function SAP74X_GetArray Lib "AP74xDLL" Alias "_AP74X_GetArray" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Integer) As Integer
    Public Declare Function SAP74X_GetArray Lib "AP74xDLL" Alias "_AP74X_GetArray" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Single) As Integer
    ''' <summary>
    ''' chk is passed by value alongside the data, and every PutMem call in mdlHndl passes CHKON for
    ''' it.
    ''' </summary>
    Public Declare Function AP74X_PutMem Lib "AP74xDLL" Alias "AP74X_PutMem" (ByVal bdno As Integer, ByVal src As Integer, ByRef dest As Integer, ByVal chk As Integer) As Integer
    Public Declare Function AP74X_PutMem Lib "AP74xDLL" Alias "AP74X_PutMem" (ByVal bdno As Integer, ByVal src As Integer, ByRef dest As Single, ByVal chk As Integer) As Integer
    Public Declare Function SAP74X_PutMem Lib "AP74xDLL" Alias "_AP74X_PutMem" (ByVal src As Integer, ByRef dest As Integer, ByVal chk As Integer) As Integer
    Public Declare Function SAP74X_PutMem Lib "AP74xDLL" Alias "_AP74X_PutMem" (ByVal src As Integer, ByRef dest As Single, ByVal chk As Integer) As Integer
    Public Declare Function AP74X_PutArray Lib "AP74xDLL" Alias "AP74X_PutArray" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Integer, ByVal chk As Integer) As Integer
    Public Declare Function AP74X_PutArray Lib "AP74xDLL" Alias "AP74X_PutArray" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Single, ByVal chk As Integer) As Integer
    Public Declare Function SAP74X_PutArray Lib "AP74xDLL" Alias "_AP74X_PutArray" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Integer, ByVal chk As Integer) As Integer
    Public Declare Function SAP74X_PutArray Lib "AP74xDLL" Alias "_AP74X_PutArray" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Single, ByVal chk As Integer) As Integer
    ''' <summary>
    ''' A Declare without Ansi, Unicode or Auto marshals a ByVal String as an ANSI, null-terminated
    ''' string, so characters outside the ANSI code page in the file name are not passed through
    ''' unchanged.
    ''' </summary>
    Public Declare Function AP74X_Load Lib "AP74xDLL" Alias "AP74X_Load" (ByVal bdno As Integer, ByVal name As String) As Integer
    Public Declare Function SAP74X_Load Lib "AP74xDLL" Alias "_AP74X_Load" (ByVal name As String) As Integer
    Public Declare Function AP74X_GenInt Lib "AP74xDLL" Alias "AP74X_GenInt" (ByVal bdno As Integer) As Integer
    Public Declare Function SAP74X_GenInt Lib "AP74xDLL" Alias "_AP74X_GenInt" () As Integer
    Public Declare Function AP74X_GetVersion Lib "AP74xDLL" Alias "AP74X_GetVersion" (ByVal bdno As Integer, ByRef ver As Integer) As Integer
    Public Declare Function SAP74X_GetVersion Lib "AP74xDLL" Alias "_AP74X_GetVersion" (ByRef ver As Integer) As Integer
    ''' <summary>
    ''' GetSymbole has neither a bdno parameter nor an S-prefixed twin; it takes a file name and a
    ''' symbol name and writes its result through the ByRef address argument.
    ''' </summary>
    Public Declare Function AP74X_GetSymbole Lib "AP74xDLL" Alias "AP74X_GetSymbole" (ByVal fname As String, ByVal symbol_name As String, ByRef address As Integer) As Integer
#End Region

End Module
