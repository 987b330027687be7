' Shows an OPC input tag as one of four configured display states on a button, and writes values
' to an OPC output tag when the button is pressed. Load starts Timer1. Its first tick runs
' DoOPCLoadandSetup, which runs LoadOPC (key check, server connect, AddGroup, AddItemNew), shows
' the error state, and then arms Timer3, whose tick calls refreshOPC for first values. After that,
' Group_DataChange scales each good input value into CurrentIOInState and calls UpdateStates,
' which classifies it by StateTriggerType and applies that state's text, font, colour or image
' from _States1 through ChangeStateEv. Mouse down and up write OutValuePressed and
' OutValueReleased, and handle destruction disconnects through ExitAx.
#Region "Imports"
Imports System.Runtime.InteropServices
Imports System.Reflection
Imports System.Xml
Imports System.ComponentModel
Imports OPCAutomation
Imports System.IO
Imports System.Xml.XPath
#End Region

''' <summary>
''' Design-time support comes from the designer and component editor types in these attributes, and
''' the toolbox icon is the embedded resource named here.
''' </summary>
<System.ComponentModel.Designer(GetType(StateSelectorDesigner)), _
System.ComponentModel.Editor(GetType(StateSelectorEditor), GetType(System.ComponentModel.ComponentEditor)), _
System.Drawing.ToolboxBitmap(GetType(OPCStatesIOn), "ButStCtTB.bmp")> _
Public Class OPCStatesIOn
    

