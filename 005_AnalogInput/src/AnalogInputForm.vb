''' <summary>
''' A Windows form that steps an AP74X board through a fixed sequence: open the device and select
''' and reset the board chosen in the text box, load and run the program file, request an analog
''' input read, then close. Each step reports through lblStatus. Buttons are enabled and disabled
''' along the way, so the handlers normally run in that order. The handlers share the return-code
''' field ret, the board number, the program path and the data arrays. Open, load, read and close
''' states live only in those button flags.
''' </summary>
Public Class AnalogInputForm
    ' ----------------------------------------------
    ' Module variable Declaration
    ' ----------------------------------------------
    Dim ret As Integer
    ''' <summary>
    ''' Set from the text box by implicit conversion; text that is not a number gets the last
    ''' board number back in the box. A fraction such as "1.5" is rounded.
    ''' </summary>
    Dim iBdNo As Integer

    ''' <summary>
    ''' DTLEN is 6, so both arrays hold 7 elements (0 to 6). Only indexes 0 to 5 are filled by the
    ''' reads below, and only iData is shown on the form.
    ''' </summary>
    Dim iData(DTLEN) As Integer
    Dim sData(DTLEN) As Single
    Dim szPpcPrg As String

    Const DTLEN = 6

    ' ----------------------------------------------
    ' Load Module
    '  Parameters : None.
    '  Returns    : Nothing.
    '  Functions  : It gets dialog values.
    '  Notes      : None.
    ' ----------------------------------------------
    Private Sub AI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set control values
        iBdNo = txtBdNo.Text()
        ' The program path is built once here and reused by every Load & Run click.
        szPpcPrg = func_GetAbovePath4(Application.StartupPath()) & "\PPC\Bin\PPC.elf"
    End Sub

    ' ----------------------------------------------
    '  Command Pushbutton events
    ' ----------------------------------------------
    Private Sub cmdOpenDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenDevice.Click
        ' Device open
        ret = AP74X_OpenDevice()
        If (ret <> RTOK) Then
            lblStatus.Text() = "AP74X_OpenDevice Return Code is " & ret
            Exit Sub
        End If

        ' Board Select
        ret = AP74X_SelBd(iBdNo)
        ' Once OpenDevice has succeeded, any later failure in this handler closes the device
        ' again, so the user can retry from Open.
        If (ret <> RTOK) Then
            lblStatus.Text() = "AP74X_SelBd Return Code is " & ret
            AP74X_CloseDevice()
            Exit Sub
        End If

        ' Reset Board
        ret = SAP74X_ResetBd()
        If (ret <> RTOK) Then
            lblStatus.Text() = "SAP74X_ResetBd Return Code is " & ret
            AP74X_CloseDevice()
            Exit Sub
        End If

        ' Open is disabled and the next steps are enabled only when all three calls return RTOK.
        cmdOpenDevice.Enabled = False
        cmdLoadRun.Enabled = True
        cmdCloseDevice.Enabled = True
        lblStatus.Text() = "Device Open COMPLETE"
    End Sub

    ' ----------------------------------------------
    '
    ' ----------------------------------------------
    Private Sub cmdLoadRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadRun.Click
        Dim count As Integer
        ' Board Load
        ret = SAP74X_Load(szPpcPrg)
        ' On a load or run failure the device stays open and the buttons are unchanged, so Load &
        ' Run can be pressed again.
        If (ret <> RTOK) Then
            lblStatus.Text() = "AP74X_Load Return Code is " & ret
            Exit Sub
        End If

        ' Board Run
        ret = SAP74X_Run()
        If (ret <> RTOK) Then
            lblStatus.Text() = "AP74X_Run Return Code is " & ret
            Exit Sub
        End If

        ' ----------------------------------------------
        ' Dialog Enable -> true
        ' ----------------------------------------------
        cmdAi.Enabled = True

        ' Board Initialize
        count = 0

        ' Polls the status back to back, with no wait. If the fifth read is still not 11, the
        ' handler reports an error and leaves.
        Do
            count += 1
            SAP74X_GetMem(HNDL_STS, iSts)
            If (count = 5 And iSts <> 11) Then
                lblStatus.Text() = "ACRO741-01 Initialyze Error!!!"
                Exit Sub
            End If
        Loop While (iSts <> 11)

        ' The result of func_StrbAck is not checked here, unlike in the Ai handler.
        func_StrbAck()
        lblStatus.Text() = "Load & Run COMPLETE"
    End Sub

    ' ----------------------------------------------
    '
    ' ----------------------------------------------
    Private Sub cmdAi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAi.Click
        Dim iCnt As Integer
        Dim szAinData(DTLEN) As String
        Dim lblAinData(DTLEN - 1) As Label

        lblAinData(0) = lblAinData0
        lblAinData(1) = lblAinData1
        lblAinData(2) = lblAinData2
        lblAinData(3) = lblAinData3
        lblAinData(4) = lblAinData4
        lblAinData(5) = lblAinData5

        ' Board Initialize
        SAP74X_PutMem(HNDL_STRB, STRBOFF, CHKON)

        SAP74X_PutMem(HNDL_REQ, CMD_AI, CHKON)

        ' Board Initialize
        SAP74X_PutMem(HNDL_REQ, CMD_DMY, CHKON)

        ' Any status other than 2, 3 or 13 keeps this loop polling. DoEvents keeps the form
        ' responsive while it waits: Ai stays disabled, and CloseDevice ends the poll.
        cmdAi.Enabled = False
        Do
            Application.DoEvents()
            If Not cmdCloseDevice.Enabled Then Exit Sub
            SAP74X_GetMem(HNDL_STS, iSts)

            ' Statuses 2 and 3 call func_StrbAck before leaving. Status 13 leaves the loop without
            ' it, because the ack is sent after the arrays are read.
            Select Case (iSts)
                Case 2
                    lblStatus.Text() = "Data Normalize ERROR!"
                    cmdAi.Enabled = True
                    func_StrbAck()
                    Exit Sub
                Case 3
                    lblStatus.Text() = "Data Get ERROR!"
                    cmdAi.Enabled = True
                    func_StrbAck()
                    Exit Sub
                Case 13
                    lblStatus.Text() = "Data Get COMPLETE!"
                    cmdAi.Enabled = True
                    Exit Do
            End Select
        Loop

        ' Each call fills DTLEN elements starting at element 0, so index DTLEN of each array is
        ' never written.
        SAP74X_GetArray(HNDL_ADDTF, DTLEN, sData(0))
        SAP74X_GetArray(HNDL_ADDTB, DTLEN, iData(0))

        ' Strobe ack set
        If (Not func_StrbAck()) Then
            lblStatus.Text() = "Handling Error"
            Exit Sub
        End If

        ' Example: iData(0) = 255 gives Hex "FF", which is padded to "00FF" and shown as "Channel
        ' 0 = 00FFh". PadLeft never shortens text, so a negative value shows all eight hex digits.
        For iCnt = 0 To DTLEN - 1
            szAinData(iCnt) = Hex(iData(iCnt))
            lblAinData(iCnt).Text = "Channel " & iCnt & " = " & szAinData(iCnt).PadLeft(4, "0"c) & "h"
        Next iCnt

    End Sub


    ' ----------------------------------------------
    '
    ' ----------------------------------------------
    Private Sub cmdCloseDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseDevice.Click
        ' Board Exit
        SAP74X_PutMem(HNDL_REQ, CMD_EXIT, CHKON)

        ' The exit request is written to the board while the device is still open, before it is
        ' closed.
        AP74X_CloseDevice()

        cmdCloseDevice.Enabled = False
        cmdOpenDevice.Enabled = True
        cmdLoadRun.Enabled = False
        cmdAi.Enabled = False

    End Sub

    ' ----------------------------------------------
    '
    ' ----------------------------------------------
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' End stops the process at once, and no exit request is sent to the board first, unlike
        ' the Close button.
        AP74X_CloseDevice()

        End
    End Sub

    ' ----------------------------------------------
    '  GotFocus/LostFocus events
    ' ----------------------------------------------
    Private Sub txtBdNo_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtBdNo.LostFocus
        ' Get Board Number
        If Not IsNumeric(txtBdNo.Text()) Then txtBdNo.Text() = iBdNo
        ' After the check above the text is numeric. The conversion still rounds half to even, so
        ' "2.5" becomes 2 and "3.5" becomes 4. Numeric text too large for an Integer fails at this
        ' conversion.
        iBdNo = txtBdNo.Text()
    End Sub

End Class
