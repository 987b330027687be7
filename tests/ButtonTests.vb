Imports Xunit
Imports OPCAutomation
Imports ButtonOpcIOn

Public Class ButtonTests
    Private Shared Function NewButton() As OPCButtonIOn
        SimulatedDevice.SetTag(Server, Tag, 0)
        Return New OPCButtonIOn With {.OPCServer = Server, .OutAddress = Tag, .OutValuePressed = "1", .OutValueReleased = "0", .IOScanRateMilliSec = 50}
    End Function

    ''' <summary>
    ''' Job 2: on Load the button connects to the server named in OPCserverDefaults.txt when its
    ''' OPCServer is still "none", with one group at IOScanRateMilliSec holding OutAddress;
    ''' disposing its window lets the connection go (job 6). A server it cannot reach is reported.
    ''' </summary>
    <Fact>
    Public Sub ConnectsOnLoadToTheDefaultServer()
        Dim Failure As Func(Of String) = OnMessageBox()
        Dim Unreached As New OPCButtonIOn With {.OPCServer = "No.Such.Server", .OutAddress = Tag}
        Using Host(Unreached)
            Assert.Contains("Class not registered", Failure())
            Assert.Null(Unreached.Server)
        End Using

        IO.File.WriteAllText("OPCserverDefaults.txt", Server)
        Try
            Dim Button As New OPCButtonIOn With {.OutAddress = Tag, .IOScanRateMilliSec = 120}
            Assert.Equal(Server, Button.OPCServer)
            SimulatedDevice.SetTag(Server, Tag, 4)
            Using Host(Button)
                Assert.Equal(120, Button.Group.UpdateRate)
                Assert.Equal(1, Button.Group.OPCItems.Count)
                Assert.Equal(4, Button.ReadValueIO())
            End Using
            Assert.Null(Button.Server)
        Finally
            IO.File.Delete("OPCserverDefaults.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Job 3: each data change shows ON only for the pressed value, with its back colour and image,
    ''' and raises ValueIO with the tag's value.
    ''' </summary>
    <Fact>
    Public Sub ShowsTheTagOnEachDataChange()
        Dim Button As OPCButtonIOn = NewButton()
        Dim OnImage As New Bitmap(4, 4), OffImage As New Bitmap(4, 4)
        Button.BackColorPressed = Color.Lime
        Button.BackColorReleased = Color.Gray
        Button.ImageONstate = OnImage
        Button.ImageOFFstate = OffImage
        Button.ImageStatesEnable = True
        Dim Reported As New List(Of Object)
        AddHandler Button.ValueIO, Sub(Value) Reported.Add(Value)
        Using Host(Button)
            SimulatedDevice.SetTag(Server, Tag, 1)
            Assert.True(WaitFor(Function() Button.Caption = "ON"))
            Assert.Equal(Color.Lime, Button.ButtonBackColor)
            Assert.Same(OnImage, Button.image)
            Assert.Contains(1, Reported)

            SimulatedDevice.SetTag(Server, Tag, 7)
            Assert.True(WaitFor(Function() Button.Caption = "OFF"))
            Assert.Equal(Color.Gray, Button.ButtonBackColor)
            Assert.Same(OffImage, Button.image)
            Assert.Contains(7, Reported)
        End Using
    End Sub

    ''' <summary>
    ''' Job 4: mouse down writes OutValuePressed and mouse up OutValueReleased; SimulateClick is the
    ''' press alone, and with equal values a release writes nothing.
    ''' </summary>
    <Fact>
    Public Sub MomentaryPressAndReleaseWriteTheirValues()
        Dim Button As OPCButtonIOn = NewButton()
        Using Host(Button)
            MouseDown(Button.Command1)
            Assert.Equal(1, DeviceValue())
            MouseUp(Button.Command1)
            Assert.Equal(0, DeviceValue())

            Button.SimulateClick()
            Assert.Equal(1, DeviceValue())

            Button.OutValueReleased = "1"
            SimulatedDevice.SetTag(Server, Tag, 5)
            MouseUp(Button.Command1)
            Assert.Equal(5, DeviceValue())
        End Using
    End Sub

    ''' <summary>
    ''' Job 5: in toggle mode each press writes the opposite of the tag's value, and release writes
    ''' nothing.
    ''' </summary>
    <Fact>
    Public Sub TogglePressWritesTheOppositeOfTheTag()
        Dim Button As OPCButtonIOn = NewButton()
        Button.ToggleButEnable = True
        Using Host(Button)
            Assert.Equal("OFF", Button.Caption)
            MouseDown(Button.Command1)
            MouseUp(Button.Command1)
            Assert.Equal(1, DeviceValue())
            Assert.True(WaitFor(Function() Button.Caption = "ON"))
            MouseDown(Button.Command1)
            Assert.Equal(0, DeviceValue())
        End Using
    End Sub

    ''' <summary>
    ''' Job 6: read and write, the paused group, the tag list from the server's browser (full names
    ''' at any depth, and leaves at the root), the about box and ExitAx.
    ''' </summary>
    <Fact>
    Public Sub PublicMethodsReachTheServer()
        Dim Button As OPCButtonIOn = NewButton()
        Using Host(Button)
            Button.WriteValueIO(3)
            Assert.Equal(3, DeviceValue())
            Assert.True(WaitFor(Function() Button.ReadValueIO() = 3))

            Button.DataUpdateEnable = False
            SimulatedDevice.SetTag(Server, Tag, 1)
            Pump(300)
            Assert.Equal("OFF", Button.Caption)
            Button.DataUpdateEnable = True
            Assert.True(WaitFor(Function() Button.Caption = "ON"))

            Button.FillTagsFromServerBrowser()
            Assert.Equal(6, Button.TagCountPub)
            Assert.Contains(Tag, Button.TagNamesArrPub)
            Assert.Contains("Channel1.Mode", Button.TagNamesArrPub)
            Dim Deep As New OPCButtonIOn With {.OPCServer = "Simulation.Server.1", .OutAddress = "Heartbeat"}
            Using Host(Deep)
                Deep.FillTagsFromServerBrowser()
                Assert.Equal({"Heartbeat", "Random.Int4", "Bucket.Real8", "Plant.Line1.Motor.Speed"}, Deep.TagNamesArrPub.Skip(1).Take(Deep.TagCountPub))
            End Using

            Assert.Equal("ButtonOpcIOn", AboutBoxProduct(AddressOf Button.ShowAboutBox))

            Button.ExitAx()
            Assert.Null(Button.Server)
        End Using
    End Sub
End Class
