''' <summary>
''' Entry points of the AP74xDLL driver and the return codes they are compared with. func_StrbAck
''' treats any result other than RTOK as failure.
''' </summary>
Module AP74XDLL
    'API returnデータ
    Public Const RTOK = 0
    Public Const RTNG1 = -1     'Mem Count over
    Public Const RTNG2 = -2     'Buffer Over
    Public Const RTNG3 = -3     'Parameter Range Over
    Public Const RTNG4 = -4     'Dual Wait Thread Over
    Public Const RTNG5 = -5     'No Command
    Public Const RTNG10 = -10   'PCI Device not found
    Public Const RTNG11 = -11   'No PCI Board
    Public Const RTNG12 = -12   'Kernel Resource Lock Error
    'PCIコンフィグ情報
    Public Const VENID = &H8989    '35209

    Public Const DEVID = &H10000000 'AP740

    Public nAP74Xdll As Integer

    Public Const BOARD_MAX = 16

    '---------------------------------------------------------
    '   ＰＣＩコンフィグユーザー設定構造体
    '---------------------------------------------------------
    Public Structure PCICFG
        Dim BdBaseAddress As Integer
        Dim BdIntNo As Integer
    End Structure
    '---------------------------------------------------------
    '   送信情報構造体 (SENDINFO)
    '---------------------------------------------------------
    Public Structure SENDINFO
        Dim Adrs As Integer                 '送信元アドレス
        Dim dlen As Integer                 '送信バイト数
    End Structure
    '---------------------------------------------------------
    '   ＢＤ情報構造体 (BDINFO)
    '---------------------------------------------------------
    Public Structure BDINFO
        ''' <summary>
        ''' Field order and widths (Integer 4 bytes, Short 2 bytes) fix this structure's sequential
        ''' layout: Valid at 0, Bus at 4, Device at 6, address at 8. Reordering or retyping a field
        ''' moves every later offset.
        ''' </summary>
        Dim Valid As Integer
        Dim Bus As Short
        Dim Device As Short
        Dim address As Integer              'ダイレクトメモリマップドアドレス
        Dim int_no As Integer               '現在の IT-Number
        Dim entryp As Integer               '現在の IT-entry-Point
    End Structure
    '---------------------------------------------------------
    '   DEMO (USBCFG)
    '---------------------------------------------------------
    Public Structure USBCFG
        Dim version As Integer
    End Structure

    ''' <summary>
    ''' Declare with no charset keyword marshals String arguments as ANSI, which covers name in
    ''' AP74X_Load and fname/symbol_name in AP74X_GetSymbole. The DLL is located when the first call
    ''' is made, not at startup.
    ''' </summary>
    Public Declare Function AP74X_OpenDevice Lib "AP74xDLL" () As Integer

    Public Declare Sub AP74X_CloseDevice Lib "AP74xDLL" ()

    Public Declare Function AP74X_Resume Lib "AP74xDLL" () As Integer

    Public Declare Function AP74X_SelBd Lib "AP74xDLL" (ByVal bdno As Integer) As Integer

    Public Declare Function AP74X_Valid Lib "AP74xDLL" (ByVal bdno As Integer) As Integer

    Public Declare Function AP74X_GetExtSize Lib "AP74xDLL" (ByVal bdno As Integer, ByRef size As Integer) As Integer
    ''' <summary>
    ''' The SAP74X_ forms bind to the underscore-prefixed exports and take no board number. The
    ''' AP74X_ forms take bdno first.
    ''' </summary>
    Public Declare Function SAP74X_GetExtSize Lib "AP74xDLL" Alias "_AP74X_GetExtSize" (ByRef size As Integer) As Integer

    '=======================================================================
    '   !!! N O T E !!!
    '   進捗表示中は、進捗表示の妨げにならないように、
    '   それぞれのThreadおいて、0-Bank、又は、1-Page の切り替え
    '   が行われている必要がある。
    '=======================================================================
    Public Declare Function AP74X_Run Lib "AP74xDLL" (ByVal bdno As Integer) As Integer
    Public Declare Function SAP74X_Run Lib "AP74xDLL" Alias "_AP74X_Run" () As Integer
    Public Declare Function AP74X_ResetBd Lib "AP74xDLL" (ByVal bdno As Integer) As Integer
    Public Declare Function SAP74X_ResetBd Lib "AP74xDLL" Alias "_AP74X_ResetBd" () As Integer

    '------   A P 7 4 x   -   C h a r   f u n c t i o n  --------------
    '=======================================================================
    '   !!!  N O T E  !!!
    '   GetChar は、IntMsk レジスタの終了割込みビットをクリアする。
    '
    '   AP74X_GetChar
    '   バイト単位でアクセス (src:バイト・アドレス,length:バイト長)
    '
    '   PutChar も同様にマスタメモリーより直接転送を行う
    '=======================================================================
    Public Declare Function AP74X_GetChar Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Byte) As Integer
    ''' <summary>
    ''' dest is passed ByRef, so the driver receives the address of that byte. The storage behind it
    ''' must hold length bytes, for example by passing the first element of a Byte array of at least
    ''' length elements.
    ''' </summary>
    Public Declare Function SAP74X_GetChar Lib "AP74xDLL" Alias "_AP74X_GetChar" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Byte) As Integer

    'chk = 0/1 if(chk==0) then no check, else if(chk!=0)then write check
    Public Declare Function AP74X_PutChar Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Byte, ByVal chk As Integer) As Integer
    'chk = 0/1 if(chk==0) then no check, else if(chk!=0)then write check
    Public Declare Function SAP74X_PutChar Lib "AP74xDLL" Alias "_AP74X_PutChar" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Byte, ByVal chk As Integer) As Integer

    '------   A P 7 4 x   -   M e m o r y   f u n c t i o n s   [Int]  --------------
    '=======================================================================
    '   AP74X_GetMem
    '   ワード単位/ロングワード単位でアクセス
    '＊注）srcはバイトアドレスを指定します。
    '   （例：Long-Word Acess の場合は、4Byte単位のアクセスとする）
    '
    '   AP74X_PutMem の場合 chk=0 なら Check は行わない
    '   chk=1(!=0) なら 書き込み後必ず読み出すことでCheckする
    '=======================================================================
    Public Declare Function AP74X_GetMem Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByRef dest As Integer) As Integer
    ''' <summary>
    ''' The Integer and Single overloads bind to the same export, which cannot tell them apart. The
    ''' argument's type only decides how the four bytes are seen on the VB side.
    ''' </summary>
    Public Declare Function AP74X_GetMem Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByRef dest As Single) As Integer
    Public Declare Function SAP74X_GetMem Lib "AP74xDLL" Alias "_AP74X_GetMem" (ByVal src As Integer, ByRef dest As Integer) As Integer
    Public Declare Function SAP74X_GetMem Lib "AP74xDLL" Alias "_AP74X_GetMem" (ByVal src As Integer, ByRef dest As Single) As Integer

    ''' <summary>
    ''' dest marks where the transfer starts on the VB side, so pass the first element of an array
    ''' large enough for length.
    ''' </summary>
    Public Declare Function AP74X_GetArray Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Integer) As Integer
    Public Declare Function AP74X_GetArray Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Single) As Integer
    Public Declare Function SAP74X_GetArray Lib "AP74xDLL" Alias "_AP74X_GetArray" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Integer) As Integer
    Public Declare Function SAP74X_GetArray Lib "AP74xDLL" Alias "_AP74X_GetArray" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Single) As Integer

    ''' <summary>
    ''' dest is ByRef even for writes, so a constant or expression passed here goes through a
    ''' temporary copy.
    ''' </summary>
    Public Declare Function AP74X_PutMem Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByRef dest As Integer, ByVal chk As Integer) As Integer
    Public Declare Function AP74X_PutMem Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByRef dest As Single, ByVal chk As Integer) As Integer
    Public Declare Function SAP74X_PutMem Lib "AP74xDLL" Alias "_AP74X_PutMem" (ByVal src As Integer, ByRef dest As Integer, ByVal chk As Integer) As Integer
    Public Declare Function SAP74X_PutMem Lib "AP74xDLL" Alias "_AP74X_PutMem" (ByVal src As Integer, ByRef dest As Single, ByVal chk As Integer) As Integer

    Public Declare Function AP74X_PutArray Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Integer, ByVal chk As Integer) As Integer
    Public Declare Function AP74X_PutArray Lib "AP74xDLL" (ByVal bdno As Integer, ByVal src As Integer, ByVal length As Integer, ByRef dest As Single, ByVal chk As Integer) As Integer
    Public Declare Function SAP74X_PutArray Lib "AP74xDLL" Alias "_AP74X_PutArray" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Integer, ByVal chk As Integer) As Integer
    Public Declare Function SAP74X_PutArray Lib "AP74xDLL" Alias "_AP74X_PutArray" (ByVal src As Integer, ByVal length As Integer, ByRef dest As Single, ByVal chk As Integer) As Integer

    '       <参  考>
    '   AP10000		'Base Address :0xA0000000	  AP740   = VENID | DEVID1
    '
    '   AP70110		'Base Address :0xA1000000	  AP741   = VENID | DEVID2
    '   AP70111		'Base Address :0xA2000000
    '   AP70112		'Base Address :0xA3000000
    '   AP70113		'Base Address :0xAC000000
    '	AP70114		'
    '   AP70115		'Base Address :0xAA000000
    '	AP70116		'Base Address :0xAB000000
    '   AP70117		'Base Address :0xAE000000
    '
    '       ＜機能＞	
    'id : VENID/DEVID1/DEVID2
    '!! ドライブ起動時に上記 id を自動認識させる !!
    '自動認識時は以下により行う方法が最も安全である
    'A) OpenDevice
    'B) AP74X_Valid を繰り返し行い、カードが居なくなった時点で
    'C) Bd:=7 をドライブ名とし、InstallDriver を行う。
    'D) Valid を参照する。
    '===============================================================================

    Public Declare Function AP74X_Load Lib "AP74xDLL" (ByVal bdno As Integer, ByVal name As String) As Integer
    Public Declare Function SAP74X_Load Lib "AP74xDLL" Alias "_AP74X_Load" (ByVal name As String) As Integer

    Public Declare Function AP74X_GenInt Lib "AP74xDLL" (ByVal bdno As Integer) As Integer
    Public Declare Function SAP74X_GenInt Lib "AP74xDLL" Alias "_AP74X_GenInt" () As Integer
    Public Declare Function AP74X_GetVersion Lib "AP74xDLL" (ByVal bdno As Integer, ByRef ver As Integer) As Integer
    Public Declare Function SAP74X_GetVersion Lib "AP74xDLL" Alias "_AP74X_GetVersion" (ByRef ver As Integer) As Integer

    Public Declare Function AP74X_GetSymbole Lib "AP74xDLL" (ByVal fname As String, ByVal symbol_name As String, ByRef address As Integer) As Integer

End Module
