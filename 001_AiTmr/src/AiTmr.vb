' A Windows form that drives an expansion board through the AP74X/SAP74X calls. Open Device
' selects and resets the board, and Load & Run loads PPC.elf, starts it and polls the status word
' until it reads 11. The AiTmr button writes the period and request words, polls the status again,
' then reads two six-element arrays and shows one array as hexadecimal. Button enabling makes the
' user go in the order Open, then Load & Run, then AiTmr. Close Device undoes this order, and the
' fields are shared by every handler.
Option Explicit On
Public Class AiTmr
    '宣言
    Dim ret As Integer                  'リターンビット
    Dim iBdNo As Integer                'ボードナンバー
    Dim iPeriod As Integer
    ''' <summary>
    ''' Both arrays have seven slots (indexes 0 to 6), but SAP74X_GetArray fills only the first
    ''' DTLEN (six), and only those are shown.
    ''' </summary>
    Dim iData(6) As Integer             'アポテックDSPからの受け取るデータ
    Dim sData(6) As Single
    ''' <summary>
    ''' Set once in AI_Load and read only by cmdLoadRun_Click.
    ''' </summary>
    Dim szPpcPrg As String              'PPC.elfの場所
    Private Const DTLEN As Integer = 6  'データが取得できているのを確認するため

    ''' <summary>
    ''' The text box values are converted here once, then kept in step by the LostFocus handlers
    ''' further down.
    ''' </summary>
    Private Sub AI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'アポテックボードを操作するためのボードナンバーを格納
        iBdNo = CInt(txtBdNo.Text)
        'アポテックボードの操作周期を格納
        iPeriod = CInt(txtPeriod.Text)
        '実行ファイルの場所を格納
        '実行ファイルは Win32/AiTmr もしくは x64/AiTmr にあります
        szPpcPrg = func_GetAbovePath4(Application.StartupPath) + "\PPC\Bin\" + "PPC.elf"
    End Sub

    Private Sub cmdOpenDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenDevice.Click
        '拡張スロットにあるアポテクを見つけるID
        ret = AP74X_OpenDevice()
        ' This first failure path does not call AP74X_CloseDevice, unlike the two later checks.
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_OpenDevice Return Code is " + CStr(ret)
            Exit Sub
        End If

        'ボードナンバーの設定。拡張スロットにあるアポテック１枚構成なら０にしてください。
        ret = AP74X_SelBd(iBdNo)
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_SelBd Return Code is " + CStr(ret)
            AP74X_CloseDevice()
            Exit Sub
        End If

        'アポテックをRESETにする
        ret = SAP74X_ResetBd()
        If ret <> RTOK Then
            lblStatus.Text = "SAP74X_ResetBd Return Code is " + CStr(ret)
            AP74X_CloseDevice()
            Exit Sub
        End If

        ' The next buttons are enabled only after open, select and reset have all returned RTOK.
        cmdOpenDevice.Enabled = False
        cmdLoadRun.Enabled = True
        cmdCloseDevice.Enabled = True

        lblStatus.Text = "Device Open COMPLETE"
    End Sub

    Private Sub cmdLoadRun_Click(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles cmdLoadRun.Click
        'アポテックを書き込む。
        ret = SAP74X_Load(szPpcPrg)
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_Load Return Code is " + CStr(ret)
            Exit Sub
        End If

        'PPCを起動させ、ACRO741を初期化する。
        '初期化が終わる頃にはアポテック内のLEDは緑色に点灯する。
        ret = SAP74X_Run()
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_Run Return Code is " + CStr(ret)
            Exit Sub
        End If
        ' AiTmr is enabled as soon as Run succeeds, before the status check below has passed.
        cmdAiTmr.Enabled = True
        Dim count As Integer = 0
Reset:  '初期化が終わっているかを確認する
        count += 1
        SAP74X_GetMem(HNDL_STS, iSts)
        ' The check runs back to back with no delay. If the reads give 3, 3 and then 11, the loop
        ' ends at count 3 and acknowledges. If five reads all differ from 11, it reports the error
        ' on the fifth.
        If count = 5 And iSts <> 11 Then
            lblStatus.Text = "ACRO741-01 Initialyze Error!!!"
            Exit Sub
        End If
        If iSts <> 11 Then GoTo Reset
        ' complete process. So Acknowdge-Strobe to ack.
        func_StrbAck()
        lblStatus.Text = "Load && Run COMPLETE"
    End Sub

    Private Sub cmdAiTmr_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles cmdAiTmr.Click
        Dim i As Integer                        'カウント

        '受け取ったデータをas Label型で学習させる
        Dim lblData() As Label
        Dim sDataHex(6) As String

        'DSPからのデータを格納
        lblData = {lblAinData0, lblAinData1, lblAinData2, lblAinData3, lblAinData4, lblAinData5}

        'アポテックボード操作周期をメモリにコピーする
        SAP74X_PutMem(HNDL_PROD, iPeriod, CHKON)
        'チャンネルNo. [0-5]をメモリにコピー
        SAP74X_PutMem(HNDL_STRB, STRBOFF, CHKON)
        'メモリアドレス(MEM_AILEVEL)に書き込む。RANGEは5Vです。
        SAP74X_PutMem(HNDL_REQ, CMD_AITMR, CHKON)
        'メモリアドレス(MEM_AILEVEL)に書き込む。RANGEは10Vです。
        SAP74X_PutMem(HNDL_REQ, CMD_DMY, CHKON)
        ' AiTmr stays disabled while this one polls.
        cmdAiTmr.Enabled = False
        'フラグポーリング(Pauper)らしき事をする。メモリ値をiSts変数にコピー
STS:    Application.DoEvents()
        ' DoEvents before each read keeps the form responsive while the status word at &H91000008
        ' is polled; CloseDevice clicked meanwhile ends the poll.
        If Not cmdCloseDevice.Enabled Then Exit Sub
        ' iSts is shared with cmdLoadRun_Click, which uses the same status handle.
        SAP74X_GetMem(HNDL_STS, iSts)
        ' Any other status than 2, 6 or 16 loops back to STS.
        Select Case iSts
            Case 2
                lblStatus.Text = "Data Normalize ERROR!"
                cmdAiTmr.Enabled = True
                func_StrbAck()
                Exit Sub
            Case 6
                lblStatus.Text = "Data Get ERROR!"
                cmdAiTmr.Enabled = True
                func_StrbAck()
                Exit Sub
            Case 16
                lblStatus.Text = "Data Get COMPLETE!"
                cmdAiTmr.Enabled = True
                ' The label shows COMPLETE before the arrays are read. A failed acknowledge later
                ' replaces it with "Handling Error".
                GoTo Data
            Case Else
                '何もしない
        End Select
        GoTo STS
        'DSPよりデータを取得
        '①メモリコマンドの送り先 MEM_AIDATA
        '②データサイズ DTLEN
        '③データを受け取るメモリアドレス sdata(0)
Data:   SAP74X_GetArray(HNDL_ADDTF, DTLEN, sData(0))
        'MEM_DTCNTにはデータ数が入っているため
        '数値として受け取る
        SAP74X_GetArray(HNDL_ADDTB, DTLEN, iData(0))
        '取る物を確定するのでアポテックに伝える
        If func_StrbAck() = False Then
            lblStatus.Text = "Handling Error"
            Exit Sub
        End If
        'チャンネル数だけデータ処理
        For i = 0 To DTLEN - 1
            '16進数で格納
            sDataHex(i) = Hex(iData(i))
            '1Byteに変換し代入
            lblData(i).Text = "Channel " & i & " = " & _
            sDataHex(i).PadLeft(4, "0"c) & "h"
        Next i
    End Sub

    Private Sub cmdCloseDevice_Click(ByVal sender As System.Object, _
                                     ByVal e As System.EventArgs) Handles cmdCloseDevice.Click
        '終わるときはアポテックを切りアプリケーション終了
        SAP74X_PutMem(HNDL_REQ, CMD_EXIT, CHKON)
        AP74X_CloseDevice()
        cmdCloseDevice.Enabled = False
        cmdOpenDevice.Enabled = True
        cmdLoadRun.Enabled = False
        cmdAiTmr.Enabled = False
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Unlike Close Device, no CMD_EXIT request is written here. End then stops the process at
        ' once.
        AP74X_CloseDevice()
        'アプリケーションの終了
        End
    End Sub

    Private Sub txtBdNo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBdNo.LostFocus
        '実行中にもしボードNoを変えても追跡できるように
        If Not IsNumeric(txtBdNo.Text) Then txtBdNo.Text = iBdNo
        iBdNo = CInt(txtBdNo.Text)
    End Sub

    Private Sub txtPeriod_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPeriod.LostFocus
        '実行中にもしアポテックボード操作周期を変えても追跡できるように
        If Not IsNumeric(txtPeriod.Text) Then txtPeriod.Text = iPeriod
        iPeriod = CInt(txtPeriod.Text)
    End Sub

End Class
