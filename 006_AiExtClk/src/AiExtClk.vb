' Drives an A/D board through the AP74X and SAP74X calls. It opens and resets the board numbered
' in the text box, loads and starts a PPC program, then requests an external-clock analog read and
' shows six channel values in hex. The buttons enforce the order Open, then Load & Run, then
' acquisition; Close turns every button but Open off. The status word iSts, read with
' SAP74X_GetMem, gates both the startup wait and the acquisition poll, and func_StrbAck completes
' the handshake after each.
Option Explicit On

Public Class AiExtClk

    '-------< VARIABLE DECLEARE >-----------------------------------------------
    Dim ret As Integer             'Return Code

    Dim iBdNo As Integer           'A/D Convert Board ID
    ''' <summary>
    ''' New Integer(6) makes seven elements, indices 0 to 6, while only DTLEN (six) are read, so one
    ''' slot is spare; the same holds for sData.
    ''' </summary>
    Dim iData() As Integer = New Integer(6) {}   '20/DEC/2010
    Dim sData() As Single = New Single(6) {}   '20/DEC/2010
    Dim szPpcPrg As String
    Const DTLEN As Integer = 6

    '-------< LOAD FORM EVENTS >------------------------------------------------
    Private Sub AI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The board number starts as the text box's initial text; LostFocus keeps it current and
        ' the next Open uses it.
        iBdNo = txtBdNo.Text
        ' Program path used by Load & Run: the func_GetAbovePath4 result for the startup path with
        ' \PPC\Bin\PPC.elf appended.
        szPpcPrg = func_GetAbovePath4(Application.StartupPath) + "\PPC\Bin\PPC.elf" '20/DEC/2010
    End Sub

    '-------< CONTROL COMMAND EVENTS >------------------------------------------
    Private Sub cmdOpenDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenDevice.Click
        '--- Open Device ---
        ret = AP74X_OpenDevice()
        ' Each failed step shows its return code and stops, leaving Open enabled so it can be
        ' retried.
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_OpenDevice Return Code is " & ret
            Exit Sub
        End If

        '--- Select Board No. ---
        ret = AP74X_SelBd(iBdNo)
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_SelBd Return Code is " & ret
            ' Closes the device opened above so a retried Open starts clean.
            AP74X_CloseDevice()
            Exit Sub
        End If

        '--- Reset Board ---
        ret = SAP74X_ResetBd()
        If ret <> RTOK Then
            lblStatus.Text = "SAP74X_ResetBd Return Code is " & ret
            AP74X_CloseDevice()
            Exit Sub
        End If

        ' The buttons change only after all three steps succeed.
        cmdOpenDevice.Enabled = False
        cmdLoadRun.Enabled = True
        cmdCloseDevice.Enabled = True
        lblStatus.Text = "Device Open COMPLETE"
    End Sub

    Private Sub cmdLoadRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadRun.Click
        '*--- PPC Load ---*
        ret = SAP74X_Load(szPpcPrg)
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_Load Return Code is " & ret
            Exit Sub
        End If

        '*--- PPC Run ---*
        ret = SAP74X_Run()
        If ret <> RTOK Then
            lblStatus.Text = "AP74X_Run Return Code is " & ret
            Exit Sub
        End If

        ' Enabled before the startup wait, so it stays enabled even when initialization fails
        ' below.
        cmdAiExtClk.Enabled = True

        Dim count As Integer = 0                'Initial value
        ' Reads status at most five times: reading 11 on the third pass ends the loop, while five
        ' reads without 11 report the error and exit without a handshake.
        Do
            count += 1
            SAP74X_GetMem(HNDL_STS, iSts) '20/DEC/2010
            If (count = 5 And iSts <> 11) Then
                lblStatus.Text = "ACRO741-01 Initialyze Error!!!"
                Exit Sub
            End If
        Loop While iSts <> 11
        Call func_StrbAck()   '20/DEC/2010

        lblStatus.Text = "Load & Run COMPLETE"
    End Sub

    Private Sub cmdAiExtClk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAiExtClk.Click

        '*--- Allocate Control Variable and Memory Area ---*
        Dim i As Integer
        Dim szData(6) As String        '20/DEC/2010
        ' Maps index i to the label for channel i.
        Dim lblAin() As Label = New Label(DTLEN - 1) {}   '21/DEC/2010
        lblAin(0) = lblAinData0
        lblAin(1) = lblAinData1
        lblAin(2) = lblAinData2
        lblAin(3) = lblAinData3
        lblAin(4) = lblAinData4
        lblAin(5) = lblAinData5

        '*--- Mode Set Function Call ---*                          '20/DEC/2010
        SAP74X_PutMem(HNDL_STRB, STRBOFF, CHKON)     '20/DEC/2010
        '*--- Channel No.Set Function Call ---*
        SAP74X_PutMem(HNDL_REQ, CMD_AIEXTCLK, CHKON)    '20/DEC/2010
        '*--- Interval Set Function Call ---*
        SAP74X_PutMem(HNDL_REQ, CMD_DMY, CHKON)        '20/DEC/2010

        ' Polls the status word until it reads 2, 8 or 18; any other value polls again. DoEvents
        ' keeps the form painting while it waits: AiExtClk stays disabled, and CloseDevice ends
        ' the poll.
        cmdAiExtClk.Enabled = False
        While (1)
            Call Windows.Forms.Application.DoEvents()
            ' Close disables its own button, so pressing it during the wait ends the poll without
            ' reading data.
            If Not cmdCloseDevice.Enabled Then Exit Sub

            '*--- PPC Read Status Area ---*
            SAP74X_GetMem(HNDL_STS, iSts)
            ' For 2 and 8 the handshake runs before exiting; for 18 it is deferred until both data
            ' areas have been read.
            Select Case iSts
                Case 2
                    lblStatus.Text = "Data Normalize ERROR!"
                    cmdAiExtClk.Enabled = True
                    Call func_StrbAck()
                    Exit Sub
                Case 8
                    lblStatus.Text = "Data Get ERROR!"
                    cmdAiExtClk.Enabled = True
                    Call func_StrbAck()
                    Exit Sub
                Case 18
                    lblStatus.Text = "Data Get COMPLETE!"
                    cmdAiExtClk.Enabled = True
                    Exit While
            End Select

        End While

        '*--- 6byte Data Get ---*
        SAP74X_GetArray(HNDL_ADDTF, DTLEN, sData(0))         '20/DEC/2010
        ' Each call fills elements 0 to 5 of its array; only iData is displayed.
        SAP74X_GetArray(HNDL_ADDTB, DTLEN, iData(0))         '20/DEC/2010

        '*--- Handshake ---*
        If (func_StrbAck() = False) Then
            ' On a failed handshake the channel labels keep their previous values.
            lblStatus.Text = "Handling Error"
            Exit Sub
        End If

        '*--- 6byte Display ---*
        For i = 0 To DTLEN - 1
            szData(i) = Hex(iData(i))
            ' Example: iData(2) = 26 gives Hex "1A", padded to "001A", shown as "Channel 2 =
            ' 001Ah"; PadLeft never truncates, so larger values show more digits.
            lblAin(i).Text = "Channel " & i & " = " & szData(i).PadLeft(4, "0"c) & "h"
        Next
    End Sub

    ''' <summary>
    ''' Sends the exit request before closing the device; disabling Close also ends any acquisition
    ''' poll that is running.
    ''' </summary>
    Private Sub cmdCloseDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseDevice.Click

        '*--- Close Request Set Function Call ---*
        SAP74X_PutMem(HNDL_REQ, CMD_EXIT, CHKON)                         '20/DEC/2010

        '*--- Device Close ---*
        AP74X_CloseDevice()

        cmdCloseDevice.Enabled = False
        cmdOpenDevice.Enabled = True
        cmdLoadRun.Enabled = False
        cmdAiExtClk.Enabled = False
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Closes the device without sending the exit request, then End stops the application.
        AP74X_CloseDevice()
        End
    End Sub

    Private Sub txtBdNo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBdNo.LostFocus
        ' A non-numeric entry reverts to the last accepted number, e.g. "abc" with iBdNo 1 becomes
        ' "1".
        If Not IsNumeric(txtBdNo.Text) Then txtBdNo.Text = iBdNo
        iBdNo = txtBdNo.Text
    End Sub
End Class
