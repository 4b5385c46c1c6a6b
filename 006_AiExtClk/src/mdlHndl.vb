''' <summary>
''' Runs one strobe/acknowledge handshake with the RTOS side through shared board memory and reports
''' whether it finished. func_StrbAck first waits for ACK to read 0, then raises STRB and waits for
''' ACK to read 1. It then drops STRB and waits for STS to read 0, leaving the last STS value read
''' in the public iSts for callers. A failed memory read or write, or a wait that runs out, makes it
''' return False at once.
''' </summary>
Module mdlHndl
    ''' <summary>
    ''' Holds the last value func_StrbAck read from HNDL_STS; it is 0 after a fully successful
    ''' handshake.
    ''' </summary>
    Public iSts As Integer

    '<構造体値を定義>
    Public Const CMD_INIT As Long = 1
    Public Const CMD_AI As Long = 2
    Public Const CMD_AIENDINT As Long = 3
    Public Const CMD_AIEXTCLK As Long = 4
    Public Const CMD_AITMR As Long = 5
    Public Const CMD_AO As Long = 6
    Public Const CMD_AOTMR As Long = 7
    Public Const CMD_TRGWAIT As Long = 8
    Public Const CMD_DMY As Long = 10
    Public Const CMD_EXIT As Long = 99

    '<共通定数>
    'Strb <-> Ack 処理
    Public Const HNDL_STRB = &H91000000
    Public Const HNDL_ACK = &H91000004
    Public Const HNDL_STS = &H91000008
    Public Const HNDL_REQ = &H9100000C

    '<RTOSからのデータ先頭アドレス>
    Public Const HNDL_ADDTB = &H91000010     '状態監視等でLENデータを転送する領域の先頭アドレス
    Public Const HNDL_ADDTF = &H91000028     '解析データ転送先頭アドレス
    Public Const HNDL_DADTF = &H91000040     '入出力信号データ転送データ
    Public Const HNDL_SLOPE = &H91000050     '波形データ用傾き保存アドレス
    Public Const HNDL_PROD = &H91000054      'CHごとの積和データ保存アドレス
    Public Const HNDL_AMP = &H91000058       '振幅データ保存アドレス
    Public Const HNDL_LVL = &H9100005C       'レベルデータ保存アドレス

    Public Const STRBON = 1
    Public Const STRBOFF = 0
    Public Const CHKON = 1
    Public Const CHKOFF = 0

    '<RTOS READY確認>
    Public Function func_StrbAck() As Boolean
        Dim iAck As Integer
        Dim ret As Boolean = True
        Dim i As Long

        '<状態確認 ACK うごいた? 上がってる?>
        '動くまでがんばる
        i = 10000
        Do
            '<Ok>
            '↓が RTOS側からされれば loop 脱出
            iAck = STRBON
            If AP74XDLL.SAP74X_GetMem(HNDL_ACK, iAck) <> RTOK Then
                ret = False
                GoTo ERR_ENDEND
            End If
            If iAck = STRBOFF Then Exit Do         '<状態確認>
            i -= 1
        Loop While i >= 0
        If i < 0 Then
            ret = False
            GoTo ERR_ENDEND
        End If

        '<<状態確認>>
        'Wait領域へのアクセスを行い、0桁目のSTRBを『１』にする
        If AP74XDLL.SAP74X_PutMem(HNDL_STRB, STRBON, CHKON) <> RTOK Then
            ret = False
            GoTo ERR_ENDEND
        End If

        '<状態確認 ACK うごいた? 下がってる?>
        i = 10000
        Do
            '<Ok>
            '↓が RTOS側からされれば loop 脱出
            iAck = STRBOFF
            If AP74XDLL.SAP74X_GetMem(HNDL_ACK, iAck) <> RTOK Then
                ret = False
                GoTo ERR_ENDEND
            End If
            If iAck = STRBON Then Exit Do
            '<状態確認>
            i -= 1
        Loop While i >= 0
        ' A timeout here drops STRB to 0 again before returning.
        If i < 0 Then
            ret = False
            AP74XDLL.SAP74X_PutMem(HNDL_STRB, STRBOFF, CHKON)
            GoTo ERR_ENDEND
        End If

        '<<確認>>
        'Wait領域へのアクセスを行い、0桁目のSTRBを『０』にする
        If AP74XDLL.SAP74X_PutMem(HNDL_STRB, STRBOFF, CHKON) <> RTOK Then
            ret = False
            GoTo ERR_ENDEND
        End If

        '<状態確認 STS うごいた?>
        i = 10000
        Do
            '<Ok>
            '↓が RTOS側のバックグランドがされれば loop 脱出 (iSts = 0)
            If AP74XDLL.SAP74X_GetMem(HNDL_STS, iSts) <> RTOK Then
                ret = False
                GoTo ERR_ENDEND
            End If
            If iSts = 0 Then Exit Do            '<状態確認>
            i -= 1
        Loop While i >= 0
        If i < 0 Then
            ret = False
        End If

ERR_ENDEND:
        Return ret
    End Function
End Module
