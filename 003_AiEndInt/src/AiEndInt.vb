''' <summary>
''' Drives an AP74X board through a fixed sequence. Open selects and resets board iBdNo. Load &amp;
''' Run starts the PPC program and waits for the shared status word iSts to reach 11. The AiEndInt
''' button sends a request, polls iSts, then reads six channels and shows them in hexadecimal. Close
''' sends an exit request and releases the device. The buttons are enabled and disabled so these
''' steps run in that order, and open and load calls that return anything other than RTOK show their
''' return code in lblStatus.
''' </summary>
Public Class AiEndInt
    Dim ret As Integer
    Dim iBdNo As Integer
    Dim iData(6) As Integer
    Dim sData(6) As Single
    Dim szPpcPrg As String
    Private Const DTLEN = 6

    Private Sub AI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iBdNo = txtBdNo.Text
        ' The program path is the directory returned by func_GetAbovePath4 plus a fixed subpath;
        ' cmdLoadRun_Click loads it.
        szPpcPrg = func_GetAbovePath4(Application.StartupPath) & "\PPC\Bin\PPC.elf"
    End Sub

    ''' <summary>
    ''' Each later call runs only if the earlier one returned RTOK. A failure after the device is
    ''' open closes it again, so Open can be retried. The buttons change only when all three calls
    ''' succeed.
    ''' </summary>
    Private Sub cmdOpenDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenDevice.Click
        ret = AP74X_OpenDevice()
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_OpenDevice Return Code is " & ret
        Else
            ret = AP74X_SelBd(iBdNo)
            If ret <> RTOK Then
                lblStatus.Text = "AP74X_SelBd Return Code is " & ret
                AP74X_CloseDevice()
            Else
                ret = SAP74X_ResetBd()
                If ret <> RTOK Then
                    lblStatus.Text = "SAP74X_ResetBd Return Code is " & ret
                    AP74X_CloseDevice()
                Else
                    cmdOpenDevice.Enabled = False
                    cmdLoadRun.Enabled = True
                    cmdCloseDevice.Enabled = True
                    lblStatus.Text = "Device Open COMPLETE"
                End If
            End If
        End If
    End Sub

    Private Sub cmdLoadRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadRun.Click
        ret = SAP74X_Load(szPpcPrg)
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_Load Return Code is " & ret
        Else
            ret = SAP74X_Run()
            If ret <> RTOK Then
                lblStatus.Text = "AP74X_Run Return Code is " & ret
            Else
                cmdAiEndInt.Enabled = True
                Dim count As Integer = 0
                Do
                    count += 1
                    SAP74X_GetMem(HNDL_STS, iSts)
                    ' The status is read at most five times with no delay between reads. If the
                    ' fifth read is still not 11, the error is shown and the strobe acknowledge is
                    ' skipped. A read of 11 earlier ends the loop through the Loop While test.
                    If (count = 5 And iSts <> 11) Then
                        lblStatus.Text = "ACRO741-01 Initialyze Error!!!"
                        Exit Sub
                    End If
                Loop While iSts <> 11
                func_StrbAck()
                lblStatus.Text = "Load & Run COMPLETE"
            End If
        End If
    End Sub

    Private Sub cmdAiEndInt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAiEndInt.Click
        Dim i As Integer
        Dim szData(6) As String

        Dim lblData() As Label = New Label(DTLEN - 1) {lblAinData0, lblAinData1, lblAinData2 _
                                                             , lblAinData3, lblAinData4, lblAinData5}

        ' The strobe is cleared before the request is written. The CMD_DMY request then follows
        ' CMD_AIENDINT on the same handle.
        SAP74X_PutMem(HNDL_STRB, STRBOFF, CHKON)
        SAP74X_PutMem(HNDL_REQ, CMD_AIENDINT, CHKON)
        SAP74X_PutMem(HNDL_REQ, CMD_DMY, CHKON)

        ' Polls until the status at &H91000008 is &H2, &H9 or &H13; any other value keeps the loop
        ' going. DoEvents keeps the form responsive meanwhile: AiEndInt stays disabled, and
        ' CloseDevice ends the poll.
        cmdAiEndInt.Enabled = False
        While (1)
            Application.DoEvents()
            ' cmdCloseDevice_Click disables this button, so a click on it during DoEvents ends the
            ' poll here.
            If Not cmdCloseDevice.Enabled Then Exit Sub
            SAP74X_GetMem(HNDL_STS, iSts)
            Select Case iSts

                Case &H2 'R
                    lblStatus.Text = "Data Normalize ERROR!"
                    cmdAiEndInt.Enabled = True
                    func_StrbAck()
                    Exit Sub

                Case &H9 'R
                    lblStatus.Text = "Data Get ERROR!"
                    cmdAiEndInt.Enabled = True
                    func_StrbAck()
                    Exit Sub

                Case &H13 'R
                    lblStatus.Text = "Data Get COMPLETE!"
                    cmdAiEndInt.Enabled = True
                    Exit While
            End Select
        End While

        ' Both reads run only after status &H13 has been seen.
        SAP74X_GetArray(HNDL_ADDTF, DTLEN, sData(0))
        SAP74X_GetArray(HNDL_ADDTB, DTLEN, iData(0))
        'Start Handshake
        If Not (func_StrbAck()) Then
        Else
            For i = 0 To DTLEN - 1
                szData(i) = Hex(iData(i))
                ' For example, iData(i)=255 gives Hex "FF", padded to "00FF", shown as "Channel i
                ' = 00FFh". PadLeft never shortens, so longer hex strings are shown in full.
                lblData(i).Text = "Channel " & i & " = " & szData(i).PadLeft(4, "0"c) & "h"
            Next i
            Exit Sub
        End If
        lblStatus.Text = "Handling Error"

    End Sub

    Private Sub cmdCloseDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseDevice.Click
        ' The exit request is written while the device is still open, before AP74X_CloseDevice
        ' releases it.
        SAP74X_PutMem(HNDL_REQ, CMD_EXIT, CHKON)
        AP74X_CloseDevice()
        cmdCloseDevice.Enabled = False
        cmdOpenDevice.Enabled = True
        cmdLoadRun.Enabled = False
        cmdAiEndInt.Enabled = False
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' End stops the application right away, after the device is closed.
        AP74X_CloseDevice()
        End
    End Sub

    Private Sub txtBdNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBdNo.LostFocus
        ' Text that is not numeric is replaced with the last accepted board number. For example,
        ' "x" becomes the previous value, while "3" sets iBdNo to 3 for the next Open.
        If Not IsNumeric(txtBdNo.Text) Then txtBdNo.Text = iBdNo
        iBdNo = txtBdNo.Text
    End Sub

End Class
