''' <summary>
''' Drives one board through the AP74XDLL calls from a form, in the order the buttons allow: open,
''' select and reset the device, load and run the PPC program, then send a period and amplitude and
''' poll a shared status word for the result. Each step enables the next button, and CloseDevice
''' sets every button back to the state before open. The board number, period and amplitude are read
''' from text boxes when the form loads and again each time a box loses focus. The status word and
''' the memory handles come from mdlHndl.
''' </summary>
Public Class AoTmr
    Dim ret As Integer
    Dim iBdNo As Integer
    Dim iPeriod As Integer
    Dim sAmp As Single
    Dim iData(4) As Integer
    Dim sData(4) As Single

    Const DTLEN As Integer = 4
    Dim szPpcPrg As String

    ''' <summary>
    ''' Builds the PPC program path from the startup path through mdlSubFunc.func_GetAbovePath4; the
    ''' load step uses this path later.
    ''' </summary>
    Private Sub AO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        iBdNo = CInt(txtBdNo.Text)
        iPeriod = CInt(txtPeriod.Text)
        sAmp = CSng(txtAmp.Text)

        '  Set PPC Program Name
        szPpcPrg = mdlSubFunc.func_GetAbovePath4(Application.StartupPath) + "\PPC\Bin\PPC.elf"

    End Sub

    ''' <summary>
    ''' Each call runs only if the one before returned RTOK. A failure shows the return code and
    ''' leaves the buttons as they were.
    ''' </summary>
    Private Sub cmdOpenDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOpenDevice.Click

        '  -----------------
        '  AP74X_OpenDevice
        '  -----------------
        ret = AP74XDLL.AP74X_OpenDevice()
        If ret <> AP74XDLL.RTOK Then
            lblStatus.Text = "AP74X_OpenDevice Return Code is " + CStr(ret)
            Exit Sub
        End If

        '  -------------
        '  Board Select
        '  -------------
        ret = AP74XDLL.AP74X_SelBd(iBdNo)
        If ret <> AP74XDLL.RTOK Then
            lblStatus.Text = "AP74X_SelBd Return Code is " + CStr(ret)
            ' After OpenDevice succeeds, a failed select or reset closes the device again, so
            ' OpenDevice can be clicked once more.
            AP74XDLL.AP74X_CloseDevice()
            Exit Sub
        End If

        '  -------------------
        '  SAP74X_ResetBd
        '  -------------------
        ret = AP74XDLL.SAP74X_ResetBd()
        If ret <> AP74XDLL.RTOK Then
            lblStatus.Text = "SAP74X_ResetBd Return Code is " + CStr(ret)
            AP74XDLL.AP74X_CloseDevice()
            Exit Sub
        End If

        cmdOpenDevice.Enabled = False
        cmdLoadRun.Enabled = True
        cmdCloseDevice.Enabled = True
        lblStatus.Text = "Device Open COMPLETE"

    End Sub

    ''' <summary>
    ''' A failed load or run leaves the device open; only CloseDevice or Exit closes it.
    ''' </summary>
    Private Sub cmdLoadRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadRun.Click
        ' PPC program LOAD
        ret = AP74XDLL.SAP74X_Load(szPpcPrg)
        If ret <> AP74XDLL.RTOK Then
            lblStatus.Text = "AP74X_Load Return Code is " + CStr(ret)
            Exit Sub
        End If

        '  Run PPC program
        ret = AP74XDLL.SAP74X_Run()
        If ret <> AP74XDLL.RTOK Then
            lblStatus.Text = "AP74X_Run Return Code is " + CStr(ret)
            Exit Sub
        End If

        cmdAoTmr.Enabled = True

        '  PPC Initialize COMPLETE 
        Dim count As Integer = 0
        ' Reads the status up to five times with no delay between reads. A value of 11 on any
        ' read, for example the third, ends the loop. A fifth read that is not 11 shows the
        ' initialize error.
        Do
            count += 1
            Call AP74XDLL.SAP74X_GetMem(mdlHndl.HNDL_STS, mdlHndl.iSts)
            If count = 5 And mdlHndl.iSts <> 11 Then
                lblStatus.Text = "ACRO741-01 Initialyze Error!!!"
                Exit Sub
            End If
        Loop While mdlHndl.iSts <> 11

        mdlHndl.func_StrbAck()

        ' A Label shows a single & as a mnemonic marker, so "&&" is needed to show a literal
        ' ampersand.
        lblStatus.Text = "Load && Run COMPLETE"
        Exit Sub

    End Sub

    ''' <summary>
    ''' The period and amplitude are written first. Then the strobe is set off, and CMD_AOTMR is
    ''' written to the request handle, followed by CMD_DMY.
    ''' </summary>
    Private Sub cmdAoTmr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAoTmr.Click

        '  Set Data
        Call AP74XDLL.SAP74X_PutMem(mdlHndl.HNDL_PROD, iPeriod, mdlHndl.CHKON)
        Call AP74XDLL.SAP74X_PutMem(mdlHndl.HNDL_AMP, sAmp, mdlHndl.CHKON)

        Call AP74XDLL.SAP74X_PutMem(mdlHndl.HNDL_STRB, mdlHndl.STRBOFF, mdlHndl.CHKON)
        Call AP74XDLL.SAP74X_PutMem(mdlHndl.HNDL_REQ, mdlHndl.CMD_AOTMR, mdlHndl.CHKON)
        Call AP74XDLL.SAP74X_PutMem(mdlHndl.HNDL_REQ, mdlHndl.CMD_DMY, mdlHndl.CHKON)

        ' Polls the status word until it reads 4, 5, 7 or 15; any other value keeps looping.
        ' DoEvents keeps the form responsive, so other buttons can be clicked while this runs:
        ' AoTmr stays disabled meanwhile, and CloseDevice ends the poll.
        cmdAoTmr.Enabled = False
        Do
            System.Windows.Forms.Application.DoEvents()
            ' Clicking CloseDevice during DoEvents disables that button, and this check then ends
            ' the poll.
            If Not cmdCloseDevice.Enabled Then Exit Sub

            Call AP74XDLL.SAP74X_GetMem(mdlHndl.HNDL_STS, mdlHndl.iSts)

            Select Case mdlHndl.iSts
                Case 4  '  Data Normalize Error
                    lblStatus.Text = "Data Normalize ERROR!"
                    cmdAoTmr.Enabled = True
                    mdlHndl.func_StrbAck()
                    Exit Sub
                Case 5  '  Data Output Error end
                    lblStatus.Text = "Data Output ERROR!"
                    cmdAoTmr.Enabled = True
                    mdlHndl.func_StrbAck()
                    Exit Sub
                Case 7  '  Data Output Error end
                    lblStatus.Text = "Data Output ERROR!"
                    cmdAoTmr.Enabled = True
                    mdlHndl.func_StrbAck()
                    Exit Sub
                Case 15  '  All Complete
                    lblStatus.Text = "Data Output COMPLETE!"
                    cmdAoTmr.Enabled = True
                    Exit Do
            End Select
        Loop

        ' Only status 15 reaches this line. A True result from func_StrbAck ends the handler
        ' quietly, and False shows "Handling Error". The error statuses 4, 5 and 7 call
        ' func_StrbAck but ignore what it returns.
        If mdlHndl.func_StrbAck() Then
            Exit Sub
        End If

        lblStatus.Text = "Handling Error"

    End Sub

    ''' <summary>
    ''' Writes CMD_EXIT to the request handle before it closes the device.
    ''' </summary>
    Private Sub cmdCloseDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseDevice.Click
        '  Set STOP Data using AP74XDLL.SAP74X_PutMem
        Call AP74XDLL.SAP74X_PutMem(mdlHndl.HNDL_REQ, mdlHndl.CMD_EXIT, mdlHndl.CHKON)

        '  -------------------
        '  AP74X_CloseDevice
        '  -------------------
        AP74XDLL.AP74X_CloseDevice()

        cmdCloseDevice.Enabled = False
        cmdOpenDevice.Enabled = True
        cmdLoadRun.Enabled = False
        cmdAoTmr.Enabled = False

    End Sub

    ''' <summary>
    ''' End stops the program at once, so form closing events do not run.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        '  -------------------
        '  AP74X_CloseDevice
        '  -------------------
        AP74XDLL.AP74X_CloseDevice()

        End
    End Sub

    Private Sub txtBdNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBdNo.LostFocus
        ' Non-numeric text gets the last good board number back. Numeric text is rounded by CInt,
        ' so "2.5" gives 2 and "3.5" gives 4.
        If Not IsNumeric(txtBdNo.Text) Then txtBdNo.Text = iBdNo
        iBdNo = CInt(txtBdNo.Text)
    End Sub

    Private Sub txtPeriod_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeriod.LostFocus
        ' Same rule as the board number: "abc" gets the previous period back, and "7.5" becomes 8.
        If Not IsNumeric(txtPeriod.Text) Then txtPeriod.Text = iPeriod
        iPeriod = CInt(txtPeriod.Text)
    End Sub

    Private Sub txtAmp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmp.LostFocus
        ' Rounds the shown text to one decimal, so "5.04" becomes "5.0" and sAmp gets 5.0.
        ' Non-numeric text gets the last amplitude back.
        If Not IsNumeric(txtAmp.Text) Then txtAmp.Text = sAmp
        txtAmp.Text = Format(CSng(txtAmp.Text), "#0.0")
        sAmp = CSng(txtAmp.Text)
    End Sub

End Class
