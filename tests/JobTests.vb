''' <summary>
''' Takes each program through a normal session of Open Device, Load &amp; Run, its own command and
''' Close Device, checking the status text and which buttons are enabled after each step. The input
''' programs share one list of volts and the channel codes expected for them. Output programs and
''' AiTmr are checked by reading back, through each module's own AP74XDLL calls, the period,
''' amplitude or volts that the form sent.
''' </summary>
Public Class JobTests
    Inherits BoardTest

    <Theory>
    <MemberData(NameOf(Programs))>
    Public Sub OpenDeviceEnablesLoadRunAndClose(program As String)
        Start(program, load:=False)
        Assert.Equal("Device Open COMPLETE", Status())
        Assert.False(Enabled("cmdOpenDevice"))
        Assert.True(Enabled("cmdLoadRun"))
        Assert.True(Enabled("cmdCloseDevice"))
    End Sub

    <Theory>
    <MemberData(NameOf(Programs))>
    Public Sub LoadRunEnablesTheCommand(program As String)
        Make(program)
        Click("cmdOpenDevice")
        ' The command stays disabled after Open Device until Load & Run succeeds.
        Assert.False(CommandButton().Enabled)
        Click("cmdLoadRun")
        ' Folding "&&" to "&" lets the text match whether the label stores the ampersand doubled
        ' or single.
        Assert.Equal("Load & Run COMPLETE", Status().Replace("&&", "&"))
        Assert.True(CommandButton().Enabled)
    End Sub

    <Theory>
    <MemberData(NameOf(Programs))>
    Public Sub CloseDeviceRestoresTheButtonsAndOpenWorksAgain(program As String)
        Start(program)
        Click("cmdCloseDevice")
        Assert.True(Enabled("cmdOpenDevice"))
        Assert.False(Enabled("cmdLoadRun"))
        Assert.False(CommandButton().Enabled)
        Assert.False(Enabled("cmdCloseDevice"))
        ' Opening again proves Close Device left the form as a first Open Device needs it.
        Click("cmdOpenDevice")
        Assert.Equal("Device Open COMPLETE", Status())
    End Sub

    Private Sub AssertChannelCodes()
        ' Six values fill lblAinData0 to 5, each code paired by position: 2.5 gives 2000h, -5
        ' gives C000h, and the ends 10 and -10 give 7FFFh and 8001h.
        Environment.SetEnvironmentVariable("AP74X_AIN", "1 -5 2.5 0 -10 10")
        CommandButton().PerformClick()
        Assert.Equal("Data Get COMPLETE!", Status())
        Dim codes = {"0CCD", "C000", "2000", "0000", "8001", "7FFF"}
        For i = 0 To 5
            Assert.Equal("Channel " & i & " = " & codes(i) & "h", f.Controls("lblAinData" & i).Text)
        Next
    End Sub

    <Theory>
    <InlineData("AiEndInt")> <InlineData("AnalogInput")> <InlineData("AiExtClk")>
    Public Sub AiCommandShowsTheChannelCodes(program As String)
        Start(program)
        AssertChannelCodes()
    End Sub

    <Fact>
    Public Sub AiTmrShowsTheChannelCodesAndSendsThePeriod()
        Start("AiTmr")
        Type("txtPeriod", "250")
        AssertChannelCodes()
        Dim period As Integer
        ' Reading HNDL_PROD back shows the typed 250 reached the board, not just the box.
        Global.AiTmr.AP74XDLL.SAP74X_GetMem(Global.AiTmr.mdlHndl.HNDL_PROD, period)
        Assert.Equal(250, period)
    End Sub

    <Fact>
    Public Sub AnalogOutputSendsTheFourValues()
        Start("AnalogOutput")
        ' The trailing V is expected to be accepted, since the read-back below wants plain 1.5.
        Type("txtAO0", "1.5V")
        Type("txtAO1", "-2")
        Type("txtAO2", "3.25")
        Type("txtAO3", "10")
        Click("cmdAo")
        Assert.Equal("Data Output COMPLETE!", Status())
        Dim volts(3) As Single
        ' GetArray fills four Singles from volts(0) on, in the order of boxes 0 to 3.
        Global.AnalogOutput.AP74XDLL.SAP74X_GetArray(Global.AnalogOutput.mdlHndl.HNDL_DADTF, 4, volts(0))
        Assert.Equal({1.5F, -2.0F, 3.25F, 10.0F}, volts)
    End Sub

    <Fact>
    Public Sub AoTmrSendsPeriodAndAmplitude()
        Start("AoTmr")
        Type("txtPeriod", "250")
        Type("txtAmp", "7.5")
        Click("cmdAoTmr")
        Assert.Equal("Data Output COMPLETE!", Status())
        Dim period As Integer, amplitude As Single
        ' Period and amplitude come back under separate handles into an Integer and a Single.
        Global.AoTmr.AP74XDLL.SAP74X_GetMem(Global.AoTmr.mdlHndl.HNDL_PROD, period)
        Global.AoTmr.AP74XDLL.SAP74X_GetMem(Global.AoTmr.mdlHndl.HNDL_AMP, amplitude)
        Assert.Equal(250, period)
        Assert.Equal(7.5F, amplitude)
    End Sub
End Class
