''' <summary>
''' Base of the tests: starts one of the six programs' forms and works it as a user would. All forms
''' share the one board of the driver stand-in, so each test leaves it closed.
''' </summary>
Public MustInherit Class BoardTest
    Implements IDisposable

    Public Shared ReadOnly Programs As New TheoryData(Of String) From {"AiTmr", "AoTmr", "AiEndInt", "AnalogOutput", "AnalogInput", "AiExtClk"}

    Protected f As Form

    Protected Sub Make(program As String)
        Select Case program
            Case "AiTmr" : f = New Global.AiTmr.AiTmr()
            Case "AoTmr" : f = New Global.AoTmr.AoTmr()
            Case "AiEndInt" : f = New Global.AiEndInt.AiEndInt()
            Case "AnalogOutput" : f = New Global.AnalogOutput.AnalogOutputForm()
            Case "AnalogInput" : f = New Global.AnalogInput.AnalogInputForm()
            Case "AiExtClk" : f = New Global.AiExtClk.AiExtClk()
        End Select
        f.Show()
    End Sub

    ''' <summary>A new form with OpenDevice, and Load &amp; Run unless load is False, clicked.</summary>
    Protected Sub Start(program As String, Optional load As Boolean = True)
        Make(program)
        Click("cmdOpenDevice")
        If load Then Click("cmdLoadRun")
    End Sub

    Protected Sub Click(button As String)
        CType(f.Controls(button), Button).PerformClick()
    End Sub

    ''' <summary>The program's own command: the one button besides the four that all forms have.</summary>
    Protected Function CommandButton() As Button
        Return f.Controls.OfType(Of Button)().Single(Function(b) Not {"cmdOpenDevice", "cmdLoadRun", "cmdCloseDevice", "cmdExit"}.Contains(b.Name))
    End Function

    ''' <summary>Types into a box, then tabs away, so the form's LostFocus handler reads it.</summary>
    Protected Sub Type(box As String, text As String)
        f.Controls(box).Focus()
        f.Controls(box).Text = text
        f.SelectNextControl(f.Controls(box), True, True, False, True)
        Application.DoEvents()
    End Sub

    Protected Function Status() As String
        Return f.Controls("lblStatus").Text
    End Function

    Protected Function Enabled(button As String) As Boolean
        Return f.Controls(button).Enabled
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If f Is Nothing Then Return
        Click("cmdCloseDevice")
        f.Dispose()
    End Sub
End Class
