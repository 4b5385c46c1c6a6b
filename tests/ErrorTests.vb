''' <summary>
''' Drives each program's form into its failure paths and checks the status text and buttons left
''' behind: a board number with no board, a cleared box, missing or empty firmware, a wait for the
''' board that another click must end, volts out of range and a zero period. Every test builds its
''' form through the base class's Make or Start and relies on its Dispose to close the device
''' afterwards. Firmware tests change the current directory only around the Load &amp; Run click, so
''' later tests see it restored.
''' </summary>
Public Class ErrorTests
    Inherits BoardTest

    <Theory>
    <InlineData("AiTmr", "txtBdNo")> <InlineData("AoTmr", "txtBdNo")> <InlineData("AiEndInt", "txtBdNo")>
    <InlineData("AnalogOutput", "txtBdNo")> <InlineData("AnalogInput", "txtBdNo")> <InlineData("AiExtClk", "txtBdNo")>
    Public Sub BoardNumberWithoutABoardStopsOpenDevice(program As String, box As String)
        ' Make alone, not Start, so the board number can change before Open Device is clicked.
        Make(program)
        Type(box, "3")
        Click("cmdOpenDevice")
        ' After return code -11 the buttons must look as if Open Device was never clicked.
        Assert.Equal("AP74X_SelBd Return Code is -11", Status())
        Assert.True(Enabled("cmdOpenDevice"))
        Assert.False(Enabled("cmdLoadRun"))
        Assert.False(Enabled("cmdCloseDevice"))
    End Sub

    <Theory>
    <InlineData("AiTmr", "txtBdNo")> <InlineData("AiTmr", "txtPeriod")> <InlineData("AoTmr", "txtBdNo")> <InlineData("AoTmr", "txtPeriod")>
    <InlineData("AoTmr", "txtAmp")> <InlineData("AiEndInt", "txtBdNo")> <InlineData("AnalogOutput", "txtBdNo")>
    <InlineData("AnalogInput", "txtBdNo")> <InlineData("AiExtClk", "txtBdNo")>
    Public Sub ClearedBoxGetsItsLastValueBack(program As String, box As String)
        Make(program)
        ' Keeps the box's starting text, so the check below shows that clearing it and tabbing
        ' away brings that value back.
        Dim last = f.Controls(box).Text
        Type(box, "")
        Assert.Equal(last, f.Controls(box).Text)
    End Sub

    ''' <summary>Clicks Load &amp; Run with folder as the current one, where the forms look for the firmware.</summary>
    Private Sub LoadRunIn(folder As String)
        ' Restored in Finally, so a failing click cannot leave later tests running in the other
        ' folder.
        Dim current = Environment.CurrentDirectory
        Environment.CurrentDirectory = folder
        Try
            Click("cmdLoadRun")
        Finally
            Environment.CurrentDirectory = current
        End Try
    End Sub

    <Theory>
    <MemberData(NameOf(Programs))>
    Public Sub MissingFirmwareStopsLoadRun(program As String)
        Start(program, load:=False)
        ' The temp folder is expected to hold no firmware, so Load returns -3 and the command
        ' button stays disabled.
        LoadRunIn(IO.Path.GetTempPath())
        Assert.Equal("AP74X_Load Return Code is -3", Status())
        Assert.False(CommandButton().Enabled)
    End Sub

    ''' <summary>A new form opened, with Load &amp; Run clicked on a file that is no firmware.</summary>
    Private Sub StartWithoutFirmware(program As String)
        ' Builds PPC\Bin\PPC.elf as an empty file, so Load finds a file where the forms look but
        ' the board never starts; CreateDirectory and WriteAllText also succeed when the folder or
        ' file already exists, so repeated runs reuse them.
        Dim folder = IO.Path.Combine(IO.Path.GetTempPath(), "NoFirmware")
        IO.Directory.CreateDirectory(IO.Path.Combine(folder, "PPC", "Bin"))
        IO.File.WriteAllText(IO.Path.Combine(folder, "PPC", "Bin", "PPC.elf"), "")
        Start(program, load:=False)
        LoadRunIn(folder)
    End Sub

    <Theory>
    <MemberData(NameOf(Programs))>
    Public Sub FirmwareThatNeverStartsIsAnInitializeError(program As String)
        StartWithoutFirmware(program)
        Assert.Equal("ACRO741-01 Initialyze Error!!!", Status())
    End Sub

    ''' <summary>Clicks AiTmr with a click on button queued behind it, so that it comes while AiTmr waits for the board.</summary>
    Private Sub ClickAiTmrAnd(button As String)
        ' BeginInvoke only queues the second click, so it runs while AiTmr's handler pumps
        ' messages during its wait; the 3000 ms watchdog throws from its Tick if that wait never
        ' ends, and Using stops it once the AiTmr click returns.
        f.BeginInvoke(Sub() Click(button))
        Using watchdog As New Timer With {.Interval = 3000, .Enabled = True}
            AddHandler watchdog.Tick, Sub() Throw New TimeoutException("AiTmr still waits for the board")
            Click("cmdAiTmr")
        End Using
    End Sub

    <Fact>
    Public Sub CloseDeviceEndsTheWaitForABoardThatNeverAnswers()
        ' With the empty firmware the board never answers, so only the queued Close Device can end
        ' AiTmr's wait.
        StartWithoutFirmware("AiTmr")
        ClickAiTmrAnd("cmdCloseDevice")
        Assert.True(Enabled("cmdOpenDevice"))
    End Sub

    <Fact>
    Public Sub ASecondAiTmrClickWaitsForTheFirst()
        ' With real firmware the queued second click comes mid-wait, yet the run must still end
        ' complete with the button enabled again.
        Start("AiTmr")
        ClickAiTmrAnd("cmdAiTmr")
        Assert.Equal("Data Get COMPLETE!", Status())
        Assert.True(Enabled("cmdAiTmr"))
    End Sub

    <Theory>
    <InlineData("AiTmr")> <InlineData("AiEndInt")> <InlineData("AnalogInput")> <InlineData("AiExtClk")>
    Public Sub InputBeyondTenVoltsIsANormalizeError(program As String)
        Start(program)
        ' Set after Start; the second value, 10.5, lies past the 10 V limit.
        Environment.SetEnvironmentVariable("AP74X_AIN", "0 10.5")
        CommandButton().PerformClick()
        Assert.Equal("Data Normalize ERROR!", Status())
    End Sub

    <Theory>
    <InlineData("AnalogOutput", "txtAO2")> <InlineData("AoTmr", "txtAmp")>
    Public Sub OutputBeyondTenVoltsIsANormalizeError(program As String, box As String)
        Start(program)
        Type(box, "10.5")
        CommandButton().PerformClick()
        Assert.Equal("Data Normalize ERROR!", Status())
    End Sub

    <Theory>
    <InlineData("AiTmr", "Data Get ERROR!")> <InlineData("AoTmr", "Data Output ERROR!")>
    Public Sub PeriodZeroIsAnError(program As String, message As String)
        Start(program)
        ' The same zero period gives input and output programs different texts: Get for AiTmr,
        ' Output for AoTmr.
        Environment.SetEnvironmentVariable("AP74X_AIN", "1")
        Type("txtPeriod", "0")
        CommandButton().PerformClick()
        Assert.Equal(message, Status())
    End Sub

    <Fact>
    Public Sub AoTmrRoundsTheAmplitudeToOneDecimal()
        Make("AoTmr")
        ' Example: 5.04 reads back as 5.0 once the box loses focus.
        Type("txtAmp", "5.04")
        Assert.Equal("5.0", f.Controls("txtAmp").Text)
    End Sub

    <Fact>
    Public Sub GetAbovePath4GoesFourLevelsUpAtBackslashes()
        ' Both modules must agree: C:\v\w\x\y\z.exe loses four backslash-separated parts (z.exe,
        ' y, x, w) to give C:\v, while a path with only forward slashes gives an empty string.
        Assert.Equal("C:\v", Global.AiEndInt.mdlSubFunc.func_GetAbovePath4("C:\v\w\x\y\z.exe"))
        Assert.Equal("", Global.AiEndInt.mdlSubFunc.func_GetAbovePath4("/work/bin"))
        Assert.Equal("C:\v", Global.AiExtClk.mdlSubFunc.func_GetAbovePath4("C:\v\w\x\y\z.exe"))
        Assert.Equal("", Global.AiExtClk.mdlSubFunc.func_GetAbovePath4("/work/bin"))
    End Sub
End Class
