' Turns a Windows Forms button into a push or toggle switch for one OPC tag, through the OPC
' Automation library. On load the control connects to the server named in OPCServer. It then adds
' one group, using the scan rate as the update rate, and adds the OutAddress tag as that group's
' item. The same item serves two paths: writes from mouse down and up, SimulateClick and
' WriteValueIO, and reads from the group's DataChange event, which repaints caption, colour and
' image from the tag's value. When connect or add fails the item stays Nothing and presses write
' nothing; destroying the window disconnects the server. A browse routine gathers the server's tag
' names into a public array, and XML helpers read a code from codes.xml that decides whether
' presses stop writing after a time limit.
Imports OPCAutomation
Imports System.Xml

<ComponentModel.Designer(GetType(StateSelectorDesigner)), _
ToolboxBitmap(GetType(OPCButtonIOn), "ButOPCctNet.bmp"), _
ComponentModel.Editor(GetType(StateSelectorEditor), GetType(System.ComponentModel.ComponentEditor))> _
Partial Public Class OPCButtonIOn
    ''' <summary>
    ''' Set to true once Load has run LoadOPC.
    ''' </summary>
    Private InitCompleted As Boolean = False
    ''' <summary>
    ''' Compared with the code read from codes.xml by CheckKeycodes; a match turns the time limit
    ''' off.
    ''' </summary>
    Private Const ProtectCode As String = "PROTECT_CODE_PLACEHOLDER"
    ''' <summary>
    ''' 0 when the key code matched, -1 otherwise; at -1 presses stop writing once DateDiff from
    ''' DemoTime passes 2 hours.
    ''' </summary>
    Public ProtectOn As Short
    ''' <summary>
    ''' Filled by Browser from index 1 up to TagCountPub; index 0 is never written, and the array
    ''' grows by doubling.
    ''' </summary>
    Public TagNamesArrPub(MAXTAGS) As String
    ''' <summary>
    ''' Number of valid names in TagNamesArrPub; reset to 0 by FillTagsFromServerBrowser.
    ''' </summary>
    Public TagCountPub As Integer
    ''' <summary>
    ''' Late-bound Scripting.Dictionary created in AddItem, mapping a tag name to its position.
    ''' </summary>
    Dim DicTagName As Object
    Const MAXALARMS As Short = 10
    ''' <summary>
    ''' Only the starting upper bound of TagNamesArrPub, not a cap, since Browser enlarges the
    ''' array.
    ''' </summary>
    Const MAXTAGS As Short = 5000

    'structures,constants,enums
    Structure StrucTagInfo
        Dim TagName As String            'the name of the tag
        Dim ClientHandle As Integer      'the index value of the tag, in the event array
        Dim ServerHandle As Integer      'the index value of the tag, in the server
        Dim Value As Object              'the values are sometimes a mixed varible type, like real, integer and digital
        Dim Quality As Integer           'quality
        Dim TimeStamp As Date            'date 
        Dim GridRow As Integer           'if this tag is displayed in a grid, this is tag is row number, starting at 1
        Dim Description As String        'what is the TagDescription
        Dim Subcribed As Boolean         'is this tag subscribed
        Dim Active As Boolean  'Is this tag active
    End Structure
    Public DemoTime As Object
    ''' <summary>
    ''' Maps a client handle back to its Taginfo slot; filled by AddItem.
    ''' </summary>
    Dim ClientHandleIndex(MAXALARMS) As Integer
    Friend Server As OPCAutomation.OPCServer
    ''' <summary>
    ''' The single item this control reads and writes; Nothing until AddItemNew succeeds and again
    ''' after OPCRemoveItemsNew.
    ''' </summary>
    Dim OPC_TagItemOut As OPCItem
    Dim ItemM As OPCItem
    ''' <summary>
    ''' 1-based server handles returned by AddItems, used by the SyncRead in AddItem and by
    ''' OPCRemoveItems.
    ''' </summary>
    Dim ItemServerHandles As Array
    ''' <summary>
    ''' Set true in LoadOPC at run time; AddGroup subscribes only when true and Group_DataChange
    ''' ignores events while false.
    ''' </summary>
    Dim UseEvents As Boolean
    Dim Adding As Boolean 'to stop data update while adding items
    Dim lastAccessPath As String
    Dim lastItemID As String
    Dim lastServer As String
    Dim AnOPCServerBrowser As OPCBrowser    'used for browsing the address space, later will be OpcBrowser
    Dim AnOPCItemServerHandles() As Integer 'item server handles declared

    Dim StopTextUpdate As Boolean 'set to true to stop data updates to the text box during update.
    Dim OldValue As Object        'holds the old value before edit
    ''' <summary>
    ''' Set once an item has been added; AsyncWriteold and AsyncWriteold2 do nothing while it is
    ''' false.
    ''' </summary>
    Dim ItemsInServer As Boolean  'Items were written to the Server
    Dim Taginfo(MAXALARMS) As StrucTagInfo  'to contain all mytags
    Dim TagCount As Integer       'to store the number of tags
    Dim AlarmTagNamesArr(MAXALARMS) As String

    Private Const m_def_BackColorPressed As Short = 0
    Private Const m_def_BackColorReleased As Short = 0
    Private Const m_def_OPCServer As String = "None"
    Private Const m_def_ToggleButEnable As Short = 0
    Private Const m_def_ToggleONCaption As String = "ON"
    Private Const m_def_ToggleOFFCaption As String = "OFF"
    Private Const m_def_ToggleOFFBackColor As Short = 0
    Private Const m_def_ToggleONBackColor As Short = 0
    Private Const m_def_Enabled As Boolean = True
    Private Const m_def_OutAddress As String = "Tag1"
    Private Const m_def_OutValuePressed As Short = 0
    Private Const m_def_OutValueReleased As Short = 0
    Private Const m_def_BackStyle As Short = 0
    Private Const m_def_BorderStyle As Short = 0
    Private Const m_def_Caption2 As Short = 0
    Private Const m_def_Caption3 As Short = 0
    Private Const m_def_ForeColor As Short = 0
    Private Const m_def_FontStrikethru As Short = 0
    Private Const m_def_FontUnderline As Short = 0
    Private Const m_def_Value As Short = 0
    Private Const m_def_FontTransparent As Short = 0

    Private m_State1Pics As Image
    Private m_State2Pics As Image
    Private m_TagDescription As String
    Private m_BackColorPressed As Color
    Private m_BackColorReleased As Color
    Private m_OPCServer As String = "none"
    Private m_toggle_state As Boolean = False
    Private m_captionOldValue As Object
    Private m_TogglePicStatesEnable As Boolean = False
    Private m_ToggleButEnable As Boolean = False
    Private m_ToggleONCaption As String = m_def_ToggleONCaption
    Private m_ToggleOFFCaption As String = m_def_ToggleOFFCaption
    Private m_Enabled As Boolean
    Private m_OutAddress As String
    ''' <summary>
    ''' Pressed and released both default to "1", so until one is changed a press writes 1 and the
    ''' release writes nothing, because MouseUp skips equal values.
    ''' </summary>
    Private m_OutValuePressed As String = "1"
    Private m_OutValueReleased As String = "1"
    Private m_BackStyle As Short
    Private m_BorderStyle As Short
    Private m_Caption2 As Object
    Private m_Caption3 As Object
    Private m_ForeColor As Color
    Private m_FontStrikethru As Boolean
    Private m_FontUnderline As Boolean
    Private m_Value As Integer
    Private m_FontTransparent As Boolean

    ''' <summary>
    ''' Raised on every handled DataChange with the tag's value, even while the control is disabled.
    ''' </summary>
    Public Event ValueIO(ByVal value As Object)
    Public Event PictureStateOnChange()
    Public Event PictureStateOffChange()
    Public Event PictureChange()
    Public Event CaptionChange()
    Public Event ToggleButEnableChange()
    Public Event TogglePicStatesEnableChange()
    Public Event OutAddressChange()
    Public Event FontNameChange()
    Public Event BackColorChange()
    Public Event BorderStyleChange()
    Public Event BackColorReleasedChange()
    Public Event ValueChange()
    Public Event FontChange()
    Public Event FontItalicChange()
    Public Event ForeColorChange()
    Public Event OPCServerChange()
    Public Event BackColorPressedChange()
    Public Event BorderColorChange()
    Public Event OutValueReleasedChange()
    Public Event OutValuePressedChange()
    Public Event ToggleOFFCaptionChange()
    Public Event ToggleONCaptionChange()
    Public Event EnabledChange()
    Public Event FontBoldChange()
    Public Event FontUnderlineChange()
    Public Event FontSizeChange()
    Public Event FontStrikethruChange()
    Public Event FontTransparentChange()
    Public Event mouseClick2()

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Repaints the button from the current tag value. A value equal to OutValuePressed shows the
    ''' ON caption, pressed colour and ON image; any other value shows the OFF set. When the control
    ''' is disabled nothing is repainted, but ValueIO is still raised.
    ''' </summary>
    Private Sub OPCItemChanged()
        'called from group datachanged event, part of subscribe
        If Me.Enabled Then
            ' Late-bound comparison of the tag's value with the pressed text, done numerically; a
            ' tag value of 1 and pressed "1" compare equal and give the ON state.
            If OPC_TagItemOut.Value = m_OutValuePressed Then
                Command1.Text = m_ToggleONCaption

                ' An empty colour, the value when BackColorPressed was never set, leaves the
                ' button's current colour in place.
                If m_BackColorPressed <> Nothing Then
                    Command1.BackColor = m_BackColorPressed
                End If
                If Not IsDBNull(m_State2Pics) Then
                    ' Pictures swap only while ImageStatesEnable is on.
                    If m_TogglePicStatesEnable Then
                        Command1.BackgroundImage = m_State2Pics
                    End If
                End If

                m_toggle_state = m_OutValuePressed
            Else
                Command1.Text = m_ToggleOFFCaption
                If m_BackColorReleased <> Nothing Then
                    Command1.BackColor = m_BackColorReleased
                End If
                If Not IsDBNull(m_State1Pics) Then
                    If m_TogglePicStatesEnable Then
                        Command1.BackgroundImage = m_State1Pics
                    End If
                End If
                m_toggle_state = m_OutValueReleased
            End If

        End If
        'end of if port enabled

        RaiseEvent ValueIO(OPC_TagItemOut.Value)


    End Sub

    ''' <summary>
    ''' Handles a press from the mouse or from SimulateClick. In toggle mode it writes the opposite
    ''' of the tag's current value: with pressed "1" and released "0", a tag reading 1 gets 0
    ''' written, and a tag reading 0 or anything else gets 1. In push mode it writes the pressed
    ''' value and leaves the release to MouseUp. Nothing is written when the control is disabled,
    ''' the item is missing or the time limit has run out.
    ''' </summary>
    Private Sub VirtualMouseDown()
        'to allow a scheduled system simulate a push button
        Dim DataValue As Double
        Dim MsgBack As String

        'Is the button enabled, and port open
        If ProtectOn = -1 Then
            ' DateDiff in hours counts hour boundaries crossed since DemoTime, which CheckKeycodes
            ' sets; above 2 the press is refused with a message.
            If (DateDiff(DateInterval.Hour, DemoTime, Now)) > 2 Then
                MsgBack = "DEMO TIMED OUT,  please contact Vender: "
                MsgBox(MsgBack)
                Exit Sub
            End If
        End If
        ' With no item (connect or add failed), a press writes nothing.
        If Me.Enabled AndAlso OPC_TagItemOut IsNot Nothing Then
            If m_ToggleButEnable Then
                If OPC_TagItemOut.Value = m_OutValuePressed Then
                    DataValue = m_OutValueReleased
                    m_toggle_state = m_OutValueReleased
                Else
                    DataValue = m_OutValuePressed
                    m_toggle_state = m_OutValuePressed
                End If
            Else
                ' The value text passes through a Double, so OutValuePressed and OutValueReleased
                ' must be numeric text or the conversion throws.
                DataValue = m_OutValuePressed
            End If


            ' A synchronous item write; the button repaints only when DataChange later reports the
            ' new value.
            OPC_TagItemOut.Write(DataValue)

        End If
    End Sub

    Private Sub Command1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseDown
        VirtualMouseDown()
    End Sub

    ''' <summary>
    ''' Release half of push mode: writes the released value. Equal pressed and released values skip
    ''' the write, so with both "1" the tag stays 1 after a click. Toggle mode writes nothing here
    ''' because the press already wrote the new state.
    ''' </summary>
    Private Sub Command1_MouseUp(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseUp
        Dim DataValue As Double
        If m_OutValuePressed = m_OutValueReleased Then
        Else
            If Me.Enabled AndAlso OPC_TagItemOut IsNot Nothing Then
                If m_ToggleButEnable = False Then
                    DataValue = m_OutValueReleased
                    ' Clearing StopTextUpdate lets DataChange repaint the button again.
                    StopTextUpdate = False
                    OPC_TagItemOut.Write(DataValue)
                End If

            End If
        End If
    End Sub

    Private Sub OPCButtonIOEx_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click

    End Sub

    Private Sub OPCButtonIOn_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        ' Keeps the inner button one pixel narrower and shorter than the control, so the control's
        ' own background, set through BorderColor, shows along the uncovered edge.
        Command1.Width = Me.Width - 1
        Command1.Height = Me.Height - 1

    End Sub

    Private Function TextWidth(ByRef Str_Renamed As String) As Single

    End Function

    Private Function TextHeight(ByRef Str_Renamed As String) As Single

    End Function

    ''' <summary>
    ''' Does nothing before a group exists, so DataUpdateEnable can be set in the designer or before
    ''' load.
    ''' </summary>
    Private Sub ActivateGroup(ByRef ActiveState As Boolean)
        If IsNothing(Group) Then
        Else
            Group.IsActive = ActiveState
        End If
    End Sub

    ''' <summary>
    ''' Read only by AddGroup, so a change after load does not alter the running group's rate.
    ''' </summary>
    <System.ComponentModel.DisplayName("IOScanRate millisec"), _
    System.ComponentModel.Description("OPC tag scan rate in milli seconds")> _
    Public Property IOScanRateMilliSec() As Integer
        Get
            Return m_IOScanRateMilliSec
        End Get
        Set(ByVal value As Integer)
            m_IOScanRateMilliSec = value
        End Set
    End Property
    Private m_IOScanRateMilliSec As Integer = 250

    ''' <summary>
    ''' Setting false deactivates the group, so the server stops sending DataChange and the button
    ''' stops repainting; setting true resumes it.
    ''' </summary>
    Public Property DataUpdateEnable() As Boolean
        Get
            Return m_DataUpdateEnable
        End Get
        Set(ByVal value As Boolean)
            m_DataUpdateEnable = value
            ActivateGroup(m_DataUpdateEnable)
        End Set
    End Property
    Private m_DataUpdateEnable As Boolean = True
    Public Property ButtonForeColor() As Color
        Get
            Return Command1.ForeColor
        End Get
        Set(ByVal Value As Color)
            Command1.ForeColor = Value

        End Set
    End Property
    Private Property Value() As Integer
        Get
            Return m_Value
        End Get
        Set(ByVal value As Integer)
            m_Value = value
            RaiseEvent ValueChange()
        End Set
    End Property
    Public Property Textalign() As ContentAlignment
        Get
            Return Command1.TextAlign
        End Get
        Set(ByVal Value As ContentAlignment)
            Command1.TextAlign = Value
        End Set
    End Property


    ''' <summary>
    ''' The text is overwritten by OPCItemChanged on each data change and by turning toggle mode on.
    ''' </summary>
    Public Property Caption() As String
        Get
            Return Command1.Text
        End Get
        Set(ByVal Value As String)
            Command1.Text = Value
            RaiseEvent CaptionChange()
        End Set
    End Property

    Public Property ButtonFlatStyle() As FlatStyle
        Get
            Return Command1.FlatStyle
        End Get
        Set(ByVal Value As FlatStyle)
            Command1.FlatStyle = Value
        End Set
    End Property
    Public Property ButtonBackColor() As Color
        Get
            Return Command1.BackColor
        End Get
        Set(ByVal Value As Color)
            Command1.BackColor = Value
            RaiseEvent BackColorChange()
        End Set
    End Property
    Public Property ButtonFont() As Font
        Get
            Return Command1.Font
        End Get
        Set(ByVal Value As Font)
            Command1.Font = Value
            RaiseEvent FontChange()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the property grid; it mirrors ButtonFont onto the inner button.
    ''' </summary>
    <ComponentModel.Browsable(False)> _
    Public Overrides Property Font() As Font
        Get
            Return Command1.Font
        End Get
        Set(ByVal Value As Font)
            Command1.Font = Value
            RaiseEvent FontChange()
        End Set
    End Property

    ''' <summary>
    ''' Read only when AddItemNew runs at load, so changing it later does not move the item.
    ''' </summary>
    <ComponentModel.Browsable(True), System.ComponentModel.Editor(GetType(PropItemEditor), _
    GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property OutAddress() As String
        Get
            Return m_OutAddress
        End Get
        Set(ByVal Value As String)
            m_OutAddress = Value
            RaiseEvent OutAddressChange()
        End Set
    End Property
    ''' <summary>
    ''' Compared with the tag value in OPCItemChanged and VirtualMouseDown, and converted to Double
    ''' for writes.
    ''' </summary>
    Public Property OutValuePressed() As String
        Get
            Return m_OutValuePressed
        End Get
        Set(ByVal Value As String)
            m_OutValuePressed = Value
            RaiseEvent OutValuePressedChange()
        End Set
    End Property
    Public Property OutValueReleased() As String
        Get
            Return m_OutValueReleased
        End Get
        Set(ByVal Value As String)
            m_OutValueReleased = Value
            RaiseEvent OutValueReleasedChange()
        End Set
    End Property

    ''' <summary>
    ''' Stored as the control's own BackColor, which shows around the inner button.
    ''' </summary>
    Public Property BorderColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
            RaiseEvent BorderColorChange()
        End Set
    End Property
    Public Property image() As Image
        Get
            Return Command1.BackgroundImage
        End Get
        Set(ByVal Value As Image)
            Command1.BackgroundImage = Value
        End Set
    End Property
    Public Property ImageONstate() As Image
        Get
            Return m_State2Pics
        End Get
        Set(ByVal Value As Image)
            m_State2Pics = Value
            If m_TogglePicStatesEnable Then
                Command1.BackgroundImage = m_State1Pics
            End If
            RaiseEvent PictureStateOnChange()
        End Set
    End Property
    ''' <summary>
    ''' With image states on, the OFF picture appears at once; the ON picture appears only after the
    ''' tag reaches the pressed value.
    ''' </summary>
    Public Property ImageOFFstate() As Image
        Get
            Return m_State1Pics
        End Get
        Set(ByVal Value As Image)
            m_State1Pics = Value
            If m_TogglePicStatesEnable Then
                Command1.BackgroundImage = m_State1Pics
            End If
            RaiseEvent PictureStateOffChange()
        End Set
    End Property
    ''' <summary>
    ''' Turning toggle mode on shows the OFF caption until the next DataChange repaints the tag's
    ''' real state.
    ''' </summary>
    Public Property ToggleButEnable() As Boolean
        Get
            Return m_ToggleButEnable
        End Get
        Set(ByVal Value As Boolean)
            m_ToggleButEnable = Value
            RaiseEvent ToggleButEnableChange()
            If m_ToggleButEnable Then
                Command1.Text = m_ToggleOFFCaption
            Else
            End If

        End Set
    End Property

    ''' <summary>
    ''' Reading this property while it is on also resets the inner button's FlatStyle to Standard;
    ''' setting it true shows the OFF picture at once.
    ''' </summary>
    Public Property ImageStatesEnable() As Boolean
        Get
            ImageStatesEnable = m_TogglePicStatesEnable
            If m_TogglePicStatesEnable Then
                Command1.FlatStyle = FlatStyle.Standard
            End If
        End Get
        Set(ByVal Value As Boolean)
            m_TogglePicStatesEnable = Value
            RaiseEvent TogglePicStatesEnableChange()
            If m_TogglePicStatesEnable Then
                Command1.FlatStyle = FlatStyle.Standard
                Command1.BackgroundImage = m_State1Pics
            Else
            End If

        End Set
    End Property
    ''' <summary>
    ''' Caption shown by OPCItemChanged when the tag equals OutValuePressed.
    ''' </summary>
    Public Property ioONCaption() As String
        Get
            Return m_ToggleONCaption
        End Get
        Set(ByVal Value As String)
            m_ToggleONCaption = Value
            RaiseEvent ToggleONCaptionChange()
        End Set
    End Property
    Public Property ioOFFCaption() As String
        Get
            Return m_ToggleOFFCaption
        End Get
        Set(ByVal Value As String)
            m_ToggleOFFCaption = Value
            RaiseEvent ToggleOFFCaptionChange()
        End Set
    End Property

    ''' <summary>
    ''' LoadOPC connects to this name at load; the ControlAdded handler may fill it from a defaults
    ''' file while it is still "none".
    ''' </summary>
    <ComponentModel.Browsable(True), System.ComponentModel.Editor(GetType(SelectedEditor), _
      GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property OPCServer() As String
        Get
            OPCServer = m_OPCServer
        End Get
        Set(ByVal Value As String)
            m_OPCServer = Value
            RaiseEvent OPCServerChange()
        End Set
    End Property


    ''' <summary>
    ''' Left empty, OPCItemChanged keeps the button's colour unchanged in the OFF state.
    ''' </summary>
    Public Property BackColorReleased() As Color
        Get
            Return m_BackColorReleased
        End Get
        Set(ByVal Value As Color)
            m_BackColorReleased = Value
            RaiseEvent BackColorReleasedChange()
        End Set
    End Property
    Public Property BackColorPressed() As Color
        Get
            Return m_BackColorPressed
        End Get
        Set(ByVal Value As Color)
            m_BackColorPressed = Value
            RaiseEvent BackColorPressedChange()
        End Set
    End Property


    Private Sub Size_Renamed(ByRef Width As Single, ByRef Height As Single)

    End Sub
    ''' <summary>
    ''' Shown modally; the dialog is closed and disposed once it returns.
    ''' </summary>
    Public Sub ShowAboutBox()
        Dim my_dlg As New dlgAbout
        my_dlg.ShowDialog()
        my_dlg.Close()
        my_dlg.Dispose()
        my_dlg = Nothing
    End Sub
    ''' <summary>
    ''' Empty override, so calling Refresh on this control does not reach the base class.
    ''' </summary>
    Public Overrides Sub Refresh()

    End Sub

    ''' <summary>
    ''' Creates the control's single group. Its update rate comes from IOScanRateMilliSec, 250 ms by
    ''' default, and replaces the 200 ms default that LoadOPC sets. Subscribing is what makes
    ''' Group_DataChange fire. Any failure jumps to ErrHandler, which shows the server's text for
    ''' the error and leaves Group as far as it got.
    ''' </summary>
    Private Sub AddGroup()
        On Error GoTo ErrHandler
        Group = Server.OPCGroups.Add
        Group.UpdateRate = m_IOScanRateMilliSec
        If UseEvents Then Group.IsSubscribed = True
        Group.IsActive = True
        Exit Sub
ErrHandler:
        ' GetErrorString turns the error number into the server's own message.
        MsgBox(Server.GetErrorString(Err.Number))

    End Sub

    ''' <summary>
    ''' Adds OutAddress as the group's item with client handle 1; the "1" text is converted. On any
    ''' failure, including a Group that was never created, a message is shown and OPC_TagItemOut
    ''' stays Nothing, which the press and release handlers check.
    ''' </summary>
    Private Sub AddItemNew()
            ' Do the adding items on an individual basis for better control and get all we want in an event.

            Try

            OPC_TagItemOut = Group.OPCItems.AddItem(m_OutAddress, "1")

                ItemsInServer = True

            Catch ex As Exception
                MessageBox.Show("Add item OPC server setup failed with exception: " + ex.Message, "OPCInterface Exception", MessageBoxButtons.OK)
            End Try
    End Sub

    ''' <summary>
    ''' Adds OutAddress through the batch calls Validate and AddItems, keeps handles and values in
    ''' Taginfo, and reads a first value. All arrays are 1-based as the automation interface
    ''' expects, with index 0 unused. OPCError here carries the client handles passed to AddItems, 1
    ''' for the one tag. ClientHandleIndex maps that handle back to its Taginfo slot, and DicTagName
    ''' maps the tag name to its position.
    ''' </summary>
    Private Sub AddItem()
        'This is the old add code, no good for multiple adding, leave here for ref
        Dim AddCount As Integer      'counter for the number of item server handles added
        Dim OPCError() As Integer    'was there any errors
        Dim RequestedDataType() As Short   'whatdata types for tags are we asking for
        Dim BlankArr() As String     'a blank array
        Dim NewIndex As Integer
        Dim SyncReadError As Array
        Dim SyncReadValues As Array
        Dim mytagName As String


        Try
            DicTagName = CreateObject("Scripting.Dictionary")
            Dim TempArr(MAXALARMS) As String
            Dim TempArr2(MAXALARMS) As String
            ReDim BlankArr(1)
            ReDim OPCError(4)
            ReDim RequestedDataType(1)
            AddCount = 0

            If m_OutAddress <> "" Then
                TempArr(1) = m_OutAddress
                BlankArr(1) = ""
                RequestedDataType(1) = 0 ' 0 is variant and 8 is bstr

                ' Validate checks the name without adding it; a zero error entry means the server
                ' accepts it.
                Group.OPCItems.Validate(1, TempArr, SyncReadError, RequestedDataType, BlankArr)
                If SyncReadError(1) = 0 Then
                    AddCount += 1
                    TempArr2(AddCount) = m_OutAddress
                    Taginfo(AddCount).TagName = m_OutAddress

                    OPCError(AddCount) = 1

                Else

                End If
            End If
            ' Resizes the blank and data-type arrays to the number of accepted tags, 1 when
            ' OutAddress passed validation.
            ReDim BlankArr(AddCount)
            ReDim RequestedDataType(AddCount)
            For NewIndex = 1 To AddCount
                'fill the arrays
                BlankArr(NewIndex) = ""
                RequestedDataType(NewIndex) = 0
            Next

           AlarmTagNamesArr(0) = "0"
            ' Adding stops Group_DataChange from repainting until the first values are stored.
            Adding = True
            Group.OPCItems.AddItems(AddCount, TempArr2, OPCError, ItemServerHandles, SyncReadError, RequestedDataType, BlankArr)
            'fill out our info
            If SyncReadError(1) <> 0 Then
                Exit Sub
            End If
            Dim OldTagCount As Integer
            OldTagCount = TagCount
            For i = 1 To AddCount
                TagCount += 1
                NewIndex = TagCount
                ' Slots continue from the earlier TagCount, so repeated calls append rather than
                ' overwrite.
                Taginfo(NewIndex).ServerHandle = ItemServerHandles(i)
                Taginfo(NewIndex).ClientHandle = OPCError(i)

                'store client index
                ClientHandleIndex(OPCError(i)) = NewIndex

                ' in download
                AlarmTagNamesArr(i) = TempArr2(i)
            Next

            NewIndex = 0
            For i = 1 To AddCount
                NewIndex += 1
                mytagName = TempArr2(i)
                DicTagName.Add(mytagName, NewIndex)
                If Err.Number <> 0 Then
                    DicTagName.Item(mytagName, NewIndex) = NewIndex
                End If
            Next
            For i = 1 To AddCount

            Next

            ' Reads the new items once so Taginfo holds a value straight away instead of waiting
            ' for DataChange.
            Group.SyncRead(1, AddCount, ItemServerHandles, SyncReadValues, SyncReadError)
            Dim mytag As OPCItem
            For i = 1 To AddCount
                mytag = Group.OPCItems.GetOPCItem(ItemServerHandles(i))
                mytag.Read(1)
                'store data
                If VarType(mytag.Value) < 100 Then
                    Taginfo(OPCError(i)).Value = mytag.Value
                    Taginfo(OPCError(i)).Quality = mytag.Quality
                    Taginfo(OPCError(i)).TimeStamp = mytag.TimeStamp
                End If

            Next
            Adding = False
            mytag = Nothing

            ItemsInServer = True
        Catch ex As Exception
            MessageBox.Show("Add item OPC server setup failed with exception: " + ex.Message, "OPCInterface Exception", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the item held in OPC_TagItemOut from the group by its server handle and drops the
    ''' reference, so later presses write nothing. A non-zero HRESULT for the item is shown in a
    ''' message; a missing or empty group does nothing.
    ''' </summary>
    Private Sub OPCRemoveItemsNew()

        Dim HeldItemCount As Integer
        HeldItemCount = 1
        If Group Is Nothing Then
        Else
            ' Count is converted to Boolean, so zero items skip the removal.
            If Group.OPCItems.Count Then
                Try
                    Dim Hresults As Array
                    Dim ServerHandles() As Integer
                    Dim ItemCount As Short
                    Dim i As Short
                    ReDim ServerHandles(HeldItemCount)
                    ItemCount = 0
                    For i = 1 To HeldItemCount
                        ' A zero server handle means there is nothing to remove, and ItemCount
                        ' stays 0 for the Remove call.
                        If OPC_TagItemOut.ServerHandle <> 0 Then
                            ItemCount += 1
                            ServerHandles(ItemCount) = OPC_TagItemOut.ServerHandle
                            OPC_TagItemOut = Nothing
                        End If
                    Next
                    Group.OPCItems.Remove(ItemCount, ServerHandles, Hresults)
                    Dim j As Short
                    For j = 1 To ItemCount
                        If Hresults(j) <> 0 Then
                            MessageBox.Show("OPC server remove item failed with error: " & Hresults(j), "OPC remove item", MessageBoxButtons.OK)
                        End If
                    Next
                    Exit Try
                Catch ex As Exception
                    MessageBox.Show("OPC server remove items failed with exception: " + ex.Message, "SimpleOPCInterface Exception", MessageBoxButtons.OK)
                Finally
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same steps as OPCRemoveItemsNew, but takes the handles from ItemServerHandles, which AddItem
    ''' fills, and leaves OPC_TagItemOut untouched.
    ''' </summary>
    Private Sub OPCRemoveItems()

        Dim HeldItemCount As Integer
        HeldItemCount = 1
        If Group Is Nothing Then
        Else
            If Group.OPCItems.Count Then
                Try
                    Dim Hresults As Array
                    Dim ServerHandles() As Integer
                    Dim ItemCount As Short
                    Dim i As Short
                    ReDim ServerHandles(HeldItemCount)
                    ItemCount = 0
                    For i = 1 To HeldItemCount
                        If ItemServerHandles(i) <> 0 Then
                            ItemCount = ItemCount + 1
                            ServerHandles(ItemCount) = ItemServerHandles(i)
                        End If
                    Next
                    Group.OPCItems.Remove(ItemCount, ServerHandles, Hresults)
                    Dim j As Short
                    For j = 1 To ItemCount
                        If Hresults(j) <> 0 Then
                            MessageBox.Show("OPC server remove item failed with error: " & Hresults(j), "OPC remove item", MessageBoxButtons.OK)
                        End If
                    Next
                    Exit Try
                Catch ex As Exception
                    MessageBox.Show("OPC server remove items failed with exception: " + ex.Message, "SimpleOPCInterface Exception", MessageBoxButtons.OK)
                Finally
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unsubscribes first so no DataChange arrives during teardown, then drops the group, removes
    ''' all groups on the server and disconnects. Returns at once when no server exists, as at
    ''' design time or after a failed connect. Runs from HandleDestroyed.
    ''' </summary>
    Public Sub ExitAx()
        'make sure we clean up properly before we die

        If (Server Is Nothing) Then Exit Sub
        If (Group Is Nothing) Then
        Else
            Group.IsSubscribed = False
            Group = Nothing
        End If
        Server.OPCGroups.RemoveAll()
        Server.Disconnect()
        Server = Nothing

    End Sub

    ''' <summary>
    ''' Walks the server's address space depth first and appends full tag names to TagNamesArrPub.
    ''' The browser keeps a current position and a current list, and ShowLeafs and ShowBranches each
    ''' replace that list. Each branch is entered with MoveDown and its leaves are added. The
    ''' routine recurses when the branch has sub-branches, and MoveUp returns to the parent before
    ''' the next branch.
    ''' </summary>
    Private Sub Browser(ByRef bNodeName As String)
        'get the server's address space, tags
        Dim i As Short
        Dim ic As Short
        Dim nodeName As String
        Dim myName As String
        Dim tagbuild As String
        Dim Orgnization As Integer
        Dim MyFilter As String
        Dim branchnames() As String
        Orgnization = AnOPCServerBrowser.Organization
        MyFilter = AnOPCServerBrowser.Filter

        ReDim branchnames(2)
        ' Leaves directly at the root sit under no branch and are listed by their own name.
        If bNodeName = "root" Then
            AnOPCServerBrowser.ShowLeafs()
            For i = 1 To AnOPCServerBrowser.Count()
                TagCountPub = TagCountPub + 1
                ' Doubling growth: the 5001st name finds UBound 5000, and the array is resized to
                ' 10002 with earlier names kept.
                If TagCountPub > UBound(TagNamesArrPub) Then ReDim Preserve TagNamesArrPub(2 * TagCountPub)
                TagNamesArrPub(TagCountPub) = AnOPCServerBrowser.Item(i)
            Next i
        End If
        AnOPCServerBrowser.ShowBranches()
        ic = AnOPCServerBrowser.Count()

        For i = 1 To ic
            ' Reloads the branch list, which the previous pass replaced with leaves or
            ' sub-branches, so Item(i) names the i-th branch again.
            AnOPCServerBrowser.ShowBranches()
            nodeName = AnOPCServerBrowser.Item(i)
            myName = AnOPCServerBrowser.Item(i)
            AnOPCServerBrowser.MoveDown(AnOPCServerBrowser.Item(i))
            AnOPCServerBrowser.ShowLeafs()
            Dim BC As Short
            BC = AnOPCServerBrowser.Count()

            Dim j As Short
            For j = 1 To BC
                nodeName = AnOPCServerBrowser.Item(j)
                If bNodeName <> "root" Then
                    ' bNodeName is the full path of the parent branch. From root, branch "Plant"
                    ' with leaf "Temp" gives "Plant.Temp"; in the nested call for "Plant", branch
                    ' "Line1" with leaf "Speed" gives "Plant.Line1.Speed".
                    tagbuild = bNodeName + "." + myName + "." + nodeName

                Else
                    tagbuild = myName + "." + nodeName
                End If
                ' Names are stored from index 1; the array grows past MAXTAGS (5000) when needed.
                TagCountPub = TagCountPub + 1
                If TagCountPub > UBound(TagNamesArrPub) Then ReDim Preserve TagNamesArrPub(2 * TagCountPub)
                TagNamesArrPub(TagCountPub) = tagbuild
            Next j
            AnOPCServerBrowser.ShowBranches()
            Dim B2 As Short
            B2 = AnOPCServerBrowser.Count()
            If B2 > 0 Then
                ' The path passed down is the parent path plus this branch, so names are joined
                ' with dots at every level.
                Call Browser(If(bNodeName <> "root", bNodeName + "." + myName, myName))
            Else

            End If

            ' The recursive call returns to this same branch, so one MoveUp here keeps the
            ' position in step with the loop.
            AnOPCServerBrowser.MoveUp()

        Next i

    End Sub
    ''' <summary>
    ''' Needs a connected Server, so it must run after load. Starts a fresh browser at the root and
    ''' counts from 0. Names beyond the new TagCountPub from an earlier, larger browse stay in the
    ''' array, so readers should stop at TagCountPub.
    ''' </summary>
    Public Sub FillTagsFromServerBrowser()
        'get the server's address space, tag's

        AnOPCServerBrowser = Nothing
        AnOPCServerBrowser = Server.CreateBrowser()
        AnOPCServerBrowser.MoveToRoot()
        TagCountPub = 0
        Browser("root")

    End Sub

    ''' <summary>
    ''' At run time it connects to OPCServer, then creates the group and adds the item, in that
    ''' order because AddItemNew uses Group. A failed connect shows a message and leaves Server
    ''' Nothing, so no group or item exists and presses write nothing. In the designer it instead
    ''' tears down any existing connection, with the same steps as ExitAx.
    ''' </summary>
    Private Sub LoadOPC()
        If Not Me.DesignMode Then
            UseEvents = True
            Server = New OPCAutomation.OPCServer
            Try
                Server.Connect(m_OPCServer)
            Catch ex As Exception
                MsgBox("OPC server connect failed with exception: " & ex.Message, MsgBoxStyle.OkOnly, "OPCInterface Exception")
                Server = Nothing
                Exit Sub
            End Try
            ' AddGroup sets its own UpdateRate right after this, so this default applies only to
            ' groups added without one.
            Server.OPCGroups.DefaultGroupUpdateRate = 200
            AddGroup()
            AddItemNew()

        Else
            If (Server Is Nothing) Then Exit Sub
            If (Group Is Nothing) Then
            Else
                Group.IsSubscribed = False
                Group = Nothing
            End If
            Server.OPCGroups.RemoveAll()
            Server.Disconnect()
            Server = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Forwards to AsyncWriteold.
    ''' </summary>
    Private Sub AsyncWrite(ByRef DataValue As Object)
        AsyncWriteold(DataValue)
    End Sub

    ''' <summary>
    ''' After checking that an item was added and that the time limit has not run out, it writes the
    ''' value through OPC_TagItemOut.Write. On Error Resume Next lets any failure pass silently,
    ''' including a missing group.
    ''' </summary>
    Private Sub AsyncWriteold(ByRef DataValue As Object)
        'Writes to the warning limit

        Dim I As Integer
        Dim ReplyType As Short
        Dim AsyncTransactionID As Integer
        Dim ctrlr As String
        Dim AsyncTokenClient() As Integer
        Dim AsyncTokenServer() As Object
        Dim AsyncCancelError() As Integer
        Dim MsgBack As String
        Dim AsyncToken As Integer
        Dim writeerror As Boolean
        ReDim AsyncTokenClient(MAXALARMS)
        ReDim AsyncTokenServer(1)

        On Error Resume Next 'incase the server pulled the rug out
        'first check, we should have valid connections to all these items
        If ItemsInServer = False Then
            Exit Sub
        End If

        'Is the button enabled, and port open
        If ProtectOn = -1 Then
            If (DateDiff(DateInterval.Hour, DemoTime, Now)) > 2 Then
                MsgBack = "DEMO TIMED OUT,  please contact Vender: "
                MsgBox(MsgBack)
                Exit Sub
            End If
        End If

        ReplyType = 1
        AsyncTransactionID = 1
        AsyncTokenClient(1) = 1958

        AsyncTokenServer(1) = Group.OPCItems.Item(1).ServerHandle
        If Not writeerror Then
            OPC_TagItemOut.Write(DataValue)
        End If
    End Sub
    ''' <summary>
    ''' Writes through Group.AsyncWrite, using the server handle of the group's first item. A
    ''' non-numeric value is refused with a message, and nothing is sent.
    ''' </summary>
    Private Sub AsyncWriteold2(ByRef DataValue As Object)
        'Writes to the warning limit

        Dim I As Integer
        Dim ReplyType As Short
        Dim AsyncTransactionID As Integer
        Dim ctrlr As String
        Dim AsyncTokenClient() As Integer
        Dim AsyncTokenServer() As Object
        Dim AsyncCancelError() As Integer
        Dim MsgBack As String
        Dim AsyncToken As Integer
        Dim writeerror As Boolean
        ReDim AsyncTokenClient(MAXALARMS)
        ReDim AsyncTokenServer(1)
        Dim NewValue() As Object
        ReDim NewValue(1)

        On Error Resume Next 'incase the server pulled the rug out

        'first check, we should have valid connections to all these items

        If ItemsInServer = False Then
            Exit Sub
        End If

        'Is the button enabled, and port open
        If ProtectOn = -1 Then
            If (DateDiff(DateInterval.Hour, DemoTime, Now)) > 2 Then
                MsgBack = "DEMO TIMED OUT,  please contact Vender: "
                MsgBox(MsgBack)
                Exit Sub
            End If
        End If

        ReplyType = 1
        AsyncTransactionID = 1
        AsyncTokenClient(1) = 1958

        AsyncTokenServer(1) = Group.OPCItems.Item(1).ServerHandle
        If IsNumeric(DataValue) Then
            NewValue(1) = DataValue
        Else
            MsgBox("Edit value is not a number, reenter", , "Edit Error")
            writeerror = True
        End If

        If Not writeerror Then
            Group.AsyncWrite(1, AsyncTokenServer, NewValue, AsyncCancelError, AsyncTokenClient(1), AsyncToken)
        End If
    End Sub

    ''' <summary>
    ''' Same teardown sequence as ExitAx.
    ''' </summary>
    Private Sub CleanUpControl()
        If (Server Is Nothing) Then Exit Sub
        If (Group Is Nothing) Then
        Else
            Group.IsSubscribed = False
            Group = Nothing
        End If
        Server.OPCGroups.RemoveAll()
        Server.Disconnect()
        Server = Nothing

    End Sub

    ''' <summary>
    ''' Reads the code from codes.xml and compares it with ProtectCode. A match sets ProtectOn to 0
    ''' and anything else to -1, which turns on the time limit checked at each press. DemoTime
    ''' starts counting now in either case, and a missing file raises an exception from ReadXmlnew
    ''' to the caller.
    ''' </summary>
    Private Sub CheckKeycodes()
        Dim r As String
        Dim File As String
        r = ""
        File = "codes.txt"

        ReadXmlnew(r)

        If r = ProtectCode Then
            ProtectOn = 0
        Else
            ProtectOn = -1
        End If

        DemoTime = Now
    End Sub

    ''' <summary>
    ''' Reads the text of /Keycodes/ButtonOut/command from codes.xml in the current directory. When
    ''' the node is missing, code keeps what the caller passed in. Setting XmlResolver to Nothing
    ''' stops the loader from fetching any external resource.
    ''' </summary>
    Private Sub ReadXmlnew(ByRef code As String)
        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load("codes.xml")
        Dim node As XmlNode = doc.SelectSingleNode("/Keycodes/ButtonOut/command")
        If (node IsNot Nothing) Then
            code = node.InnerText
        Else
        End If
    End Sub

    ''' <summary>
    ''' Replaces the text of the command node's first child and saves the file back; when the node
    ''' is absent, the file is saved unchanged.
    ''' </summary>
    Private Sub WriteXMLnew()
        Dim doc As XmlDocument = New XmlDocument()
        doc.XmlResolver = Nothing
        doc.Load("codes.xml")
        Dim node As XmlNode = doc.SelectSingleNode("/Keycodes/ButtonOut/command")
        If (node IsNot Nothing) Then
            node.ChildNodes(0).InnerText = "KEY_CODE_PLACEHOLDER"
        Else
        End If
        doc.Save("codes.xml")
    End Sub

    ''' <summary>
    ''' Writes a fixed book element with a price to books.xml, overwriting any file of that name.
    ''' </summary>
    Private Sub writexmfiles()

        'write a xml file
        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        settings.Indent = True
        settings.IndentChars = ("    ")
        Using writer As XmlWriter = XmlWriter.Create("books.xml", settings)
            writer.WriteStartElement("book")
            writer.WriteElementString("price", "19.95")
            writer.WriteEndElement()
            writer.Flush()
        End Using
    End Sub

    ''' <summary>
    ''' Reads the command attribute of each /Keycodes/ButtonOut element into code, starting at index
    ''' 0. Any exception is caught and discarded.
    ''' </summary>
    Private Sub xpathReadXml()
        Dim f As Short, NumOut As Short
        Dim code(100) As String
        Try
            NumOut = 0
            Dim readerSettings As New XmlReaderSettings()
            readerSettings.DtdProcessing = DtdProcessing.Parse
            readerSettings.XmlResolver = Nothing
            Using reader As XmlReader = XmlReader.Create("codes.xml", readerSettings)
                Dim document As New Xml.XPath.XPathDocument(reader)
                Dim navigator As Xml.XPath.XPathNavigator = document.CreateNavigator
                Dim iterator As Xml.XPath.XPathNodeIterator

                iterator = navigator.Select("/Keycodes/ButtonOut")
                While iterator.MoveNext
                    code(NumOut) = iterator.Current.GetAttribute("command", "")
                    iterator.Current.ReplaceSelf("tester")
                    NumOut = NumOut + 1
                End While
                f = NumOut
                navigator.SetValue("test")
            End Using
        Catch ex As Exception

        End Try

    End Sub


    Event Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' A click on either the control or the inner button raises mouseClick2.
    ''' </summary>
    Private Sub OPCButtonIOn_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click, Command1.Click

        RaiseEvent mouseClick2()
    End Sub

    Event DblClick(ByVal Sender As System.Object, ByVal e As System.EventArgs)
    ''' <summary>
    ''' WithEvents is what lets Group_DataChange handle the group's DataChange event.
    ''' </summary>
    Public WithEvents Group As OPCGroup
    Event Paint(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    Event Resize(ByVal Sender As System.Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' The default server is read only while OPCServer is still "none". The file's text, trimmed,
    ''' becomes the server name, and the path is relative to the current directory.
    ''' </summary>
    Private Sub OPCButtonIOn_ControlAdded(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        Try

            ' Both branches do the same thing, so the defaults file applies in the designer and at
            ' run time alike.
            If Me.DesignMode Then
                If (m_OPCServer = "none") Then


                        If System.IO.File.Exists("OPCserverDefaults.txt") Then
                            lastServer = My.Computer.FileSystem.ReadAllText("OPCserverDefaults.txt").Trim()
                            m_OPCServer = lastServer
                        Else

                        End If
                Else

                End If
            Else

                    If (m_OPCServer = "none") Then


                        If System.IO.File.Exists("OPCserverDefaults.txt") Then
                            lastServer = My.Computer.FileSystem.ReadAllText("OPCserverDefaults.txt").Trim()
                            m_OPCServer = lastServer
                        Else

                        End If
                Else

                End If
            End If
        Catch ex As Exception
            ' On failure the server name stays as it was.
            MsgBox("no default server  with exception: " + ex.Message, MsgBoxStyle.OkOnly, "OPCInterface Exception")

        End Try
    End Sub

    Private Sub OPCButtonIOn_HandleDestroyed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ' Disconnects when the window goes away, so the server does not keep the group alive.
        ExitAx()
    End Sub

    Private Sub OPCButtonIOn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' LoadOPC runs here, so OPCServer, OutAddress and IOScanRateMilliSec must be set before
        ' the form loads.
        LoadOPC()
        InitCompleted = True
    End Sub

    ''' <summary>
    ''' Runs only the press half. In push mode no release value is written: with pressed 1 and
    ''' released 0, the tag stays at 1.
    ''' </summary>
    Public Sub SimulateClick()
        'button is pressed and released

        VirtualMouseDown()

    End Sub


    ''' <summary>
    ''' Ignores the arrays it receives and repaints from the item's own Value. Skipped while events
    ''' are off, while AddItem is adding and while StopTextUpdate is set.
    ''' </summary>
    Private Sub Group_DataChange(ByVal TransactionID As Integer, ByVal NumItems As Integer, _
    ByRef ClientHandles As System.Array, ByRef ItemValues As System.Array, _
    ByRef Qualities As System.Array, ByRef TimeStamps As System.Array) Handles Group.DataChange
        ' the event reads the value from the specified object passed by the server to the group then triggers this event for us to write the values ino our array
        'if using events, this is a better way then doing syncread

        If UseEvents = False Then Exit Sub
        If Adding Then Exit Sub
        If StopTextUpdate Then Exit Sub

        OPCItemChanged()

    End Sub


    ''' <summary>
    ''' Returns the Value held by the item without reading the server here; before a successful load
    ''' the item is Nothing and the call throws.
    ''' </summary>
    Public Function ReadValueIO() As Object
        ReadValueIO = OPC_TagItemOut.Value
    End Function
    ''' <summary>
    ''' Writes straight to the item, skipping the Enabled and time-limit checks that a button press
    ''' makes.
    ''' </summary>
    Public Sub WriteValueIO(ByVal writeValuep As Object)
        OPC_TagItemOut.Write(writeValuep)
    End Sub
End Class
