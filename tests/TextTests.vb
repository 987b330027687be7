Imports Xunit
Imports OPCAutomation
Imports TextOpcIOn

Public Class TextTests
    ''' <summary>
    ''' The tag is set before the control is built. MaxRangeHigh 100 sets the keypad's upper limit,
    ''' and the refusal text below shows 0 as the lower one.
    ''' </summary>
    Private Shared Function NewText(Optional ByVal Value As Object = 0) As CtOPCTextIOn
        SimulatedDevice.SetTag(Server, Tag, Value)
        Return New CtOPCTextIOn With {.OPCServer = Server, .OPCioTagName = Tag, .IOScanRateMilliSec = 50, .MaxRangeHigh = 100}
    End Function

    ''' <summary>
    ''' Job 11: on Load with OPCenable the text box connects its in tag and its out tag, which is the
    ''' in tag when left empty; with OPCenable off it does not connect, nor with a server it cannot
    ''' reach, which it reports.
    ''' </summary>
    <Fact>
    Public Sub ConnectsOnLoadWhenEnabled()
        Dim Text As CtOPCTextIOn = NewText()
        Using Host(Text)
            ' Two items are added, input and output, and the output tag left empty takes the input
            ' tag's name.
            Assert.Equal(2, Text.Group.OPCItems.Count)
            Assert.Equal(Tag, Text.OPCioTagNameOut)
        End Using
        Dim Off As CtOPCTextIOn = NewText()
        ' With OPCenable off, Load must not connect at all.
        Off.OPCenable = False
        Using Host(Off)
            Assert.Null(Off.Server)
        End Using
        Dim Failure As Func(Of String) = OnMessageBox()
        Dim Unreached As New CtOPCTextIOn With {.OPCServer = "No.Such.Server", .OPCioTagName = Tag}
        Using Host(Unreached)
            Assert.Contains("Class not registered", Failure())
        End Using
        ' Checked after the window is disposed, so the failed connect must leave no server behind.
        Assert.Null(Unreached.Server)
    End Sub

    ''' <summary>
    ''' Job 12: the value is shown offset, scaled and formatted, strings cut to FormatStrLen from
    ''' FormatStrStartPos, "?" on bad quality; ValueIO carries the raw value, and IOScale and IoOffset
    ''' redisplay at once, leaving a Boolean unscaled and needing no connection.
    ''' </summary>
    <Fact>
    Public Sub ShowsTheValueScaledAndFormatted()
        ' The text shows (value + offset) × scale: with 10, offset 2 and scale 0.5 that is (10 +
        ' 2) × 0.5 = 6, so "6.0". ValueIO still carries the raw 10.
        Dim Text As CtOPCTextIOn = NewText(10)
        Text.IoOffset = 2
        Text.IOScale = 0.5
        Text.FormatStr = "0.0"
        Dim Reported As New List(Of Object)
        AddHandler Text.ValueIO, Sub(Value) Reported.Add(Value)
        Using Host(Text)
            Assert.True(WaitFor(Function() Text.Text = "6.0"))
            Assert.Contains(10, Reported)
            ' No wait is needed, because the setters redisplay at once: scale 2 gives (10 + 2) × 2
            ' = 24, then offset 0 gives 10 × 2 = 20.
            Text.IOScale = 2
            Assert.Equal("24.0", Text.Text)
            Text.IoOffset = 0
            Assert.Equal("20.0", Text.Text)

            ' Quality 0 shows "?" even though the value itself is unchanged.
            SimulatedDevice.SetTag(Server, Tag, 10, 0)
            Assert.True(WaitFor(Function() Text.Text = "?"))

            ' Start position 1 with length 7 turns "Bracket-A12" into "Bracket", so position 1 is
            ' the first character.
            Text.FormatStrStartPos = 1
            Text.FormatStrLen = 7
            SimulatedDevice.SetTag(Server, "IC6.Setup.JobName", "Bracket-A12")
            Text.OPCioTagName = "IC6.Setup.JobName"
            Assert.True(WaitFor(Function() Text.Text = "Bracket"))
            ' After the tag switch, a change to the old tag must not reach the display.
            SimulatedDevice.SetTag(Server, Tag, 11)
            Pump(300)
            Assert.Equal("Bracket", Text.Text)

            SimulatedDevice.SetTag(Server, "IC6.Setup.Running", False)
            Text.OPCioTagName = "IC6.Setup.Running"
            Assert.True(WaitFor(Function() Text.Text = "False"))
            ' A Boolean shows as "False" and ignores scale 3.
            Text.IOScale = 3
            Assert.Equal("False", Text.Text)
        End Using
        ' Setting IOScale on a control that never connected must not throw.
        Dim Off As New CtOPCTextIOn With {.OPCenable = False}
        Using Host(Off)
            Off.IOScale = 2
        End Using
    End Sub

    ''' <summary>
    ''' Job 13: a click opens the keypad, whose keys edit the entry (the sign key also after a press
    ''' on the empty box); OK refuses a value outside the limits, then writes the entry back through
    ''' scale and offset, also one equal to a fractional lower limit; Cancel writes nothing;
    ''' ReadOnlyIO raises mouseClick2.
    ''' </summary>
    <Fact>
    Public Sub KeypadEntryIsCheckedAndWritten()
        ' Offset 2 and scale 0.5 mean a keypad entry is written back as entry ÷ 0.5 − 2.
        Dim Text As CtOPCTextIOn = NewText()
        Text.IoOffset = 2
        Text.IOScale = 0.5
        Using Host(Text)
            Dim Refused As Func(Of String) = Nothing
            ' "250" is refused against the 0 to 100 limits. Backspace, decimal point and 5 then
            ' make "25.5", and the two sign presses cancel each other out. OK writes 25.5 ÷ 0.5 −
            ' 2 = 49.
            OnDialog(Function(F) TypeOf F Is frmKeyPad2, Sub(F)
                                                            Dim Pad As frmKeyPad2 = F
                                                            For Each Key As Button In {Pad._cmdButton_2, Pad._cmdButton_5, Pad._cmdButton_0}
                                                                Key.PerformClick()
                                                            Next
                                                            Refused = OnMessageBox()
                                                            Pad.cmdOk.PerformClick()
                                                            Pad.cmdBS.PerformClick()
                                                            Pad.cmdDecimal.PerformClick()
                                                            Pad._cmdButton_5.PerformClick()
                                                            Pad.PlusMinus.PerformClick()
                                                            Pad.PlusMinus.PerformClick()
                                                            Pad.cmdOk.PerformClick()
                                                        End Sub)
            Click(Text.Text1)
            Assert.Equal("Enter a Value Between 0 and 100", Refused())
            Assert.Equal(49, DeviceValue())

            ' Cancel after typing 8 leaves the device at 49.
            OnDialog(Function(F) TypeOf F Is frmKeyPad2, Sub(F)
                                                            CType(F, frmKeyPad2)._cmdButton_8.PerformClick()
                                                            CType(F, frmKeyPad2).cmdCancel.PerformClick()
                                                        End Sub)
            Click(Text.Text1)
            Assert.Equal(49, DeviceValue())

            Dim Signed As String = Nothing
            ' Starting from the emptied box, the sign and digit presses must end as "-4". The
            ' entry is then cleared and 4 is sent, giving 4 ÷ 0.5 − 2 = 6.
            OnDialog(Function(F) TypeOf F Is frmKeyPad2, Sub(F)
                                                            Dim Pad As frmKeyPad2 = F
                                                            For Each Key As Button In {Pad._cmdButton_8, Pad.cmdClear, Pad.PlusMinus, Pad._cmdButton_4, Pad.PlusMinus}
                                                                Key.PerformClick()
                                                            Next
                                                            Signed = Pad.txtValue.Text
                                                            Pad.cmdClear.PerformClick()
                                                            Pad._cmdButton_4.PerformClick()
                                                            Pad.cmdOk.PerformClick()
                                                        End Sub)
            Click(Text.Text1)
            Assert.Equal("-4", Signed)
            Assert.Equal(6, DeviceValue())

            ' An entry equal to the fractional lower limit 0.1 must pass the check: 0.1 ÷ 0.5 − 2
            ' = −1.8, which the device reads back as −2.
            Text.MinRangeLow = 0.1
            OnDialog(Function(F) TypeOf F Is frmKeyPad2, Sub(F)
                                                            Dim Pad As frmKeyPad2 = F
                                                            For Each Key As Button In {Pad.cmdClear, Pad._cmdButton_0, Pad.cmdDecimal, Pad._cmdButton_1, Pad.cmdOk}
                                                                Key.PerformClick()
                                                            Next
                                                        End Sub)
            ' The timer closes any message box that appears, so a refusal cannot block the click.
            ' The device value is what shows the entry was accepted.
            Dim Refusal As Timer = OnDialog(Function(F) F.GetType().Name = "MessageBoxForm", Sub(F) F.Close())
            Click(Text.Text1)
            Refusal.Stop()
            Assert.Equal(-2, DeviceValue())

            Dim Clicked As Boolean
            AddHandler Text.mouseClick2, Sub() Clicked = True
            ' In read-only mode a click must raise mouseClick2.
            Text.ReadOnlyIO = True
            Click(Text.Text1)
            Assert.True(Clicked)
        End Using
    End Sub

    ''' <summary>
    ''' Job 14: with the keypad off, Enter or leaving the box writes the typed value, and a
    ''' non-number is refused unless StringsAllowed.
    ''' </summary>
    <Fact>
    Public Sub TypedEntryIsWrittenOnEnterOrLeave()
        Dim Text As CtOPCTextIOn = NewText()
        ' With the keypad off, the typed text is written directly: Enter (character 13) and
        ' LostFocus each write it.
        Text.KeypadEnable = False
        Using Host(Text)
            Text.Text1.Text = "7"
            Raise(Text.Text1, "KeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.Equal(7, DeviceValue())

            Click(Text.Text1)
            Text.Text1.Text = "8"
            Raise(Text.Text1, "LostFocus", EventArgs.Empty)
            Assert.Equal(8, DeviceValue())

            ' A non-number is refused with a message, and the device keeps 8.
            Dim Refused As Func(Of String) = OnMessageBox()
            Text.Text1.Text = "abc"
            Raise(Text.Text1, "KeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.Equal("Edit value is not a number, reenter", Refused())
            Assert.Equal(8, DeviceValue())
        End Using

        SimulatedDevice.SetTag(Server, "IC6.Setup.JobName", "Bracket-A12")
        ' With StringsAllowed the text is written as a string and must read back unchanged.
        Dim Strings As New CtOPCTextIOn With {.OPCServer = Server, .OPCioTagName = "IC6.Setup.JobName", .KeypadEnable = False, .StringsAllowed = True}
        Using Host(Strings)
            Strings.Text1.Text = "Gear-B7"
            Raise(Strings.Text1, "KeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.True(WaitFor(Function() Strings.ReadValueIO() = "Gear-B7"))
        End Using
    End Sub

    ''' <summary>
    ''' Job 15: the public read and write calls, to the out tag, the sync write's error text, also for
    ''' a non-number, the tag list (full names at any depth, and leaves at the root), the paused group,
    ''' the about box and ExitAx.
    ''' </summary>
    <Fact>
    Public Sub PublicMethodsReachTheServer()
        Dim Text As CtOPCTextIOn = NewText()
        Using Host(Text)
            Text.WriteValueIO(12)
            Assert.Equal(12, DeviceValue())
            Assert.True(WaitFor(Function() Text.ReadValueIO() = 12 AndAlso Text.Text = "12"))

            ' ErrorText starts as "unset", so the "" that follows must have been written by the
            ' sync write, meaning success.
            Dim ErrorText As String = "unset"
            Text.WriteValueIOSync(13, ErrorText)
            Assert.Equal("", ErrorText)
            Assert.Equal(13, DeviceValue())
            Assert.True(WaitFor(Function() Text.Text = "13"))
            ' 1.0E+20 is reported as "error". ErrorText is reset before the "abc" call so its
            ' "error" comes from that call, and OnMessageBox catches any box it shows.
            Text.WriteValueIOSync(1.0E+20, ErrorText)
            Assert.Equal("error", ErrorText)
            ErrorText = "unset"
            OnMessageBox()
            Text.WriteValueIOSync("abc", ErrorText)
            Assert.Equal("error", ErrorText)

            ' While updates are off the display stays "13" with the tag at 14, then follows once
            ' they are on again.
            Text.DataUpdateEnable = False
            SimulatedDevice.SetTag(Server, Tag, 14)
            Pump(300)
            Assert.Equal("13", Text.Text)
            Text.DataUpdateEnable = True
            Assert.True(WaitFor(Function() Text.Text = "14"))

            Text.FillTagsFromServerBrowser()
            Assert.Equal(6, Text.TagCountPub)
            Assert.Contains("IC6.Setup.JobName", Text.TagNamesArrPub)
            Dim Deep As New CtOPCTextIOn With {.OPCServer = "Simulation.Server.1", .OPCioTagName = "Heartbeat"}
            Using Host(Deep)
                Deep.FillTagsFromServerBrowser()
                ' Names start at index 1 of TagNamesArrPub, so Skip(1) drops slot 0 and Take stops
                ' at TagCountPub.
                Assert.Equal({"Heartbeat", "Random.Int4", "Bucket.Real8", "Plant.Line1.Motor.Speed"}, Deep.TagNamesArrPub.Skip(1).Take(Deep.TagCountPub))
            End Using

            SimulatedDevice.SetTag(Server, "IC6.Current.LayerCount", 40)
            ' Separate in and out tags: both writes must reach the out tag and read back through
            ' ReadValueIO, while the in tag stays at 14.
            Dim Split As New CtOPCTextIOn With {.OPCServer = Server, .OPCioTagName = Tag, .OPCioTagNameOut = "IC6.Current.LayerCount", .IOScanRateMilliSec = 50}
            Using Host(Split)
                Split.WriteValueIO(21)
                Assert.True(WaitFor(Function() Split.ReadValueIO() = 21))
                Split.WriteValueIOSync(22, ErrorText)
                Assert.True(WaitFor(Function() Split.ReadValueIO() = 22))
                Assert.Equal(14, DeviceValue())
            End Using

            Assert.Equal("TextOpcIOn", AboutBoxProduct(AddressOf Text.ShowAboutBox))

            ' ExitAx must release the server connection.
            Text.ExitAx()
            Assert.Null(Text.Server)
        End Using
    End Sub
End Class
