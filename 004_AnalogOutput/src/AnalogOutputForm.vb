''' <summary>
''' Drives a board through AP74X/SAP74X calls from a form: opening, selecting and resetting the
''' board, loading and running a program file on it, then writing four analog values and polling a
''' status word for the outcome. The buttons are enabled in order (open, load and run, output), so
''' each handler assumes the steps before it succeeded. The fields ret, iBdNo and sData carry state
''' between handlers.
''' </summary>
Public Class AnalogOutputForm
    Private ret As Integer              'ファンクションリターンコード取得用
    Private iBdNo As Integer            'ボードIDを取得
    Private iData(4) As Integer
    Private sData(4) As Single
    Private szPpcPrg As String
    '定数定義
    Private Const DTLEN As Integer = 4      'データエリア長
    Private Sub AO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iBdNo = txtBdNo.Text
        ' The program path is the folder returned by func_GetAbovePath4 with \PPC\Bin\PPC.elf
        ' appended.
        szPpcPrg = func_GetAbovePath4(Application.StartupPath) & "\PPC\Bin\PPC.elf"
    End Sub

    Private Sub cmdOpenDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenDevice.Click
        ret = AP74X_OpenDevice
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_OpenDevice Return Code is " & ret
            Exit Sub
        End If
        ' Each failure after the open succeeds closes the device again, so a failed sequence
        ' leaves it closed and the buttons unchanged.
        ret = AP74X_SelBd(iBdNo)
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_SelBd Return Code is " & ret
            AP74X_CloseDevice()
            Exit Sub
        End If
        ret = SAP74X_ResetBd()
        If ret <> RTOK Then
            lblStatus.Text = "SAP74X_ResetBd Return Code is " & ret
            AP74X_CloseDevice()
            Exit Sub
        End If

        cmdOpenDevice.Enabled = False
        cmdLoadRun.Enabled = True
        cmdCloseDevice.Enabled = True
        lblStatus.Text = "Device Open COMPLETE"
    End Sub

    Private Sub cmdLoadRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadRun.Click
        ' Load or Run failures only report the code, and the device stays open.
        ret = SAP74X_Load(szPpcPrg)
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_Load Return Code is " & ret
            Exit Sub
        End If
        ret = SAP74X_Run()
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_Run Return Code is " & ret
            Exit Sub
        End If

        ' Output is enabled before the status check below, so it stays enabled even when that
        ' check reports an error.
        cmdAo.Enabled = True

        ' Reads the status at most five times with no delay. Any read of 11 ends the loop, and a
        ' fifth read that is not 11 reports the error and exits.
        Dim count As Integer = 0
        Do
            count += 1
            SAP74X_GetMem(HNDL_STS, iSts)
            If (count = 5) And (iSts <> 11) Then
                lblStatus.Text = "ACRO741-01 Initialyze Error!!!"
                Exit Sub
            End If
        Loop While iSts <> 11

        func_StrbAck()
        lblStatus.Text = "Load && Run COMPLETE"
    End Sub

    Private Sub cmdAo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAo.Click
        Dim I As Integer
        Dim txtAO() As TextBox = {txtAO0, txtAO1, txtAO2, txtAO3}

        For I = 0 To DTLEN - 1
            ' Val takes the leading number and gives 0 for text with none; for example, "2.5V"
            ' gives 2.5.
            sData(I) = Val(txtAO(I).Text)
        Next
        ' sData(0) is passed as the start of the four values, DTLEN of them.
        SAP74X_PutArray(HNDL_DADTF, DTLEN, sData(0), CHKON)

        '出力データ設定
        SAP74X_PutMem(HNDL_STRB, STRBOFF, CHKON)                   'シーケンス番号設定
        SAP74X_PutMem(HNDL_REQ, CMD_AO, CHKON)                '処理モード設定
        SAP74X_PutMem(HNDL_REQ, CMD_DMY, CHKON)               '処理モード設定

        ' Polls the status word until it reads 4, 5 or 15; any other value keeps looping, and
        ' DoEvents keeps the form responsive meanwhile: Ao stays disabled, and CloseDevice ends
        ' the poll.
        cmdAo.Enabled = False
        Do
            Application.DoEvents()
            If Not cmdCloseDevice.Enabled Then Exit Sub
            SAP74X_GetMem(HNDL_STS, iSts)
            Select Case iSts
                Case 4
                    lblStatus.Text = "Data Normalize ERROR!"
                    cmdAo.Enabled = True
                    func_StrbAck()
                    Exit Sub
                Case 5
                    lblStatus.Text = "Data Output ERROR!"
                    cmdAo.Enabled = True
                    func_StrbAck()
                    Exit Sub
                Case 15
                    lblStatus.Text = "Data Output COMPLETE!"
                    cmdAo.Enabled = True
                    Exit Do
            End Select
        Loop

        ' On status 15 the acknowledge happens here. A True result keeps the COMPLETE message;
        ' otherwise it is replaced.
        If func_StrbAck() Then
            Exit Sub
        End If
        lblStatus.Text = "Handling Error"

    End Sub

    Private Sub cmdCloseDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseDevice.Click
        ' Disabling Close Device also ends a poll running in cmdAo_Click at its next pass.
        SAP74X_PutMem(HNDL_REQ, CMD_EXIT, CHKON)
        AP74X_CloseDevice()
        cmdCloseDevice.Enabled = False
        cmdOpenDevice.Enabled = True
        cmdLoadRun.Enabled = False
        cmdAo.Enabled = False
    End Sub


    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' End stops the application at once, without the usual form closing.
        AP74X_CloseDevice()
        End
    End Sub

    Private Sub txtBdNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBdNo.LostFocus
        ' Non-numeric text is replaced by the last accepted board number, so iBdNo keeps its
        ' value.
        If Not IsNumeric(txtBdNo.Text) Then txtBdNo.Text = iBdNo
        iBdNo = txtBdNo.Text
    End Sub

End Class