#Region "Enum"

    ''' <summary>
    ''' Display-state numbers 1 to 4. Only the private StateIndex property uses them, and
    ''' UpdateStates works with plain Short state numbers instead.
    ''' </summary>
    Enum EnStateIndex
        State_1 = 1 'Boolean type
        State_2 = 2
        State_3 = 3
        State_4 = 4 'range type
    End Enum


    ''' <summary>
    ''' Selects how UpdateStates turns the input value into a state. BooleanType compares the raw
    ''' value to each trigger, ValueType compares it to Val of each trigger, Bit_In_WordType treats
    ''' each trigger as a bit number, and RangeType treats the triggers as ascending lower bounds.
    ''' </summary>
    Enum EnBitState
        BooleanType = 1
        Bit_In_WordType = 2
        ValueType = 3
        RangeType = 4
    End Enum

    Enum EnBorderStyle
        None = 0
        Inset = 1
    End Enum

    Public Structure StrucTagInfo
        Public TagName As String
        Public ClientHandle As Integer
        Public ServerHandle As Integer
        Public Value As Object
        Public Quality As Integer
        Public TimeStamp As Date
        Public GridRow As Integer
        Public Description As String
        Public Subcribed As Boolean
        Public Active As Boolean
    End Structure

#End Region

#Region "Variables"
    ''' <summary>
    ''' Latest input value, written only by Group_DataChange. It is the string "?" after a
    ''' bad-quality update, a Boolean as received, or a number after offset and scale. It is Nothing
    ''' before the first update, and UpdateStates then fails inside its Try and changes nothing.
    ''' </summary>
    Private CurrentIOInState As Object
    ''' <summary>
    ''' Latest output-tag value, scaled the same way as the input. No display code reads it.
    ''' </summary>
    Private CurrentIOOutState As Object
    Private BitStateCurrent As EnBitState
    ''' <summary>
    ''' Set by UpdateStates when the state just entered has its flash flag on. Each later
    ''' UpdateStates call then swaps the button back colour, so the flash rate follows the rate of
    ''' data changes, not a timer.
    ''' </summary>
    Private StateFlash As Boolean
    ''' <summary>
    ''' Makes sure Timer1_Tick runs DoOPCLoadandSetup only once.
    ''' </summary>
    Dim DoOPCtimerState As Boolean = False
    ''' <summary>
    ''' Stays False until DoOPCLoadandSetup finishes. The two tag-address setters re-register OPC
    ''' items only once it is True, so addresses loaded at start-up are not added twice.
    ''' </summary>
    Dim InitCompleted As Boolean = False
    Dim font1 As New Font("TechnicLite", 12, FontStyle.Italic, GraphicsUnit.Pixel)

    ''' <summary>
    ''' Per-state settings (triggers, texts, fonts, back colours, images) read by UpdateStates and
    ''' ChangeStateEv. StatesSettings and SetControlProperty replace or edit it.
    ''' </summary>
    Friend _States1 As New cStates1
    ''' <summary>
    ''' CheckKeycodes compares this with the command text read from codes.xml.
    ''' </summary>
    Private Const ProtectCode As String = "6713264" ' protect code
    ''' <summary>
    ''' 0 when the key from codes.xml matched, -1 otherwise. At -1, VirtualMouseDown and AsyncWrite
    ''' stop writing once more than two hours have passed since DemoTime.
    ''' </summary>
    Public ProtectOn As Short
    ''' <summary>
    ''' Late-bound timestamp that CheckKeycodes sets to Now. The write paths measure the two-hour
    ''' limit from it.
    ''' </summary>
    Public DemoTime

    Private Const MAXALARMS As Short = 10 ' query up to 10 alarm values
    Private Const MAXTAGS As Short = 5000    ' query up to 5000 tags
    Public TagNamesArrPub(MAXTAGS) As String ' for names of tags to populate list box with
    Public TagCountPub As Integer   ' total number of tags
    Private DicTagName ' dictionary for tag names as indexs
    Private ClientHandleIndex(MAXALARMS) As Integer
    ''' <summary>
    ''' Created and connected in LoadOPC and released in ExitAx. It is Nothing whenever no
    ''' connection is held.
    ''' </summary>
    Friend Server As OPCAutomation.OPCServer
    ''' <summary>
    ''' Input item, added with client handle "1". Group_DataChange picks its updates by comparing
    ''' ClientHandle.
    ''' </summary>
    Private OPC_TagItemIN As OPCAutomation.OPCItem
    ''' <summary>
    ''' Output item, added with client handle "2". The mouse handlers and WriteValueButtonIO write
    ''' through it. It is Nothing before setup and after OPCRemoveItemsNew.
    ''' </summary>
    Private OPC_TagItemOut As OPCAutomation.OPCItem
    Private ItemM As OPCAutomation.OPCItem
    Private ItemServerHandles As Array
    ''' <summary>
    ''' Set True by LoadOPC before AddGroup. AddGroup subscribes the group only when it is True, and
    ''' Group_DataChange ignores every event while it is False.
    ''' </summary>
    Private UseEvents As Boolean

    Dim Adding As Boolean 'used as a flag to indicate that add item is in progress
    Private lastAccessPath As String
    Private lastItemID As String
    Private lastServer As String
    Dim AnOPCServerBrowser As OPCBrowser
    Dim AnOPCItemServerHandles() As Integer
    ''' <summary>
    ''' When True, Group_DataChange drops every update, so the display freezes.
    ''' </summary>
    Dim StopTextUpdate As Boolean
    Dim OldValue As Object
    ''' <summary>
    ''' AsyncWrite and AsyncWriteOLD return at once unless this is True.
    ''' </summary>
    Dim ItemsInServer As Boolean
    Dim Taginfo(MAXALARMS) As StrucTagInfo
    Dim TagCount As Integer
    Dim AlarmTagNamesArr(MAXALARMS) As String ' for names of tags to populate list box with

    'Default Property Values:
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

    ''' <summary>
    ''' Backing field of CurrentState. UpdateStates uses its own local variable of the same name and
    ''' does not write here.
    ''' </summary>
    Private m_states As Short
    Private m_toggle_state As Boolean = False
    ''' <summary>
    ''' Becomes the group UpdateRate in AddGroup. Changing the property after connection leaves the
    ''' running group unchanged.
    ''' </summary>
    Private m_IOScanRateMilliSec As Integer = 250
    Dim m_ToggleButEnable As Boolean = False
    Dim m_MaxRangeHigh As Double = 99999
    Dim m_MinRangeLow As Double = -99999
    ''' <summary>
    ''' Backing fields of the IoOffset and IOScale properties. Group_DataChange applies them as (raw
    ''' + offset) * scale.
    ''' </summary>
    Dim m_InputValueOffset As Double = 0
    Dim m_InputValueScale As Double = 1
    Dim m_Interval As Integer 'interval in milliseconds for flashing
    ''' <summary>
    ''' Lower-case "none" is the marker for no server chosen. ControlAdded and LoadOPC compare
    ''' against this exact text.
    ''' </summary>
    Dim m_OPCServer As String = "none"

    ''' <summary>
    ''' Shown as the background image for state 0 when image states are enabled.
    ''' </summary>
    Private m_StateErrorPics As System.Drawing.Image = My.Resources.error_button2
    Private m_State2Pics As System.Drawing.Image
    Private m_State3Pics As System.Drawing.Image
    Private m_State4Pics As System.Drawing.Image
    Private m_StateIndexedPics As System.Drawing.Image
    Private m_State1Pics As System.Drawing.Image
    Private m_ReadEnabled As Boolean

    Private m_FormatStr As String = ""

    Private m_IOScale As Double = 1
    Private m_IoOffset As Double = 0
    ''' <summary>
    ''' When True, UpdateStates writes the formatted value into the button text, and ChangeStateEv
    ''' leaves the text alone in text mode.
    ''' </summary>
    Private m_DisplayReturnedValue As Boolean = False
    Private m_BorderStyle As EnBorderStyle
    Private m_ButtonEnabled As Boolean
    Private m_StateOutPressValue As String = 1
    Private m_StateOutReleaseValue As String = 1
    ''' <summary>
    ''' When True, each bit test in Bit_In_WordType mode is reversed, so a clear bit selects its
    ''' state.
    ''' </summary>
    Private m_StateBitInvert As Boolean = False

    'State 4
    Private m_State4BackColor As Color
    Private m_State4Value As Short = -1
    Private m_State4Text As String = "State4"
    Private m_State4Font As Font
    Private m_State4Flash As Boolean = False
    Private m_StateIndexedFont As Font

    'State 2
    Private m_State2Text As String = "State2"
    Private m_State1Text As String = "State1"
    Private m_State1Value As String = 1
    Private m_State2Value As String = 1

    'state 1
    Private m_State1Font As Font
    Private m_State2Font As Font
    Private m_State1BackColor As Color

    Public m_StateTextColor(4) As Color

    Private m_StateTextColor1(4) As Color

    Private m_State1Flash As Boolean = False

    'State 2
    Private m_State2BackColor As Color

    Private m_State2Flash As Boolean = False

    'state 3
    Private m_State3BackColor As Color
    Private m_State3Value As String = -1
    Private m_State3Text As String = "State3"
    Private m_State3Font As Font
    Private m_State3Flash As Boolean = False
    Private m_StateIndex As EnStateIndex = EnStateIndex.State_1
    Private m_StateBit As EnBitState = EnBitState.ValueType
    Private m_StateIndexedValue As String = 1
    Private m_StateIndexedBackColor As Color
    Private m_StateIndexedFlash As Boolean = False
    Private m_StateAddressIN As String
    Private m_StateAddressOUT As String
    Private m_StateIndexedText As String = "State1"
    Private m_Font As Font
    Dim m_BackStyle As Short
    Private m_BackColorPressed As System.Drawing.Color
    Private m_BackColorReleased As System.Drawing.Color
    Private m_captionOldValue As Object
    ''' <summary>
    ''' Chooses between image mode and text mode in ChangeStateEv. The literal 0 converts to False.
    ''' </summary>
    Private m_TogglePicStatesEnable As Boolean = 0
    Private m_ToggleONCaption As String = m_def_ToggleONCaption
    Private m_ToggleOFFCaption As String = m_def_ToggleOFFCaption
    Private m_Enabled As Boolean
    Private m_OutAddress As String
    ''' <summary>
    ''' Both release and press values start as "1". Command1_MouseUp1 writes nothing while they are
    ''' equal.
    ''' </summary>
    Private m_OutValuePressed As String = "1"
    Private m_OutValueReleased As String = "1"
    Private m_Caption2 As Object
    Private m_Caption3 As Object
    Private m_ForeColor As System.Drawing.Color
    Private m_FontStrikethru As Boolean
    Private m_FontUnderline As Boolean
    Private m_Value As Integer
    Private m_FontTransparent As Boolean

    ''' <summary>
    ''' Declared WithEvents so that Group_DataChange receives its DataChange events. It stays
    ''' Nothing until AddGroup succeeds.
    ''' </summary>
    Friend WithEvents Group As OPCAutomation.OPCGroup
#End Region

#Region "Events"
    Public Event ValueIO(ByVal value As Object)
    Event State1BackColorChange()
    Event PictureStateOnChange()
    Event PictureStateOffChange()
    Event PictureChange()
    Event CaptionChange()
    Event ToggleButEnableChange()
    Event TogglePicStatesEnableChange()
    Event OutAddressChange()
    Event BackColorChange()
    Event BorderStyleChange()
    Event BackColorReleasedChange()
    Event ValueChange()
    Event FontChange()
    Event OPCServerChange()
    Event BackColorPressedChange()
    Event BorderColorChange()
    Event OutValueReleasedChange()
    Event OutValuePressedChange()
    Event ToggleOFFCaptionChange()
    Event ToggleONCaptionChange()
    Event EnabledChange()
    Event mouseClick2()
    Public Shadows Event Click(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Shadows Event DblClick(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Shadows Event Paint(ByVal Sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    Public Shadows Event Resize(ByVal Sender As Object, ByVal e As System.EventArgs)
#End Region

#Region "Properties"

    ''' <summary>
    ''' Replacing the whole settings object repaints the control. The button itself only picks up
    ''' the new text, colour or image on the next state change, because only ChangeStateEv copies
    ''' them onto Command1.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(StatesTypeEditor), GetType(System.Drawing.Design.UITypeEditor)), _
System.ComponentModel.Description("The states settings collection properties "), _
System.ComponentModel.Category("Settings for States Display")> _
    Public Property StatesSettings() As cStates1
        Get
            Return _States1
        End Get
        Set(ByVal Value As cStates1)
            'validate value as needed
            _States1 = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Only stores the colour in m_ForeColor. Neither the base control nor Command1 is recoloured.
    ''' </summary>
    Public Overrides Property ForeColor() As System.Drawing.Color
        Get
            ForeColor = m_ForeColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            m_ForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Format pattern passed to Format in UpdateStates when DisplayReturnedValue is True. An empty
    ''' pattern gives the default text of the value.
    ''' </summary>
    Public Property FormatStr() As String
        Get
            FormatStr = m_FormatStr
        End Get
        Set(ByVal Value As String)
            m_FormatStr = Value
        End Set
    End Property

    ''' <summary>
    ''' Multiplier applied after the offset. With offset 2 and scale 0.5, a raw 10 is shown as (10 +
    ''' 2) * 0.5 = 6.
    ''' </summary>
    Public Property IOScale() As Double
        Get
            IOScale = m_InputValueScale
        End Get
        Set(ByVal Value As Double)
            m_InputValueScale = Value
        End Set
    End Property

    Public Property IoOffset() As Double
        Get
            IoOffset = m_InputValueOffset
        End Get
        Set(ByVal Value As Double)
            m_InputValueOffset = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the button text directly. The next ChangeStateEv or UpdateStates call can
    ''' overwrite it.
    ''' </summary>
    Public Property Caption() As String
        Get
            Caption = Command1.Text
        End Get
        Set(ByVal Value As String)
            Command1.Text = Value
            RaiseEvent CaptionChange()
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the button font directly. ChangeStateEv replaces it with the state font on
    ''' every state change.
    ''' </summary>
    Public Property FontStates() As System.Drawing.Font


        Get
            FontStates = Me.Command1.Font
        End Get
        Set(ByVal Value As Font)
            Me.Command1.Font = Value
            RaiseEvent FontChange()
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the property grid. It stores the font in the font1 field (Visual Basic names are
    ''' not case-sensitive) and does not change Command1.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    <System.ComponentModel.Category("Settings General ")> _
    Public Overrides Property Font() As System.Drawing.Font
        Get
            Font = Font1
        End Get
        Set(ByVal Value As Font)
            Font1 = Value
            RaiseEvent FontChange()
        End Set
    End Property
    ''' <summary>
    ''' Read only when AddGroup runs, so a new rate needs a new group.
    ''' </summary>
    <System.ComponentModel.Description("OPC tag scan rate in milliseconds"), _
      System.ComponentModel.Category("Settings General"), _
      System.ComponentModel.DisplayName("IOScanRate millisec")> _
    Public Property IOScanRateMilliSec() As Integer
        Get
            Return m_IOScanRateMilliSec
        End Get
        Set(ByVal Value As Integer)
            m_IOScanRateMilliSec = Value
        End Set
    End Property


    ''' <summary>
    ''' Kept as text. The write paths convert it to Integer, so only numeric text can be written.
    ''' </summary>
    <System.ComponentModel.Description("OPC value to send to OPC tag when button pressed or clicked or mouse down"), _
    System.ComponentModel.Category("Settings General")> _
    Public Property OutValuePressed() As String
        Get
            Return m_OutValuePressed
        End Get
        Set(ByVal Value As String)
            m_OutValuePressed = Value

            RaiseEvent OutValuePressedChange()
        End Set
    End Property


    <System.ComponentModel.Description("OPC value to send to OPC tag when button releaased or mouse up"), _
      System.ComponentModel.Category("Settings General")> _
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
    ''' At run time after setup, a new address removes both items and adds both again from the
    ''' current IN and OUT addresses. At design time, or before setup, the address is only stored.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
   System.ComponentModel.Editor(GetType(PropItemEditor), GetType(System.Drawing.Design.UITypeEditor)), _
      System.ComponentModel.Category("Settings General") _
      , System.ComponentModel.Description("OPC tag for monitoring states")> _
    Public Property OPCTagStatesIn() As String
        Get
            Return m_StateAddressIN
        End Get
        Set(ByVal Value As String)
            m_StateAddressIN = Value
            If Not Me.DesignMode Then
                If InitCompleted = True Then
                    OPCRemoveItemsNew()
                    AddItemNew()
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Re-registers the items just as OPCTagStatesIn does, because OPCRemoveItemsNew and AddItemNew
    ''' always handle the input and output items as a pair.
    ''' </summary>
    <System.ComponentModel.Browsable(True) _
     , System.ComponentModel.Description("OPC tag for Button out") _
   , System.ComponentModel.Editor(GetType(SelectedEditorTagOut), GetType(System.Drawing.Design.UITypeEditor)) _
     , System.ComponentModel.Category("Settings General")> _
    Public Property OPCTagButtonOut() As String
        Get
            Return m_StateAddressOUT
        End Get
        Set(ByVal Value As String)
            m_StateAddressOUT = Value
            If Not Me.DesignMode Then
                If InitCompleted = True Then
                    OPCRemoveItemsNew()
                    AddItemNew()
                End If
            End If
        End Set
    End Property
    <System.ComponentModel.Description("Display returned value"), _
     System.ComponentModel.Category("Settings General")> _
    Public Property DisplayReturnedValue() As Boolean
        Get
            Return m_DisplayReturnedValue
        End Get
        Set(ByVal Value As Boolean)
            m_DisplayReturnedValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Private accessor for m_StateIndex. The state display does not depend on it.
    ''' </summary>
    Private Property StateIndex() As EnStateIndex
        Get
            Return m_StateIndex
        End Get
        Set(ByVal Value As EnStateIndex)
            m_StateIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' Read by UpdateStates on each data change, so a new trigger type takes effect with the next
    ''' value.
    ''' </summary>
    <System.ComponentModel.Description("Type of trigger for state displays"), _
    System.ComponentModel.Category("Settings General")> _
    Public Property StateTriggerType() As EnBitState
        Get
            Return m_StateBit
        End Get
        Set(ByVal Value As EnBitState)
            m_StateBit = Value
        End Set
    End Property
    

    ''' <summary>
    ''' Hidden from the grid and only stores m_states. It does not report the state UpdateStates
    ''' last applied.
    ''' </summary>
    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.Editor(GetType(SelectedEditorStates), GetType(System.Drawing.Design.UITypeEditor))> _
    Public Property CurrentState() As Short  'set and get States
        Get
            CurrentState = m_states
        End Get
        Set(ByVal Value As Short)
            m_states = Value
        End Set
    End Property
   
    <System.ComponentModel.Description("Image to display for error in states"), _
    System.ComponentModel.Category("Settings General")> _
    Public Property StateErrorImage() As Image
        Get
            Return m_StateErrorPics

        End Get
        Set(ByVal Value As Image)
            m_StateErrorPics = Value
        End Set
    End Property


    ''' <summary>
    ''' Used only in Bit_In_WordType mode.
    ''' </summary>
    <System.ComponentModel.Category("Settings General")> _
    Public Property StateBitInvert() As Boolean
        Get
            Return m_StateBitInvert
        End Get
        Set(ByVal Value As Boolean)
            m_StateBitInvert = Value
        End Set
    End Property
    ''' <summary>
    ''' Maps to the base control's BackColor. Resize makes Command1 one pixel smaller than the
    ''' control in each direction, so this colour shows wherever the button does not cover the
    ''' control.
    ''' </summary>
    Public Property BorderColor() As Color
        Get
            BorderColor = MyBase.BackColor
        End Get
        Set(ByVal Value As Color)
            MyBase.BackColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Gets and sets Command1.Enabled, not the control's own Enabled. Timer1_Tick, VirtualMouseDown
    ''' and Command1_MouseUp1 all check this value.
    ''' </summary>
    Public Property Enabled() As Boolean
        Get
            Enabled = Command1.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Me.Command1.Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' When True, each mouse down flips the output between the pressed and released values, and
    ''' mouse up writes nothing.
    ''' </summary>
    <System.ComponentModel.Description("Set to have button toggle On/Off"), _
     System.ComponentModel.Category("Settings General")> _
    Public Property ToggleButEnable() As Boolean
        Get
            
            ToggleButEnable = m_ToggleButEnable
        End Get
        Set(ByVal Value As Boolean)
            m_ToggleButEnable = Value
        End Set
    End Property

    ''' <summary>
    ''' Turning image states on shows state 1's image at once. Turning them off leaves whatever
    ''' background image is already set.
    ''' </summary>
    <System.ComponentModel.Description("Set to enable image state displays"), _
      System.ComponentModel.Category("Settings General")> _
    Public Property ImageStatesEnable() As Boolean
        Get
            ImageStatesEnable = m_TogglePicStatesEnable
        End Get
        Set(ByVal Value As Boolean)
            m_TogglePicStatesEnable = Value
            If m_TogglePicStatesEnable Then
                Command1.BackgroundImage = _States1.Image1
            End If
        End Set
    End Property

    ''' <summary>
    ''' Program ID passed to Server.Connect. It is read only in LoadOPC, so changing it after
    ''' connection does not reconnect.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Editor(GetType(SelectedEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.Category("Settings General"), _
    System.ComponentModel.Description("OPC Server to connect to")> _
  Public Property OPCServer() As String
        Get
            OPCServer = m_OPCServer

        End Get
        Set(ByVal Value As String)


            m_OPCServer = Value
            RaiseEvent OPCServerChange()
        End Set
    End Property


    Private Sub Size_Renamed(ByRef Width As Single, ByRef Height As Single)

    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Shows the about dialog modally and disposes of it after it closes.
    ''' </summary>
    Public Sub ShowAboutBox()
        Dim my_dlg As New dlgAbout
        my_dlg.ShowDialog()
        my_dlg.Close()
        my_dlg.Dispose()
        my_dlg = Nothing
    End Sub

    ''' <summary>
    ''' Overridden with an empty body, so calling Refresh on this control does not repaint it.
    ''' </summary>
    Public Overrides Sub Refresh()

    End Sub


#End Region

#Region "Private & Subs"
    ''' <summary>
    ''' Maps CurrentIOInState to state 0 to 4 and applies it. The Static locals keep their values
    ''' between calls: OldState is the last applied state, BackColor1 is the colour saved for
    ''' flashing, and CurrentFlash is the flash phase. An exception anywhere, such as comparing a
    ''' non-numeric value, lands in the empty Catch, and the display stays as it was.
    ''' </summary>
    Private Sub UpdateStates()
        Static CurrentFlash As Boolean
        Static BackColor1 As Color
        Static OldState As Short
        If Not Me.DesignMode Then
            Try
                Dim ValIn As Object
                Dim CurrentState As Short
                ValIn = CurrentIOInState
                ' The string "?" is the bad-quality marker from Group_DataChange and forces the
                ' error state. Any other string changes nothing.
                If ValIn.GetType.Name = "String" Then
                    If ValIn = "?" Then
                        CurrentState = 0
                        OldState = 0
                        ChangeStateEv(0, ValIn)

                    End If
                Else
                    ' Starts at 0, so a value that no trigger matches falls to Case Else and shows
                    ' the error state.
                    CurrentState = 0
                    ' Uses half-open ranges with the triggers as ascending lower bounds. With
                    ' triggers 0, 10, 20, 30, the value 15 gives state 2, 35 gives state 4, and -5
                    ' gives state 0.
                    If m_StateBit = EnBitState.RangeType Then
                        If ValIn >= Val(_States1.trigger1) And ValIn < Val(_States1.trigger2) Then
                            CurrentState = 1
                        ElseIf ValIn >= Val(_States1.trigger2) And ValIn < Val(_States1.trigger3) Then
                            CurrentState = 2
                        ElseIf ValIn >= Val(_States1.trigger3) And ValIn < Val(_States1.trigger4) Then
                            CurrentState = 3
                        ElseIf ValIn >= Val(_States1.trigger4) Then
                            CurrentState = 4
                        End If
                    End If

                    ' Takes the first trigger equal to the value. With triggers 0, 1, 2, 3, the
                    ' value 2 gives state 3.
                    If m_StateBit = EnBitState.ValueType Then
                        If ValIn = Val(_States1.trigger1) Then
                            CurrentState = 1
                        ElseIf ValIn = Val(_States1.trigger2) Then
                            CurrentState = 2
                        ElseIf ValIn = Val(_States1.trigger3) Then
                            CurrentState = 3
                        ElseIf ValIn = Val(_States1.trigger4) Then
                            CurrentState = 4
                        End If
                    End If

                    ' Each trigger is a bit number below 17, tested with the mask 2^n. Later tests
                    ' overwrite earlier ones, so the highest state whose bit is set wins. With
                    ' triggers 0, 3, 5, 7 and the value 40 (bits 3 and 5 set), state 2 matches and
                    ' then state 3 does, so the result is 3.
                    If m_StateBit = EnBitState.Bit_In_WordType Then
                        Dim bitValue As Integer
                        Dim intBitIn As Integer

                        If Val(_States1.trigger1) < 17 Then

                            bitValue = Math.Pow(2, _States1.trigger1)

                            intBitIn = ValIn And bitValue
                        Else
                            intBitIn = 0

                        End If

                        ' With inversion, a set bit counts as not matched and a clear bit counts
                        ' as matched, through the mask held in bitValue.
                        If m_StateBitInvert Then
                            If intBitIn <> 0 Then
                                intBitIn = 0
                            Else
                                intBitIn = bitValue
                            End If
                        End If

                        If intBitIn > 0 Then
                            CurrentState = 1

                        End If

                        If Val(_States1.trigger2) < 17 Then
                            bitValue = Math.Pow(2, _States1.trigger2)

                            intBitIn = ValIn And bitValue
                        Else
                            intBitIn = 0

                        End If

                        If m_StateBitInvert Then
                            If intBitIn <> 0 Then
                                intBitIn = 0
                            Else
                                intBitIn = bitValue
                            End If
                        End If

                        If intBitIn > 0 Then
                            CurrentState = 2

                        End If

                        If Val(_States1.trigger3) < 17 Then
                            bitValue = Math.Pow(2, _States1.trigger3)

                            intBitIn = ValIn And bitValue
                        Else
                            intBitIn = 0

                        End If

                        If m_StateBitInvert Then
                            If intBitIn <> 0 Then
                                intBitIn = 0
                            Else
                                intBitIn = bitValue
                            End If
                        End If

                        If intBitIn > 0 Then
                            CurrentState = 3

                        End If


                        If Val(_States1.trigger4) < 17 Then
                            bitValue = Math.Pow(2, _States1.trigger4)

                            intBitIn = ValIn And bitValue
                        Else
                            intBitIn = 0

                        End If

                        If m_StateBitInvert Then
                            If intBitIn <> 0 Then
                                intBitIn = 0
                            Else
                                intBitIn = bitValue
                            End If
                        End If

                        If intBitIn > 0 Then
                            CurrentState = 4

                        End If


                    End If

                    ' Compares the raw value with each trigger without Val, so a Boolean input is
                    ' matched against the triggers as given.
                    If m_StateBit = EnBitState.BooleanType Then

                        If ValIn = _States1.trigger1 Then
                            CurrentState = 1
                        ElseIf ValIn = _States1.trigger2 Then
                            CurrentState = 2
                        ElseIf ValIn = _States1.trigger3 Then
                            CurrentState = 3
                        ElseIf ValIn = _States1.trigger4 Then
                            CurrentState = 4

                        End If


                    End If

                    ' A state is reapplied only when it differs from OldState, so repeated equal
                    ' values do not reset fonts or colours. The error state (Case Else) is applied
                    ' again on every call.
                    Select Case CurrentState
                        Case 1
                            If OldState <> 1 Then
                                ChangeStateEv(1, ValIn)
                                If m_State1Flash Then
                                    StateFlash = True
                                    ' Saved right after ChangeStateEv set the state's colour, so
                                    ' the flash alternates between that colour and the one used
                                    ' below.
                                    BackColor1 = Me.Command1.BackColor
                                Else
                                    StateFlash = False
                                End If

                                OldState = 1
                            End If
                        Case 2
                            If OldState <> 2 Then
                                ChangeStateEv(2, ValIn)
                                If m_State2Flash Then
                                    StateFlash = True
                                    BackColor1 = Me.Command1.BackColor
                                Else
                                    StateFlash = False
                                End If
                                OldState = 2
                            End If
                        Case 3
                            If OldState <> 3 Then
                                ChangeStateEv(3, ValIn)
                                If m_State3Flash Then
                                    StateFlash = True
                                    BackColor1 = Me.Command1.BackColor
                                Else
                                    StateFlash = False
                                End If
                                OldState = 3
                            End If
                        Case 4
                            If OldState <> 4 Then
                                ChangeStateEv(4, ValIn)
                                If m_State4Flash Then
                                    StateFlash = True
                                    BackColor1 = Me.Command1.BackColor

                                Else
                                    StateFlash = False
                                End If
                                OldState = 4
                            End If
                        Case Else
                            ChangeStateEv(0, ValIn)
                            OldState = 0
                            StateFlash = False

                    End Select

                    ' Each call swaps the back colour. One phase uses the settings' BackColor1,
                    ' whatever the current state is, and the other uses the colour saved when the
                    ' flashing state was entered.
                    If StateFlash Then
                        If CurrentFlash Then
                            Me.Command1.BackColor = _States1.BackColor1
                            CurrentFlash = False
                        Else
                            Me.Command1.BackColor = BackColor1
                            CurrentFlash = True

                        End If
                    End If

                    If m_DisplayReturnedValue Then
                        ' Overwrites the state text with the scaled value. For example, the
                        ' pattern "0.0" shows 12.345 as 12.3.
                        Me.Command1.Text = Format(ValIn, m_FormatStr)
                    End If
                End If

               

            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Applies one state to Command1. In image mode it clears the text and sets the background
    ''' image. In text mode it sets text, font and back colour from the matching _States1 fields.
    ''' State 0 in text mode shows "Error" with state 1's font and colour. Any other index changes
    ''' nothing.
    ''' </summary>
    Private Sub ChangeStateEv(ByRef Index As Short, ByRef ResponseValue As Object)
        Select Case Index
            Case 0
                If m_TogglePicStatesEnable Then
                    Command1.Text = ""
                    Command1.BackgroundImage = m_StateErrorPics
                Else
                    If Not (m_DisplayReturnedValue) Then Command1.Text = "Error"
                    Command1.Font = _States1.Font1
                    Command1.BackColor = _States1.BackColor1


                End If

            Case 1
                If m_TogglePicStatesEnable Then
                    Command1.Text = ""
                    Command1.BackgroundImage = _States1.Image1
                Else
                    If Not (m_DisplayReturnedValue) Then Command1.Text = _States1.text1
                    Command1.Font = _States1.Font1
                    Command1.BackColor = _States1.BackColor1
                End If

            Case 2
                If m_TogglePicStatesEnable Then
                    Command1.Text = ""
                    Command1.BackgroundImage = _States1.Image2


                Else
                    If Not (m_DisplayReturnedValue) Then Command1.Text = _States1.text2
                    Command1.Font = _States1.Font2
                    Command1.BackColor = _States1.BackColor2

                End If
            Case 3
                If m_TogglePicStatesEnable Then
                    Command1.Text = ""
                    Command1.BackgroundImage = _States1.Image3
                Else
                    If Not (m_DisplayReturnedValue) Then Command1.Text = _States1.text3
                    Command1.Font = _States1.Font3
                    Command1.BackColor = _States1.BackColor3
                End If

            Case 4
                If m_TogglePicStatesEnable Then
                    Command1.Text = ""
                    Command1.BackgroundImage = _States1.Image4


                Else
                    If Not (m_DisplayReturnedValue) Then Command1.Text = _States1.text4
                    Command1.Font = _States1.Font4
                    Command1.BackColor = _States1.BackColor4

                End If
        End Select
    End Sub

    ''' <summary>
    ''' Sets Command1's text, font, colour and image from the per-state m_State fields, and copies
    ''' the same values into the m_StateIndexed fields. It reads none of the _States1 settings that
    ''' ChangeStateEv uses.
    ''' </summary>
    Private Sub ChangeStateCommand(ByRef Index As Short)
        Select Case Index
            Case 1
                Me.Command1.Text = m_State1Text
                Me.Command1.Font = m_State1Font

                Me.Command1.BackColor = m_State1BackColor
                Me.Command1.Image = m_State1Pics

                m_StateIndexedText = m_State1Text
                m_StateIndexedBackColor = m_State1BackColor
                m_StateIndexedFont = m_State1Font
                m_StateIndexedValue = m_State1Value
                m_StateIndexedFlash = m_State1Flash
                m_StateIndexedPics = m_State1Pics
            Case 2
                Me.Command1.Text = m_State2Text
                Me.Command1.Font = m_State2Font
                Me.Command1.Image = m_State2Pics
                Me.Command1.BackColor = m_State2BackColor
                m_StateIndexedText = m_State2Text
                m_StateIndexedBackColor = m_State2BackColor
                m_StateIndexedFont = m_State2Font
                m_StateIndexedValue = m_State2Value
                m_StateIndexedFlash = m_State2Flash
                m_StateIndexedPics = m_State2Pics
            Case 3
                Me.Command1.Text = m_State3Text
                Me.Command1.Font = m_State3Font
                Me.Command1.BackColor = m_State3BackColor
                Me.Command1.Image = m_State3Pics
                m_StateIndexedText = m_State3Text
                m_StateIndexedBackColor = m_State3BackColor
                m_StateIndexedFont = m_State3Font
                m_StateIndexedValue = m_State3Value
                m_StateIndexedFlash = m_State3Flash
                m_StateIndexedPics = m_State3Pics
            Case 4
                Me.Command1.Text = m_State4Text
                Me.Command1.Font = m_State4Font
                Me.Command1.BackColor = m_State4BackColor
                Me.Command1.Image = m_State4Pics
                m_StateIndexedPics = m_State4Pics
                m_StateIndexedText = m_State4Text
                m_StateIndexedBackColor = m_State4BackColor
                m_StateIndexedFont = m_State4Font
                m_StateIndexedValue = m_State4Value
                m_StateIndexedFlash = m_State4Flash

        End Select

    End Sub

    Private Sub OPCItemChanged()

    End Sub

    ''' <summary>
    ''' Performs one press: it writes the pressed value, or in toggle mode whichever value is not
    ''' currently on the output.
    ''' </summary>
    Private Sub VirtualMouseDown()

        If ProtectOn = -1 Then
            ' DateDiff with DateInterval.Hour counts hour boundaries crossed, not whole hours
            ' elapsed. From 10:59 to 13:00 the result is 3, so writes stop after about two hours.
            If DateDiff(DateInterval.Hour, DemoTime, Now) > 2 Then
                Dim MyErrorString As String = "DEMO TIMED OUT,  please contact Vender: "
                MsgBox(MyErrorString)
                Return
            End If
        End If

        ' Before setup, or with no output item, a press writes nothing.
        If Enabled AndAlso OPC_TagItemOut IsNot Nothing Then
            Dim DataValue As Integer

            If m_ToggleButEnable Then
                ' Compares with the output item's last known Value, so a toggle flips from
                ' whatever the server last reported, not from a local flag.
                If OPC_TagItemOut.Value = m_OutValuePressed Then
                    ' DataValue is an Integer, so the string settings are converted on
                    ' assignment. A non-numeric value throws here, and nothing in this method
                    ' catches it.
                    DataValue = m_OutValueReleased
                Else
                    DataValue = m_OutValuePressed
                End If
            Else
                ' Momentary mode writes the pressed value here. Command1_MouseUp1 writes the
                ' released value.
                DataValue = m_OutValuePressed
            End If

            ' Writes to the output tag through the OPC item, and the call returns once the write
            ' completes. Server errors are not caught here.
            OPC_TagItemOut.Write(DataValue)
        End If

    End Sub

    Private Sub OPCButtonIOEx_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click

    End Sub

    ''' <summary>
    ''' Keeps the child button one pixel smaller than the control. The uncovered edge shows
    ''' BorderColor.
    ''' </summary>
    Private Sub OPCStatesIOn_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Command1.Width = Me.Width - 1
        Command1.Height = Me.Height - 1

    End Sub

    Private Function TextWidth(ByRef Str_Renamed As String) As Single
    End Function

    Private Function TextHeight(ByRef Str_Renamed As String) As Single
    End Function

    ''' <summary>
    ''' Sets a property of _States1 by name through TypeDescriptor. A name that does not exist gives
    ''' Nothing from the lookup, and the SetValue call then throws NullReferenceException.
    ''' </summary>
    Private Sub SetControlProperty(ByVal property_name As String, ByVal value As Object)
        TypeDescriptor.GetProperties(_States1)(property_name).SetValue(_States1, value)

    End Sub

    ''' <summary>
    ''' Passes the control's own click on as mouseClick2. Clicks on Command1 go through the mouse
    ''' handlers instead.
    ''' </summary>
    Private Sub OPCStatesIOn_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Me.Click


        RaiseEvent mouseClick2()


    End Sub

    ''' <summary>
    ''' When a child control is added and no server is chosen yet, the server name is taken from
    ''' OPCserverDefaults.txt, with surrounding whitespace trimmed. The relative path is resolved
    ''' against the current directory. Design mode and run time do the same thing.
    ''' </summary>
    Private Sub OPCStatesIOn_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded

        Try
            If Me.DesignMode Then
                If m_OPCServer = "none" Then
                    If File.Exists("OPCserverDefaults.txt") Then
                        lastServer = My.Computer.FileSystem.ReadAllText("OPCserverDefaults.txt").Trim()
                        m_OPCServer = lastServer
                    End If
                End If
            Else
                If m_OPCServer = "none" Then
                    If File.Exists("OPCserverDefaults.txt") Then
                        lastServer = My.Computer.FileSystem.ReadAllText("OPCserverDefaults.txt").Trim()
                        m_OPCServer = lastServer
                    End If
                End If

            End If
        Catch ex As Exception
            ' A read failure is reported, and the server stays "none".
            MsgBox("no default server  with exception: " & ex.Message, _
               MsgBoxStyle.OkOnly, "OPCInterface Exception")
        End Try


    End Sub
    Private Sub OPCStatesIOn_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved

    End Sub

    ''' <summary>
    ''' Releases the group and the server connection when the window handle goes away.
    ''' </summary>
    Private Sub OPCStatesIOn_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ExitAx()


    End Sub


    Private Sub OPCStatesIOn_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles Me.Invalidated
    End Sub


    ''' <summary>
    ''' Defers OPC setup to the first Timer1 tick, so connection starts after the control has
    ''' loaded.
    ''' </summary>
    Private Sub OPCStatesIOn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Runs the mouse-down path only. In momentary mode no released value follows.
    ''' </summary>
    Public Sub SimulateClick()

        VirtualMouseDown()
    End Sub

   
#End Region

    
#Region "OPC Support routines"

    ''' <summary>
    ''' Creates the one group that all items live in. Its update rate comes from IOScanRateMilliSec.
    ''' If Add fails, the handler shows the server's error text and Group stays Nothing, so the
    ''' following AddItemNew fails and reports it.
    ''' </summary>
    Private Sub AddGroup()
        On Error GoTo ErrorHandler
        Group = Server.OPCGroups.Add()
        Group.UpdateRate = m_IOScanRateMilliSec
        If UseEvents Then
            ' Subscription is what makes the server raise DataChange, so without UseEvents no
            ' values reach the display.
            Group.IsSubscribed = True
        End If
        Group.IsActive = True
        Exit Sub
ErrorHandler:
        MsgBox(Server.GetErrorString(Err.Number))
    End Sub

    ''' <summary>
    ''' Adds the input item and then the output item, with client handles "1" and "2". Adding
    ''' suppresses DataChange during the calls. If the input add throws, the output item is not
    ''' attempted.
    ''' </summary>
    Private Sub AddItemNew()
        Try
            Adding = True
            OPC_TagItemIN = Group.OPCItems.AddItem(m_StateAddressIN, "1")
            OPC_TagItemOut = Group.OPCItems.AddItem(m_StateAddressOUT, "2")
        Catch ex As Exception
            MessageBox.Show("Add item OPC server setup failed with exception: " & ex.Message, "OPCInterface Exception", MessageBoxButtons.OK)
        End Try
        ' Reset outside the Try, so updates resume whether or not the adds succeeded.
        Adding = False
    End Sub

    ''' <summary>
    ''' Collects the output and input items' server handles, so that AddItemNew can add both again.
    ''' The handle and error arrays are 1-based, and element 0 is unused.
    ''' </summary>
    Private Sub OPCRemoveItemsNew()
        ' The loop runs once. Both items are released only when the output item has a non-zero
        ' server handle, so RemoveCount is 0 or 2. Afterwards both item fields are Nothing until
        ' AddItemNew runs again. If the output item is already Nothing, reading its handle throws,
        ' and the Catch reports it.
        Dim ItemCount As Integer = 1
        If Not Group Is Nothing Then
            If Group.OPCItems.Count <> 0 Then
                Try
                    Dim RemoveServerHandles(ItemCount + 1) As Integer
                    Dim RemoveErrors As System.Array
                    Dim RemoveCount As Short = 0
                    For ItemIndex As Short = 1 To ItemCount
                        If OPC_TagItemOut.ServerHandle <> 0 Then
                            RemoveCount += 1
                            RemoveServerHandles(RemoveCount) = OPC_TagItemOut.ServerHandle
                            OPC_TagItemOut = Nothing
                            RemoveCount += 1
                            RemoveServerHandles(RemoveCount) = OPC_TagItemIN.ServerHandle
                            OPC_TagItemIN = Nothing
                        End If
                    Next
                    ' The server fills RemoveErrors with one code per handle, 1-based. A non-zero
                    ' code is reported for each item that could not be removed.
                    Group.OPCItems.Remove(RemoveCount, RemoveServerHandles, RemoveErrors)
                    For ErrorIndex As Short = 1 To RemoveCount
                        If RemoveErrors(ErrorIndex) <> 0 Then
                            MessageBox.Show("OPC server remove item failed with error: " & RemoveErrors(ErrorIndex), "OPC remove item", MessageBoxButtons.OK)
                        End If
                    Next
                Catch ex As Exception
                    MessageBox.Show("OPC server remove items failed with exception: " & ex.Message, "SimpleOPCInterface Exception", MessageBoxButtons.OK)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the group items whose server handles are listed in ItemServerHandles from index 1 to
    ''' ItemCount, skipping zero entries, and reports each per-item error code.
    ''' </summary>
    Private Sub OPCRemoveItems()
        Dim ItemCount As Integer = 1
        If Not Group Is Nothing Then
            If Group.OPCItems.Count <> 0 Then
                Try
                    Dim RemoveServerHandles(ItemCount) As Integer
                    Dim RemoveErrors As System.Array
                    Dim RemoveCount As Short = 0
                    For ItemIndex As Short = 1 To ItemCount
                        If ItemServerHandles(ItemIndex) <> 0 Then
                            RemoveCount += 1
                            RemoveServerHandles(RemoveCount) = ItemServerHandles(ItemIndex)
                        End If
                    Next
                    Group.OPCItems.Remove(RemoveCount, RemoveServerHandles, RemoveErrors)
                    For ErrorIndex As Short = 1 To RemoveCount
                        If RemoveErrors(ErrorIndex) <> 0 Then
                            MessageBox.Show("OPC server remove item failed with error: " & RemoveErrors(ErrorIndex), "OPC remove item", MessageBoxButtons.OK)
                        End If
                    Next
                Catch ex As Exception
                    MessageBox.Show("OPC server remove items failed with exception: " & ex.Message, "SimpleOPCInterface Exception", MessageBoxButtons.OK)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unsubscribes before dropping the group, so no DataChange arrives while the groups are
    ''' removed and the server disconnected. With Server already Nothing, a second call returns at
    ''' once.
    ''' </summary>
    Public Sub ExitAx()
        If Server Is Nothing Then Exit Sub
        If Not Group Is Nothing Then
            Group.IsSubscribed = False
            Group = Nothing
        End If
        Server.OPCGroups.RemoveAll()
        Server.Disconnect()
        Server = Nothing
    End Sub

    ''' <summary>
    ''' At run time it reads the key, connects to the chosen server, creates the group and adds the
    ''' items, in that order. In design mode it only tears down any connection, in the same way as
    ''' ExitAx.
    ''' </summary>
    Private Sub LoadOPC()
        If Not Me.DesignMode Then
            UseEvents = True
            ' Called before connecting, so the two-hour limit counts from connection setup.
            CheckKeycodes()
            ' Stops when no server has been chosen. Group stays Nothing, so Timer1_Tick later
            ' skips the refresh.
            If m_OPCServer = "none" Or m_OPCServer = "" Then
                MsgBox("No OPC Server set, go to controls  properties and set server and items")
                Exit Sub
            End If
            Server = New OPCAutomation.OPCServer
            ' A server that cannot be reached is reported, and no connection is kept.
            Try
                Server.Connect(m_OPCServer, "")
            Catch ex As Exception
                MsgBox("OPC server connect failed with exception: " & ex.Message, MsgBoxStyle.OkOnly, "OPCInterface Exception")
                Server = Nothing
                Exit Sub
            End Try
            ' Default rate for new groups. AddGroup then sets the group's own rate from
            ' IOScanRateMilliSec.
            Server.OPCGroups.DefaultGroupUpdateRate = 200
            AddGroup()
            AddItemNew()
        Else
            If Server Is Nothing Then Exit Sub
            If Not Group Is Nothing Then
                Group.IsSubscribed = False
                Group = Nothing
            End If
            Server.OPCGroups.RemoveAll()
            Server.Disconnect()
            Server = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes DataValue through the output item. It does nothing unless ItemsInServer is True and
    ''' the two-hour limit has not passed, and On Error discards any failure.
    ''' </summary>
    Private Sub AsyncWrite(ByRef DataValue As Object)
        Dim ErrorFlag As Boolean
        Dim TransactionID As Integer
        Dim MyErrorString As String
        Dim NumItems As Integer
        Dim ServerHandles(10) As Integer
        On Error GoTo ErrorHandler
        If Not ItemsInServer Then Exit Sub
        If ProtectOn = -1 Then
            If DateDiff(DateInterval.Hour, DemoTime, Now) > 2 Then
                MyErrorString = "DEMO TIMED OUT,  please contact Vender: "
                MsgBox(MyErrorString)
                Exit Sub
            End If
        End If
        NumItems = 1
        TransactionID = 1958
        ServerHandles(1) = Group.OPCItems.Item(1).ServerHandle
        If Not ErrorFlag Then
            OPC_TagItemOut.Write(DataValue)
        End If
        Exit Sub
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Sends DataValue through the group's AsyncWrite to the first item in the group. A non-numeric
    ''' value is reported and not sent, and other errors are discarded by On Error.
    ''' </summary>
    Private Sub AsyncWriteOLD(ByRef DataValue As Object)
        Dim Errors() As System.Array
        Dim ErrorFlag As Boolean
        Dim TransactionID As Integer
        Dim MyErrorString As String
        Dim NumItems As Integer
        Dim ServerHandles(10) As Integer
        Dim CancelID As Integer
        Dim Values(1) As Object
        On Error GoTo ErrorHandler
        If Not ItemsInServer Then Exit Sub
        If ProtectOn = -1 Then
            If DateDiff(DateInterval.Hour, DemoTime, Now) > 2 Then
                MyErrorString = "DEMO TIMED OUT,  please contact Vender: "
                MsgBox(MyErrorString)
                Exit Sub
            End If
        End If
        NumItems = 1
        TransactionID = 1958
        ServerHandles(1) = Group.OPCItems.Item(1).ServerHandle
        If IsNumeric(DataValue) Then
            Values(1) = DataValue
        Else
            MsgBox("Edit value is not a number, reenter", MsgBoxStyle.OkOnly, "Edit Error")
            ErrorFlag = True
        End If
        If Not ErrorFlag Then
            Group.AsyncWrite(NumItems, ServerHandles, Values, Errors, TransactionID, CancelID)
        End If
        Exit Sub
ErrorHandler:
    End Sub

    ''' <summary>
    ''' Sets ProtectOn from the key in codes.xml and starts the DemoTime clock. A missing file or
    ''' node leaves KeyCode empty, so ProtectOn becomes -1.
    ''' </summary>
    Private Sub CheckKeycodes()
        Dim KeyCode As String = ""
        ReadXmlnew(KeyCode)
        If KeyCode = ProtectCode Then
            ProtectOn = 0
        Else
            ProtectOn = -1
        End If
        DemoTime = Now
    End Sub

    Private Sub ReadXmlnew(ByRef code As String)
        Dim xmlDoc As New XmlDocument()
        ' With no resolver, loading does not fetch external DTDs or entities referenced by
        ' codes.xml.
        xmlDoc.XmlResolver = Nothing
        Try
            ' A missing or malformed file lands in the empty Catch and leaves code unchanged.
            xmlDoc.Load("codes.xml")
            Dim node As XmlNode = xmlDoc.SelectSingleNode("/Keycodes/ButtonOut/command")
            If node IsNot Nothing Then
                code = node.InnerText
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub WriteXMLnew()
        Dim xmlDoc As New XmlDocument()
        xmlDoc.XmlResolver = Nothing
        xmlDoc.Load("codes.xml")
        Dim node As XmlNode = xmlDoc.SelectSingleNode("/Keycodes/ButtonOut/command")
        If node IsNot Nothing Then
            node.ChildNodes(0).InnerText = "61043234"
        End If
        xmlDoc.Save("codes.xml")
    End Sub

    ''' <summary>
    ''' Writes books.xml in the current directory, indented with four spaces, holding one book
    ''' element with a price child.
    ''' </summary>
    Private Sub writexmfiles()
        Dim settings As New XmlWriterSettings()
        settings.Indent = True
        settings.IndentChars = "    "
        Using writer As XmlWriter = XmlWriter.Create("books.xml", settings)
            writer.WriteStartElement("book")
            writer.WriteElementString("price", "19.95")
            writer.WriteEndElement()
            writer.Flush()
        End Using
    End Sub

    Private Sub xpathReadXml()
        Dim Commands(100) As String
        Dim CommandCount As Short
        Dim Index As Short = 0
        Try
            Dim iterator As XPathNodeIterator
            Dim navigator As XPathNavigator
            Dim xpathDoc As XPathDocument
            Using reader As XmlReader = XmlReader.Create("codes.xml")
                xpathDoc = New XPathDocument(reader)
            End Using
            navigator = xpathDoc.CreateNavigator()
            iterator = navigator.Select("/Keycodes/ButtonOut")
            While iterator.MoveNext()
                Commands(Index) = iterator.Current.GetAttribute("command", "")
                iterator.Current.ReplaceSelf("tester")
                Index += 1
            End While
            CommandCount = Index
            navigator.SetValue("test")
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' OPC Automation passes these arrays 1-based, with NumItems entries. Only updates whose client
    ''' handle matches the input or output item are used, and any other handle is ignored.
    ''' </summary>
    Private Sub Group_DataChange(ByVal TransactionID As Integer, ByVal NumItems As Integer, _
           ByRef ClientHandles As System.Array, ByRef ItemValues As System.Array, _
           ByRef Qualities As System.Array, ByRef TimeStamps As System.Array) _
           Handles Group.DataChange

        ' Events that arrive before LoadOPC has enabled them, while items are being added, or
        ' while updates are stopped are dropped and not queued.
        If UseEvents = False Then Exit Sub
        If Adding Then Exit Sub 'do nothing more if add item in progress
        If StopTextUpdate Then Exit Sub 'do not update list if stopped

        For i As Short = 1 To CShort(NumItems)
            'if client handle = handle return by the event for this object ,
            'return event value into the text stream
            If ClientHandles(i) = Me.OPC_TagItemIN.ClientHandle Then
                ' 192 is the OPC "good" quality code. Any other quality stores "?" in place of the
                ' value, and UpdateStates turns that into the error state.
                If Qualities(i) <> 192 Then
                    CurrentIOInState = "?"
                Else
                    ' A Boolean is kept as received, so offset and scale apply to numeric values
                    ' only.
                    If ItemValues(i).GetType.Name = "Boolean" Then
                        Me.CurrentIOInState = ItemValues(i)

                    Else
                        ' For example, with IoOffset -20 and IOScale 0.5, a raw 100 is stored as
                        ' (100 - 20) * 0.5 = 40.
                        Me.CurrentIOInState = (ItemValues(i) + m_InputValueOffset) * m_InputValueScale
                    End If
                End If

                ' Runs for every good or bad update of the input item, which also advances the
                ' flash phase.
                UpdateStates()

            End If

            'if client handle = handle return by the event for this object ,
            'return event value into the text stream
            If OPC_TagItemOut IsNot Nothing AndAlso ClientHandles(i) = Me.OPC_TagItemOut.ClientHandle Then
                ' The output value is stored with the same quality and scaling rules, but the
                ' display is not updated from it.
                If Qualities(i) <> 192 Then
                    CurrentIOOutState = "?"
                Else
                    If ItemValues(i).GetType.Name = "Boolean" Then
                        Me.CurrentIOOutState = ItemValues(i)

                    Else
                        Me.CurrentIOOutState = (ItemValues(i) + m_InputValueOffset) * m_InputValueScale
                    End If
                End If

            End If
        Next

    End Sub


#End Region

#Region "Public"
    ''' <summary>
    ''' Returns the input item's last known Value. Before setup the item is Nothing, and the call
    ''' throws NullReferenceException.
    ''' </summary>
    Public Function ReadValueStatesIO() As Object
        ReadValueStatesIO = OPC_TagItemIN.Value

    End Function

    ''' <summary>
    ''' Writes straight to the input tag, without the two-hour check used on the button paths.
    ''' </summary>
    Public Sub WriteValueStatesIO(ByVal writeValuep As Object)
        OPC_TagItemIN.Write(writeValuep)

    End Sub

    ''' <summary>
    ''' Returns the output item's last known Value. It throws before setup, as ReadValueStatesIO
    ''' does.
    ''' </summary>
    Public Function ReadValueButtonIO() As Object
        ReadValueButtonIO = OPC_TagItemOut.Value

    End Function

    ''' <summary>
    ''' Writes straight to the output tag, without the two-hour check used on the button paths.
    ''' </summary>
    Public Sub WriteValueButtonIO(ByVal writeValuep As Object)
        OPC_TagItemOut.Write(writeValuep)

    End Sub

#End Region


    Private Sub Command1_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseDown
        VirtualMouseDown()
       
    End Sub

    ''' <summary>
    ''' Momentary mode writes the released value on button release. Equal press and release values,
    ''' toggle mode, a disabled button, or a missing output item mean no write happens.
    ''' </summary>
    Private Sub Command1_MouseUp1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Command1.MouseUp
        Dim DataValue As Integer
        If m_OutValuePressed = m_OutValueReleased Then Exit Sub
        If Enabled AndAlso OPC_TagItemOut IsNot Nothing Then
            If Not m_ToggleButEnable Then


                ' Converted to Integer on assignment, so a non-numeric released value throws here.
                DataValue = m_OutValueReleased

                OPC_TagItemOut.Write(DataValue)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Connects and then marks setup done, even if LoadOPC failed. After a failed connection,
    ''' changing a tag property shows the add-item failure message.
    ''' </summary>
    Private Sub DoOPCLoadandSetup()
        Dim OldOPCserver As String
        OldOPCserver = OPCServer
        LoadOPC()

        InitCompleted = True
        If Not Me.DesignMode Then
            ' Shows the error state until the first good input value arrives.
            ChangeStateEv(0, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Timer1 runs once, because its tick disables it. If the button is disabled at that moment,
    ''' setup never runs.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Enabled = False
        If Not Enabled Then Exit Sub
        If Not DoOPCtimerState Then
            DoOPCLoadandSetup()
        End If

        DoOPCtimerState = True

        ' Group is Nothing when the connection or group creation failed, and no refresh is started
        ' then.
        If Not Me.DesignMode AndAlso Group IsNot Nothing Then
            ' Timer3 fires one more second later for the initial refresh, once connected.
            Timer3.Enabled = True
        End If
        

    End Sub

    ''' <summary>
    ''' One-shot, because the tick disables its own timer before refreshing.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Timer3.Enabled = False
        refreshOPC()
    End Sub

    ''' <summary>
    ''' Asks the server to refresh every active item in the group from the device (source 2 is the
    ''' device rather than the cache). The values come back through Group_DataChange. Calling this
    ''' before Group exists throws NullReferenceException.
    ''' </summary>
    Public Sub refreshOPC()
        Dim CancelID As Integer
        Dim NumItems As Integer = 1
        Dim ServerHandles(1) As Integer
        Dim TransactionID As Integer = 1234
        CancelID = 0
        ServerHandles(1) = Group.OPCItems.Item(1).ServerHandle
        Group.AsyncRefresh(2, TransactionID, CancelID)
    End Sub


End Class
