''' <summary>
''' Runs one strobe/acknowledge handshake with the board through the S-prefixed memory calls at
''' fixed HNDL addresses. It waits until ACK reads 0, writes 1 to STRB, waits until ACK reads 1,
''' writes 0 to STRB, then polls STS until it reads 0. Each wait allows 10001 reads before giving
''' up, and any failing driver call or time-out makes func_StrbAck return False. The last status
''' read is left in the module-wide iSts for callers to inspect.
''' </summary>
Module mdlHndl

    '************** common valiable for handling data with driver
    Public iSts As Integer

    '************** INDIRECT address
    Public Const HNDL_STRB As Integer = &H91000000
    ''' <summary>
    ''' STRB, ACK, STS, REQ and ADDTB advance in 4-byte steps; func_StrbAck touches only STRB, ACK
    ''' and STS.
    ''' </summary>
    Public Const HNDL_ACK As Integer = &H91000004
    Public Const HNDL_STS As Integer = &H91000008
    Public Const HNDL_REQ As Integer = &H9100000C
    Public Const HNDL_ADDTB As Integer = &H91000010
    Public Const HNDL_ADDTF As Integer = &H91000028
    Public Const HNDL_DADTF As Integer = &H91000040

    '************** INDIRECT address
    Public Const HNDL_SLOPE As Integer = &H91000050
    Public Const HNDL_PROD As Integer = &H91000054
    Public Const HNDL_AMP As Integer = &H91000058
    Public Const HNDL_LVL As Integer = &H9100005C

    '************** Command code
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

    '************** strobe flag
    Public Const STRBON As Integer = 1
    Public Const STRBOFF As Integer = 0

    '************** checksum flag
    Public Const CHKON As Integer = 1
    Public Const CHKOFF As Integer = 0

    '************** Strobe and Ack
    Public Function func_StrbAck() As Boolean
        '*** local valiable
        Dim iData As Integer
        Dim lCntr As Long

        '*** initial variables
        func_StrbAck = True

        '*** request ack
        lCntr = 10000
        ' lCntr starts at 10000 and drops only after a non-matching read, and the loop ends when
        ' it reaches -1. That allows 10001 reads (values 10000 down to 0) before a time-out.
        Do
            iData = 1
            If SAP74X_GetMem(HNDL_ACK, iData) <> RTOK Then
                func_StrbAck = False
                Exit Function
            End If

            If iData = 0 Then
                '*** ACK change
                Exit Do
            End If

            lCntr = lCntr - 1
        Loop Until lCntr < 0

        ' Exit Do leaves lCntr at 0 or above, so a negative value here can only mean the count ran
        ' out.
        If lCntr < 0 Then
            '*** time-out
            func_StrbAck = False
            Exit Function
        End If

        '*** strobe on
        If SAP74X_PutMem(HNDL_STRB, STRBON, CHKON) <> RTOK Then
            func_StrbAck = False
            Exit Function
        End If

        '*** wait for ack release
        lCntr = 10000
        Do
            iData = 0
            If SAP74X_GetMem(HNDL_ACK, iData) <> RTOK Then
                func_StrbAck = False
                Exit Function
            End If

            If iData = 1 Then
                '*** ACK change
                Exit Do
            End If

            lCntr = lCntr - 1
        Loop Until lCntr < 0

        If lCntr < 0 Then
            '*** time-out: strobe off again
            func_StrbAck = False
            ' The result is ignored because the function already reports failure; the write still
            ' returns STRB to 0 instead of leaving it at 1.
            SAP74X_PutMem(HNDL_STRB, STRBOFF, CHKON)
            Exit Function
        End If

        '*** strobe off
        If SAP74X_PutMem(HNDL_STRB, STRBOFF, CHKON) <> RTOK Then
            func_StrbAck = False
            Exit Function
        End If

        '*** wait for BUSY release
        lCntr = 10000
        Do
            ' iSts is module-level, so after return it holds the last status read: 0 on success,
            ' or a nonzero value after a time-out.
            If SAP74X_GetMem(HNDL_STS, iSts) <> RTOK Then
                func_StrbAck = False
                Exit Function
            End If

            If iSts = 0 Then
                '*** busy change to 0
                Exit Do
            End If

            lCntr = lCntr - 1
        Loop Until lCntr < 0

        If lCntr < 0 Then
            '*** time-out
            func_StrbAck = False
            Exit Function
        End If

    End Function

End Module
