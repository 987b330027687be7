Imports Xunit
Imports OPCAutomation

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Every check reads the same shared tag through four controls, so each expected caption, text and
''' image shows one tag value as the whole window displays it.
''' </summary>
Public Class AppTests
    ''' <summary>
    ''' Job 1: the demo window's four controls connect to the tag, and each follows it when another
    ''' of them writes it.
    ''' </summary>
    <Fact>
    Public Sub DemoWindowControlsFollowTheTagTheyShare()
        ' Setting the tag to 0 before the window opens lets the first wait name the exact look of
        ' every control at 0.
        SimulatedDevice.SetTag(Server, Tag, 0)
        Using Window As New statestestApp.Form1
            Window.Show()
            Assert.Equal("OPC client controls demo application example", Window.Text)
            Dim StatesButton As Button = Window.OpcStatesIOn1.Command1
            Assert.True(WaitFor(Function() Window.OpcButtonIOn10.Caption = "Manual" AndAlso Window.CtOPCTextIOn1.Text = "0" AndAlso Window.OpcButtonIOn1.Caption = "OFF" AndAlso StatesButton.BackgroundImage Is Window.OpcStatesIOn1.StatesSettings.Image2))

            ' Pressing the states control's button must carry the tag to 1, and the wait then
            ' requires all three other controls to show that value.
            MouseDown(StatesButton)
            Assert.True(WaitFor(Function() Window.OpcButtonIOn10.Caption = "Auto" AndAlso Window.OpcButtonIOn1.Caption = "ON" AndAlso Window.CtOPCTextIOn1.Text = "1" AndAlso StatesButton.BackgroundImage Is Window.OpcStatesIOn1.StatesSettings.Image1))

            ' A press on the other button must bring the tag back to 0, with every other control
            ' following it.
            MouseDown(Window.OpcButtonIOn10.Command1)
            Assert.True(WaitFor(Function() Window.OpcButtonIOn1.Caption = "OFF" AndAlso Window.CtOPCTextIOn1.Text = "0" AndAlso StatesButton.BackgroundImage Is Window.OpcStatesIOn1.StatesSettings.Image2))
        End Using
    End Sub
End Class
