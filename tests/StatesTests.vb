Imports Xunit
Imports OPCAutomation
Imports StatesOpcIOn

''' <summary>
''' Several states controls below bind both their input and output to the shared tag, so a press
''' they write shows up in their own display.
''' </summary>
Public Class StatesTests
    ''' <summary>
    ''' A text-mode states control on the shared tag, shown and connected; disposing it closes its
    ''' window.
    ''' </summary>
    Private Shared Function Connected(ByVal Settings As cStates1, ByVal TriggerType As OPCStatesIOn.EnBitState) As OPCStatesIOn
        ' Both tags name the same shared tag, and a 50 ms scan rate keeps updates quick. The
        ' trigger type and settings come from the caller.
        Dim States As New OPCStatesIOn With {.OPCServer = Server, .OPCTagStatesIn = Tag, .OPCTagButtonOut = Tag, .IOScanRateMilliSec = 50, _
                                             .OutValuePressed = "1", .OutValueReleased = "0", .StatesSettings = Settings, .StateTriggerType = TriggerType}
        Dim Window As Form = Host(States)
        ' Disposing the control also disposes its host window, so one Using on the control cleans
        ' up both.
        AddHandler States.Disposed, Sub() Window.Dispose()
        ' Setup happens after a delay, so the helper returns only once the group exists and the
        ' caption has left "Right Click Props".
        Assert.True(WaitFor(Function() States.Group IsNot Nothing AndAlso States.Caption <> "Right Click Props"))
        Return States
    End Function

    ''' <summary>
    ''' Job 7: one second after Load the control runs the demo check, connects both items, shows
    ''' the error look, then refreshes once; with no server, or one it cannot reach, it says so and
    ''' does not connect.
    ''' </summary>
    <Fact>
    Public Sub ConnectsOneSecondAfterLoadThenRefreshes()
        SimulatedDevice.SetTag(Server, Tag, 1)
        Dim States As New OPCStatesIOn With {.OPCServer = Server, .OPCTagStatesIn = Tag, .OPCTagButtonOut = Tag, .ImageStatesEnable = True}
        Using Host(States)
            ' Half a second after Load there is still no connection. This shows setup waits for
            ' the one-second mark.
            Pump(500)
            Assert.Null(States.Server)
            Assert.True(WaitFor(Function() States.Group IsNot Nothing))
            ' The demo check run during setup leaves ProtectOn at -1.
            Assert.Equal(-1, States.ProtectOn)
            ' Two items are added, input and button output, even though both name the same tag.
            Assert.Equal(2, States.Group.OPCItems.Count)
            Assert.Same(States.StateErrorImage, States.Command1.BackgroundImage)
            ' With the group unsubscribed, Image1 for value 1 can only come from the one refresh
            ' run after setup, not from a data change.
            States.Group.IsSubscribed = False
            Assert.True(WaitFor(Function() States.Command1.BackgroundImage Is States.StatesSettings.Image1))
        End Using

        Dim Message As Func(Of String) = OnMessageBox()
        ' An empty server name must give the "No OPC Server set" message and no connection.
        Dim Unset As New OPCStatesIOn With {.OPCServer = ""}
        Using Host(Unset)
            Assert.True(WaitFor(Function() Message() IsNot Nothing))
            Assert.StartsWith("No OPC Server set", Message())
            Assert.Null(Unset.Server)
            ' The window is kept up for 1.5 s before disposal, past the one-second setup point.
            Pump(1500)
        End Using

        Message = OnMessageBox()
        Dim Unreached As New OPCStatesIOn With {.OPCServer = "No.Such.Server"}
        Using Host(Unreached)
            Assert.True(WaitFor(Function() Message() IsNot Nothing))
            Assert.Contains("Class not registered", Message())
            Assert.Null(Unreached.Server)
            Pump(1500)
        End Using
    End Sub
    ''' <summary>
    ''' Builds settings with the four triggers in order. It needs at least four values, or Values(3)
    ''' is out of range.
    ''' </summary>
    Private Shared Function Triggers(ByVal ParamArray Values() As String) As cStates1
        Return New cStates1 With {.trigger1 = Values(0), .trigger2 = Values(1), .trigger3 = Values(2), .trigger4 = Values(3)}
    End Function

    ''' <summary>
    ''' Sets the tag with quality 192, OPC's good quality, unless a test passes another. It returns
    ''' whether the caption reached the expected text.
    ''' </summary>
    Private Shared Function Shows(ByVal States As OPCStatesIOn, ByVal Value As Object, ByVal Caption As String, Optional ByVal Quality As Integer = 192) As Boolean
        SimulatedDevice.SetTag(Server, Tag, Value, Quality)
        Return WaitFor(Function() States.Caption = Caption, 2000)
    End Function

    ''' <summary>
    ''' Job 8: the input value, offset and scaled, picks a state by each trigger type; bad quality
    ''' shows the error look, and DisplayReturnedValue shows the value through FormatStr.
    ''' </summary>
    <Fact>
    Public Sub TriggerTypesPickTheStateShown()
        SimulatedDevice.SetTag(Server, Tag, 0)
        ' RangeType with triggers 0, 10, 20 and 30: 15 lies between 10 and 20 and shows State2, -5
        ' lies below the first trigger and shows Error, and 35 lies above the last and shows
        ' State4.
        Using States As OPCStatesIOn = Connected(Triggers("0", "10", "20", "30"), OPCStatesIOn.EnBitState.RangeType)
            Assert.True(Shows(States, 15, "State2"))
            Assert.True(Shows(States, -5, "Error"))
            Assert.True(Shows(States, 35, "State4"))
            States.IoOffset = 2
            States.IOScale = 0.5
            ' With offset 2 and scale 0.5, the raw value 18 must land in the second band. At
            ' quality 0 the same value must show Error.
            Assert.True(Shows(States, 18, "State2"))
            Assert.True(Shows(States, 18, "Error", 0))

            States.IoOffset = 0
            States.IOScale = 1
            States.StatesSettings = Triggers("1", "2", "3", "4")
            ' In ValueType only an exact trigger match picks a state: 3 gives State3, and 9
            ' matches none and gives Error.
            States.StateTriggerType = OPCStatesIOn.EnBitState.ValueType
            Assert.True(Shows(States, 3, "State3"))
            Assert.True(Shows(States, 9, "Error"))
            Assert.True(Shows(States, 1, "State1"))

            States.StatesSettings = Triggers("0", "1", "2", "3")
            ' Triggers are bit numbers here. 5 is binary 101, so bits 0 and 2 are both set, and
            ' State3 (bit 2) is shown: the later matching state wins. 2 sets only bit 1, which
            ' gives State2.
            States.StateTriggerType = OPCStatesIOn.EnBitState.Bit_In_WordType
            Assert.True(Shows(States, 5, "State3"))
            Assert.True(Shows(States, 2, "State2"))
            ' Inverted, 4 leaves bits 0, 1 and 3 set, and State4 (bit 3) is shown. 15 inverted
            ' clears bits 0 to 3, so no state matches and the caption shows Error.
            States.StateBitInvert = True
            Assert.True(Shows(States, 4, "State4"))
            Assert.True(Shows(States, 15, "Error"))

            States.StatesSettings = Triggers("5", "6", "7", "8")
            States.StateTriggerType = OPCStatesIOn.EnBitState.BooleanType
            Assert.True(Shows(States, 6, "State2"))

            ' DisplayReturnedValue replaces the state text with the value itself, so 8 with "0.00"
            ' shows "8.00".
            States.DisplayReturnedValue = True
            States.FormatStr = "0.00"
            Assert.True(Shows(States, 8, "8.00"))
        End Using
    End Sub

    ''' <summary>
    ''' Job 9: press writes OutValuePressed and release OutValueReleased, and nothing before setup;
    ''' in toggle mode a press writes the opposite of the out tag; in demo mode presses stop after
    ''' the demo time.
    ''' </summary>
    <Fact>
    Public Sub ButtonOutWritesPressAndRelease()
        SimulatedDevice.SetTag(Server, Tag, 0)
        ' Press and release come right after Load, before the delayed setup, so they must write
        ' nothing and the tag stays 0.
        Dim Early As New OPCStatesIOn With {.OPCServer = Server, .OPCTagStatesIn = Tag, .OPCTagButtonOut = Tag, .OutValuePressed = "1", .OutValueReleased = "0"}
        Using Host(Early)
            MouseDown(Early.Command1)
            MouseUp(Early.Command1)
            Assert.Equal(0, DeviceValue())
        End Using

        Using States As OPCStatesIOn = Connected(New cStates1, OPCStatesIOn.EnBitState.ValueType)
            MouseDown(States.Command1)
            Assert.Equal(1, DeviceValue())
            MouseUp(States.Command1)
            Assert.Equal(0, DeviceValue())

            ' In toggle mode the press writes the opposite of the out tag, 1 here, and the release
            ' writes nothing. The wait makes sure the control has read 1 back before SimulateClick
            ' writes 0.
            States.ToggleButEnable = True
            MouseDown(States.Command1)
            MouseUp(States.Command1)
            Assert.Equal(1, DeviceValue())
            Assert.True(WaitFor(Function() States.ReadValueButtonIO() = 1))
            States.SimulateClick()
            Assert.Equal(0, DeviceValue())

            ' A DemoTime three hours back makes the next press report "DEMO TIMED OUT" and write
            ' nothing.
            States.DemoTime = Now.AddHours(-3)
            Dim Message As Func(Of String) = OnMessageBox()
            MouseDown(States.Command1)
            Assert.StartsWith("DEMO TIMED OUT", Message())
            Assert.Equal(0, DeviceValue())
        End Using
    End Sub

    ''' <summary>
    ''' Job 10: the public read, write and refresh calls, and a new input tag after setup, which
    ''' replaces the old one as the display's source.
    ''' </summary>
    <Fact>
    Public Sub PublicCallsAndNewTagsAfterSetup()
        SimulatedDevice.SetTag(Server, Tag, 0)
        ' ValueType triggers 1, 0, 2 and 3. Writing 2 matches the third trigger and gives State3;
        ' 1 would give State1, and 0 would give State2.
        Using States As OPCStatesIOn = Connected(Triggers("1", "0", "2", "3"), OPCStatesIOn.EnBitState.ValueType)
            States.WriteValueStatesIO(2)
            Assert.Equal(2, DeviceValue())
            Assert.True(WaitFor(Function() States.Caption = "State3" AndAlso States.ReadValueStatesIO() = 2))
            States.WriteValueButtonIO(3)
            Assert.True(WaitFor(Function() States.ReadValueButtonIO() = 3))

            ' With the group unsubscribed, the State1 for value 1 can only come from refreshOPC.
            States.Group.IsSubscribed = False
            SimulatedDevice.SetTag(Server, Tag, 1)
            States.refreshOPC()
            Assert.True(WaitFor(Function() States.Caption = "State1"))
            States.Group.IsSubscribed = True

            SimulatedDevice.SetTag(Server, "IC6.Current.LayerCount", 0)
            ' The item count stays at two, so the new input tag replaces the old input item. Its 0
            ' gives State2, and a later change to the old tag must no longer move the caption.
            States.OPCTagStatesIn = "IC6.Current.LayerCount"
            Assert.Equal(2, States.Group.OPCItems.Count)
            Assert.True(WaitFor(Function() States.Caption = "State2"))
            SimulatedDevice.SetTag(Server, Tag, 3)
            Pump(300)
            Assert.Equal("State2", States.Caption)

            States.ExitAx()
            Assert.Null(States.Server)

            Assert.Equal("StatesOpcIOn", AboutBoxProduct(AddressOf States.ShowAboutBox))
        End Using
    End Sub
End Class
