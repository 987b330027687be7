' Shows one OPC DA tag in a text box and writes the user's entries back to the server. At Load, if
' OPCenable is set, LoadOPC connects to the server named by OPCServer. AddGroup then creates a
' subscribed group that updates at IOScanRateMilliSec, and AddItemNew adds an input item and an
' output item. Group_DataChange turns each good input value into text as (raw + IoOffset) *
' IOScale formatted by FormatStr, puts it in Text1 and raises ValueIO. Entries made through the
' keypad, the Enter key or leaving the box go through AsyncWrite, which range-checks and
' inverse-scales them before writing to the output item, while WriteValueIO and WriteValueIOSync
' send values unscaled through the group. InitCompleted holds address and scale changes back until
' Load has run, and ExitAx, called when the handle is destroyed, releases the group and the
' server.
Option Explicit On

Imports System.Windows.Forms
Imports System.IO

''' <summary>
''' The control holds at most one server connection, one group and two items at a time; Server,
''' Group and the two item fields stay Nothing until LoadOPC succeeds, and ExitAx returns them to
''' Nothing.
''' </summary>
Public Class CtOPCTextIOn


#Region "   Events defs for the control"
    ''' <summary>
    ''' Raised from Group_DataChange after Text1 is set, carrying the raw, unscaled value of each
    ''' good-quality update of the input item.
    ''' </summary>
    Public Event ValueIO(ByVal value As Object)
    Public Event EditModeChange()
    Public Event TextChange()
    Public Event TagDescriptionChange()
    Public Event IntervalChange()
    Public Event MinRangeLowChange()
    Public Event OPCioTagNameChange()
    Public Event DataUpdateEnableChange()
    Public Event IoOffsetChange()
    Public Event IOScaleChange()
    Public Event FormatStrChange()
    Public Event LockedChange()
    Public Event EditableChange()
    Public Event MaxRangeHighChange()
    Public Event BackStyleChange()
    Public Event CaptionChange()
    Public Event KeypadEnableChange()
    Public Event OutAddressChange()
    Public Event FontNameChange()
    Public Event BackColorChange()
    Public Event BorderStyleChange()
    Public Event ValueChange()
    Public Event FontChange()
    Public Event FontItalicChange()
    Public Event ForeColorChange()
    Public Event OPCServerChange()
    Public Event BorderColorChange()
    Public Event EnabledChange()
    Public Event FontBoldChange()
    Public Event FontUnderlineChange()
    Public Event FontSizeChange()
    Public Shadows Event Click(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Event DblClick(ByVal Sender As Object, ByVal e As System.EventArgs)
    Public Shadows Event Paint(ByVal Sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
    Public Shadows Event Resize(ByVal Sender As Object, ByVal e As System.EventArgs)
#End Region

    ' local variables
    Dim WriteIOValue As String = ""

    ' setup keypad entry form
    Dim dlgKeyPad As frmKeyPad2

    ' flag to indicate when keypad is being shown
    Dim KPstart As Boolean = False


    ' flag used to determine first entry of textbox
    ' for when there is no underline under the displayned text
    Dim InEditMode As Boolean = False


#Region " PROPERTIES "

#Region "Declare Properties"
    ''' <summary>
    ''' Declared WithEvents so Group_DataChange is bound to whatever group is assigned here;
    ''' assigning Nothing in ExitAx and CleanUpControl also detaches the handler.
    ''' </summary>
    Friend WithEvents Group As OPCAutomation.OPCGroup
#End Region

    ' set default values
    Const m_def_TagDescription = ""
    Const m_def_DataUpdateEnable As Short = 0
    Const m_def_Interval As Short = 1000
    Const m_def_OPCServer = "None"
    Const m_def_EditMode As Short = 0
    Const m_def_MaxRangeHigh As Integer = 65535
    Const m_def_MinRangeLow As Short = 0
    Const m_def_IOTagName As Short = 0
    Const m_def_FormatStr As String = ""
    Const m_def_IOScale As Short = 1
    Const m_def_IoOffset As Short = 0

    'local copies of property variables
    Dim m_BorderWidth As Short = 1
    ''' <summary>
    ''' When True, clicking an editable box opens the keypad dialog; when False, an edit is sent
    ''' only on Enter or when focus leaves the box.
    ''' </summary>
    Dim m_KeypadEnable As Boolean = True
    ''' <summary>
    ''' When True, both AsyncWrite and AsyncWrite1 send the entry as given and skip the numeric
    ''' check; AsyncWrite then also skips scaling and the range limits. SyncWrite ignores this flag
    ''' and accepts numbers only.
    ''' </summary>
    Dim m_StringsAllowed As Boolean = False
    ''' <summary>
    ''' Declared without a value, so it is Nothing until set; the keypad shows the tag name instead
    ''' only while it is Nothing.
    ''' </summary>
    Dim m_TagDescription As String
    ''' <summary>
    ''' Chooses the numeric display path in Group_DataChange: empty and "Pressure" both show the
    ''' scaled, formatted value, and any other text leaves Text1 unchanged for numeric values while
    ''' ValueIO is still raised.
    ''' </summary>
    Dim m_UserFunc1 As String = ""
    Dim m_UserFunc2 As String = ""
    Dim m_UserFunc3 As String = ""
    Dim m_PopUpText As String
    Dim m_DataUpdateEnable As Boolean
    Dim m_Interval As Integer
    ''' <summary>
    ''' Read only by AddGroup, so a change after Load does not alter the update rate of the running
    ''' group.
    ''' </summary>
    Dim m_IOScanRateMilliSec As Integer = 500
    Dim m_EditMode As Boolean
    Dim m_OPCenable As Boolean = True
    ''' <summary>
    ''' MaxRangeHigh and MinRangeLow are display-unit limits; AsyncWrite checks entries against them
    ''' and the keypad receives them as its input limits.
    ''' </summary>
    Dim m_MaxRangeHigh As Single = 99999
    Dim m_MinRangeLow As Single = 0
    Dim m_IOTagName As String
    Dim m_FormatStr As String
    ''' <summary>
    ''' FormatStrStartPos and FormatStrLen take a 1-based slice of string values with Mid in
    ''' Group_DataChange; both must be above zero, otherwise the whole string is shown.
    ''' </summary>
    Dim m_FormatStrStartPos As Short = 0
    Dim m_FormatStrLen As Short = 0
    Dim m_IOScale As Double = 1
    Dim m_IoOffset As Double = 0
    ''' <summary>
    ''' These back IoOffset and IOScale. Display = (raw + offset) * scale, and AsyncWrite sends raw
    ''' = entered / scale - offset. With offset 10 and scale 2, raw 5 shows as 30, and entering 30
    ''' writes 15 - 10 = 5.
    ''' </summary>
    Dim m_InputValueOffset As Double = 0
    Dim m_InputValueScale As Double = 1
    Dim InitCompleted As Boolean = False ' used to allow properties to be set from the startup form, otherwise it errors out

    'compile code
    Const ProtectCode As String = "6713264"
    ''' <summary>
    ''' Starts at 0, so the time check in SyncWrite and AsyncWrite1 runs only after CheckKeycodes
    ''' sets -1; those methods then return without writing once DateDiff in hours from DemoTime
    ''' exceeds 2.
    ''' </summary>
    Public ProtectOn As Short
    Public DemoTime
    Const MAXALARMS As Short = 10
    Const MAXTAGS As Short = 5000

    ''' <summary>
    ''' Browser fills this array from index 1, and TagCountPub counts the valid entries.
    ''' FillTagsFromServerBrowser resets the count but not the array, so entries beyond the count
    ''' can remain from an earlier browse.
    ''' </summary>
    Public TagNamesArrPub(MAXTAGS) As String
    Public TagCountPub As Integer

    'server variables
    Dim DicTagName
    ''' <summary>
    ''' ClientHandleIndex, Taginfo, AlarmTagNamesArr and TagCount are filled only by AddItem and are
    ''' used from index 1 up to MAXALARMS.
    ''' </summary>
    Dim ClientHandleIndex(MAXALARMS) As Integer
    Friend Server As OPCAutomation.OPCServer
    Dim OPC_TagItemOut As OPCAutomation.OPCItem
    Dim OPC_TagItemIn As OPCAutomation.OPCItem
    Dim ItemM As OPCAutomation.OPCItem
    ''' <summary>
    ''' Receives the server handles returned by AddItems in AddItem; OPCRemoveItems reads element 1
    ''' from it.
    ''' </summary>
    Dim ItemServerHandles As Array
    ''' <summary>
    ''' LoadOPC sets this before AddGroup so that the group subscribes; while it is False,
    ''' Group_DataChange returns at once.
    ''' </summary>
    Dim UseEvents As Boolean
    ''' <summary>
    ''' True while AddItem adds and first reads its items, so Group_DataChange ignores updates until
    ''' the Taginfo values are filled.
    ''' </summary>
    Dim Adding As Boolean
    Dim lastAccessPath As String
    Dim lastItemID As String
    ''' <summary>
    ''' Starts from the CommonOPCserver application setting and is replaced by the contents of
    ''' OPCserverDefaults.txt whenever ControlAdded finds that file.
    ''' </summary>
    Dim lastServer As String = My.Settings.CommonOPCserver
    Dim AnOPCServerBrowser As OPCAutomation.OPCBrowser
    Dim AnOPCItemServerHandles() As Integer
    ''' <summary>
    ''' While True, Group_DataChange leaves Text1 alone; the KeyPress handler sets it only for the
    ''' span of its own run.
    ''' </summary>
    Dim StopTextUpdate As Boolean
    ''' <summary>
    ''' Holds the text at the start of an edit (set on click) or the last text AsyncWrite sent.
    ''' AsyncWrite writes only when the new text differs as a string, so "12.50" after "12.5" counts
    ''' as a change.
    ''' </summary>
    Dim OldValue As String
    ''' <summary>
    ''' Set once the items are added; every write method returns at once while it is False, so
    ''' writes before a successful add do nothing.
    ''' </summary>
    Dim ItemsInServer As Boolean
    Dim Taginfo(MAXALARMS) As StrucTagInfo
    Dim TagCount As Integer
    Dim AlarmTagNamesArr(MAXALARMS) As String

    Const m_def_BackColorPressed As Short = 0
    Const m_def_BackColorReleased As Short = 0
    Const m_def_ToggleButEnable As Short = 0
    Const m_def_ToggleONCaption As String = "ON"
    Const m_def_ToggleOFFCaption As String = "OFF"
    Const m_def_ToggleOFFBackColor As Short = 0
    Const m_def_ToggleONBackColor As Short = 0
    Const m_def_Enabled As Boolean = True
    Const m_def_OutAddress As String = "Tag1"
    Const m_def_OutValuePressed As Short = 0
    Const m_def_OutValueReleased As Short = 0
    Const m_def_BackStyle As Short = 0
    Const m_def_BorderStyle As Short = 0
    Const m_def_Caption2 As Short = 0
    Const m_def_Caption3 As Short = 0
    Const m_def_ForeColor As Short = 0
    Const m_def_FontStrikethru As Short = 0
    Const m_def_FontUnderline As Short = 0
    Const m_def_Value As Short = 0
    Const m_def_FontTransparent As Short = 0

    Dim m_State1Pics As System.Drawing.Image
    Dim m_State2Pics As System.Drawing.Image
    Dim m_BackColorPressed As System.Drawing.Color
    Dim m_BackColorReleased As System.Drawing.Color
    ''' <summary>
    ''' ControlAdded replaces this value with the name from OPCserverDefaults.txt only while it
    ''' equals "none" exactly.
    ''' </summary>
    Dim m_OPCServer As String = "none"
    Dim m_toggle_state As Object
    Dim m_captionOldValue As Object
    Dim m_TogglePicStatesEnable As Boolean
    Dim m_ToggleButEnable As Boolean
    Dim m_ToggleONCaption As String
    Dim m_ToggleOFFCaption As String
    Dim m_Enabled As Boolean
    ''' <summary>
    ''' Empty until set; AddItemNew copies the input address into it when it is empty, and from then
    ''' on it no longer follows OPCioTagName.
    ''' </summary>
    Dim m_OutAddress As String = ""
    ''' <summary>
    ''' Backs OPCioTagName and is the address of the input item that Group_DataChange displays.
    ''' </summary>
    Dim m_InAddress As String = ""
    Dim m_OutValuePressed As String
    Dim m_OutValueReleased As String
    Dim m_BackStyle As Short
    Dim m_BorderStyle As Short
    Dim m_Caption2 As Object
    Dim m_Caption3 As Object
    Dim m_ForeColor As System.Drawing.Color
    Dim m_FontStrikethru As Boolean
    Dim m_FontUnderline As Boolean
    Dim m_Value As Integer
    Dim m_FontTransparent As Boolean


#End Region

    ''' <summary>
    ''' The OPC connection is not made here but at Load, after the host form has set the properties.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        startupInit()
    End Sub

    Private Sub startupInit()
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub


#Region "Procedures for reuse"
    ''' <summary>
    ''' Releases the OPC objects in a fixed order: stop group callbacks, drop the group, remove
    ''' every group on the server, then disconnect. With no server it returns at once, so a second
    ''' call does nothing.
    ''' </summary>
    Private Sub CleanUpControl()

        If (Server Is Nothing) Then Exit Sub
        If Not (Group Is Nothing) Then
            Group.IsSubscribed = False
            Group = Nothing
        End If

        Server.OPCGroups.RemoveAll()
        Server.Disconnect()
        Server = Nothing

    End Sub
    Private Sub OPCItemChanged()

    End Sub
    Private Sub VirtualMouseDown()

    End Sub
    Private Sub Command1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)

        VirtualMouseDown()

    End Sub

    Private Sub OPCButtonIOEx_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Click

    End Sub




    ''' <summary>
    ''' Resets the persisted fields to their constant defaults; colors pass through
    ''' ColorTranslator.FromOle because the defaults are OLE color numbers.
    ''' </summary>
    Private Sub UserControl_InitProperties()
        m_FontTransparent = m_def_FontTransparent
        m_ForeColor = System.Drawing.ColorTranslator.FromOle(m_def_ForeColor)
        m_FontStrikethru = m_def_FontStrikethru
        m_FontUnderline = m_def_FontUnderline
        m_Value = m_def_Value
        m_Caption2 = m_def_Caption2
        m_Caption3 = m_def_Caption3
        m_BackStyle = m_def_BackStyle
        m_BorderStyle = m_def_BorderStyle
        m_Enabled = m_def_Enabled

        m_OutAddress = m_def_OutAddress
        m_OutValuePressed = m_def_OutValuePressed
        m_OutValueReleased = m_def_OutValueReleased
        m_ToggleButEnable = m_def_ToggleButEnable
        m_ToggleONCaption = m_def_ToggleONCaption
        m_ToggleOFFCaption = m_def_ToggleOFFCaption

        m_OPCServer = m_def_OPCServer

        m_BackColorReleased = System.Drawing.ColorTranslator.FromOle(m_def_BackColorReleased)
        m_BackColorPressed = System.Drawing.ColorTranslator.FromOle(m_def_BackColorPressed)

    End Sub

    ''' <summary>
    ''' PropBag is late-bound: ReadProperty(name, default) returns the stored value or the default.
    ''' Every field, OPCServer included, is read before the final LoadOPC, so the connection uses
    ''' the restored server name.
    ''' </summary>
    Private Sub UserControl_ReadProperties(ByRef PropBag As Object)
        m_FontTransparent = PropBag.ReadProperty("FontTransparent", m_def_FontTransparent)
        m_ForeColor = System.Drawing.ColorTranslator.FromOle(PropBag.ReadProperty("ForeColor", m_def_ForeColor))
        m_FontStrikethru = PropBag.ReadProperty("FontStrikethru", m_def_FontStrikethru)
        m_FontUnderline = PropBag.ReadProperty("FontUnderline", m_def_FontUnderline)
        m_Value = PropBag.ReadProperty("Value", m_def_Value)
        m_Caption2 = PropBag.ReadProperty("Caption2", m_def_Caption2)
        m_Caption3 = PropBag.ReadProperty("Caption3", m_def_Caption3)
        m_BackStyle = PropBag.ReadProperty("BackStyle", m_def_BackStyle)
        m_BorderStyle = PropBag.ReadProperty("BorderStyle", m_def_BorderStyle)
        m_Enabled = PropBag.ReadProperty("Enabled", True)

        ' The same BorderStyle key also sets the border of the base control, besides m_BorderStyle
        ' above.
        MyBase.BorderStyle = PropBag.ReadProperty("BorderStyle", 0)

        m_OutAddress = PropBag.ReadProperty("OutAddress", m_def_OutAddress)
        m_OutValuePressed = PropBag.ReadProperty("OutValuePressed", m_def_OutValuePressed)
        m_OutValueReleased = PropBag.ReadProperty("OutValueReleased", m_def_OutValueReleased)
        ' The stored BorderColor becomes the control's own background, which is the color the
        ' BorderColor property reads and writes.
        MyBase.BackColor = System.Drawing.ColorTranslator.FromOle(PropBag.ReadProperty("BorderColor", &H8000000F))
        m_ToggleButEnable = PropBag.ReadProperty("ToggleButEnable", m_def_ToggleButEnable)
        m_ToggleONCaption = PropBag.ReadProperty("ToggleONCaption", m_def_ToggleONCaption)
        m_ToggleOFFCaption = PropBag.ReadProperty("ToggleOFFCaption", m_def_ToggleOFFCaption)

        m_OPCServer = PropBag.ReadProperty("OPCServer", m_def_OPCServer)

        m_BackColorReleased = System.Drawing.ColorTranslator.FromOle(PropBag.ReadProperty("BackColorReleased", m_def_BackColorReleased))
        m_BackColorPressed = System.Drawing.ColorTranslator.FromOle(PropBag.ReadProperty("BackColorPressed", m_def_BackColorPressed))

        ' do server stuff
        LoadOPC()

    End Sub
    Private Sub Text1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Text1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Text1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

    End Sub


#Region " PUBLIC "
    ''' <summary>
    ''' Returns the Value currently held by the output item object, unscaled; the output item is
    ''' Nothing until AddItemNew has run, so calling this earlier throws.
    ''' </summary>
    Public Function ReadValueIO() As Object
        Return OPC_TagItemOut.Value
    End Function

    ''' <summary>
    ''' Sends the value as given through Group.AsyncWrite, without the scaling or range check that
    ''' entries typed or keyed into the box get.
    ''' </summary>
    Public Sub WriteValueIO(ByVal writeValuep As Object)
        AsyncWrite1(writeValuep)

    End Sub

    ''' <summary>
    ''' Blocking counterpart of WriteValueIO; errorstr comes back "" when the server accepts the
    ''' value and "error" otherwise.
    ''' </summary>
    Public Sub WriteValueIOSync(ByVal writeValuep As Object, ByRef errorstr As String)

        SyncWrite(writeValuep, errorstr)

    End Sub
#End Region


    ''' <summary>
    ''' Applies the same gates as AsyncWrite1 (items added, time check), then writes one numeric
    ''' value to the output item with Group.SyncWrite and waits for the per-item result.
    ''' </summary>
    Private Sub SyncWrite(ByRef DataValue As Object, ByRef errorstr As String)
        Dim ItemCountS As Integer
        Dim ItemServerErrors As Array
        Dim ValueRefused As Boolean
        Dim TransactionID As Integer
        Dim ItemClientHandles(MAXALARMS) As Integer
        Dim ItemServerArray(1) As Object

        Try

            If ItemsInServer = False Then Exit Sub
            If ProtectOn = -1 Then
                If (DateDiff(DateInterval.Hour, CDate(DemoTime), Now()) > 2) Then
                    errorstr = "DEMO TIMED OUT,  please contact Vender: "
                    MsgBox(errorstr)
                    Exit Sub
                End If
            End If

            ItemCountS = 1
            '*****NOTE must have a hard code value for the ClientHandle*
            TransactionID = 1958
            ' The output item's handle goes in slot 1; with ItemCountS = 1 the server reads only
            ' that slot of each array.
            ItemClientHandles(1) = OPC_TagItemOut.ServerHandle

            If IsNumeric(DataValue) = True Then
                ItemServerArray(ItemCountS) = DataValue

            Else
                MsgBox("Edit value is not a number, reenter", MsgBoxStyle.OkOnly, "Edit Error")
                ValueRefused = True
            End If

            If ValueRefused = False Then
                Call Group.SyncWrite(ItemCountS, ItemClientHandles, ItemServerArray, ItemServerErrors)
            End If
            ' errorstr is "" only when the server reports no error for item 1. A refused value sends
            ' nothing and leaves no server errors to read. Exceptions are swallowed, leaving
            ' errorstr as the caller passed it.
            If (ValueRefused = True OrElse ItemServerErrors(1) <> 0) Then
                errorstr = "error"
            Else
                errorstr = ""
            End If


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Write path for keypad, Enter and focus-leave edits. The caller sets WriteIOValue first; this
    ''' method checks it, inverse-scales it and writes it with OPC_TagItemOut.Write. With scale 0.1
    ''' and offset 0, an entry of 123.4 sends 1234.
    ''' </summary>
    Private Sub AsyncWrite()
        Dim ItemCountS As Integer
        Dim TransactionID As Integer
        Dim ValueRefused As Boolean
        Dim EnteredValue As Double
        Dim ItemClientHandles(MAXALARMS) As Integer
        Dim ItemServerArray(1) As Object
        Dim ServerValue As Double
        Try

            If ItemsInServer = False Then Exit Sub

            ItemCountS = 1
            '*****NOTE must have a hard code value for the ClientHandle*
            TransactionID = 1958
            ItemClientHandles(1) = Group.OPCItems.Item(1).ServerHandle

            If m_StringsAllowed = False Then
                If IsNumeric(WriteIOValue) Then
                    ' Under Option Strict Off, assigning the string to a Double converts it using
                    ' the current culture.
                    EnteredValue = WriteIOValue
                    ' Because the division is in Double, a scale of 0 does not throw here: it
                    ' gives Infinity, or NaN for an entry of 0.
                    ServerValue = (EnteredValue / m_InputValueScale) - m_InputValueOffset
                    ItemServerArray(ItemCountS) = ServerValue

                Else
                    ' A non-numeric entry still reaches the CSng range checks below, which throw;
                    ' the empty Catch then ends the call and nothing is written.
                    MsgBox("Edit value is not a number, reenter", MsgBoxStyle.OkOnly, "Edit Error")
                    ValueRefused = True
                End If

                ' The range check uses the entered text, before the inverse scaling, so
                ' MinRangeLow and MaxRangeHigh are in display units, not raw server units. The
                ' entry is compared as a Single, like the limits, so a limit such as 0.1 accepts 0.1.
                If CSng(WriteIOValue) > m_MaxRangeHigh Then
                    MsgBox("Edit value is higher than MaxRangeHigh property, reenter", MsgBoxStyle.OkOnly, "Edit Error")
                    ValueRefused = True
                End If

                If CSng(WriteIOValue) < m_MinRangeLow Then
                    MsgBox("Edit value is lower than MinRangeLow property, reenter", MsgBoxStyle.OkOnly, "Edit Error")
                    ValueRefused = True
                End If

            Else
                ' With strings allowed, the text goes out unchanged: no numeric check, no scaling
                ' and no range check.
                ValueRefused = False
                ItemServerArray(ItemCountS) = WriteIOValue
            End If

            If ValueRefused = False Then
                ' An unchanged entry sends nothing, and OldValue moves forward only after the
                ' write call returns without an exception.
                If OldValue <> WriteIOValue Then
                    ' The single value is written through the output item object itself rather
                    ' than through the group.
                    OPC_TagItemOut.Write(ItemServerArray(ItemCountS))
                    OldValue = WriteIOValue
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Panel1 is one pixel smaller than the control, so the control's background shows along its
    ''' right and bottom edges, and Text1 sits inside Panel1 with 2 pixels trimmed. A 100 by 20
    ''' control with BorderWidth 1 gives Panel1 99 by 19 and Text1 97 by 17 at (1,1). With
    ''' BorderWidth 0, Text1 is not moved or resized.
    ''' </summary>
    Private Sub CtOPCTextIOn_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize

        Panel1.Width = Me.Width - 1
        Panel1.Height = Me.Height - 1
        If m_BorderWidth > 0 Then
            Text1.Left = m_BorderWidth
            Text1.Top = m_BorderWidth
            Text1.Width = Panel1.Width - 2
            Text1.Height = Panel1.Height - 2
        End If

    End Sub


    ''' <summary>
    ''' Mirrors ReadProperties: each WriteProperty takes a name, a value and a default, and the keys
    ''' must match those in ReadProperties for values to round-trip.
    ''' </summary>
    Private Sub UserControl_WriteProperties(ByRef PropBag As Object)
        PropBag.WriteProperty("FontTransparent", m_FontTransparent, m_def_FontTransparent)
        PropBag.WriteProperty("ForeColor", m_ForeColor, m_def_ForeColor)
        PropBag.WriteProperty("FontStrikethru", m_FontStrikethru, m_def_FontStrikethru)
        PropBag.WriteProperty("FontUnderline", m_FontUnderline, m_def_FontUnderline)
        PropBag.WriteProperty("Value", m_Value, m_def_Value)
        PropBag.WriteProperty("Caption2", m_Caption2, m_def_Caption2)
        PropBag.WriteProperty("Caption3", m_Caption3, m_def_Caption3)
        PropBag.WriteProperty("BackStyle", m_BackStyle, m_def_BackStyle)
        PropBag.WriteProperty("BorderStyle", m_BorderStyle, m_def_BorderStyle)
        PropBag.WriteProperty("Enabled", m_Enabled, True)

        PropBag.WriteProperty("BorderStyle", MyBase.BorderStyle, 0)

        PropBag.WriteProperty("OutAddress", m_OutAddress, m_def_OutAddress)
        PropBag.WriteProperty("OutValuePressed", m_OutValuePressed, m_def_OutValuePressed)
        PropBag.WriteProperty("OutValueReleased", m_OutValueReleased, m_def_OutValueReleased)
        ' Written as an OLE color so that ReadProperties can turn it back into a Color with
        ' FromOle.
        PropBag.WriteProperty("BorderColor", System.Drawing.ColorTranslator.ToOle(MyBase.BackColor), &H8000000F)
        PropBag.WriteProperty("ToggleButEnable", m_ToggleButEnable, m_def_ToggleButEnable)
        PropBag.WriteProperty("ToggleONCaption", m_ToggleONCaption, m_def_ToggleONCaption)
        PropBag.WriteProperty("ToggleOFFCaption", m_ToggleOFFCaption, m_def_ToggleOFFCaption)

        PropBag.WriteProperty("OPCServer", m_OPCServer, m_def_OPCServer)

        PropBag.WriteProperty("BackColorReleased", m_BackColorReleased, m_def_BackColorReleased)
        PropBag.WriteProperty("BackColorPressed", m_BackColorPressed, m_def_BackColorPressed)

    End Sub

#Region " stuff for text display "
    Private Function TextWidth(ByRef Str_Renamed As String) As Single

    End Function

    Private Function TextHeight(ByRef Str_Renamed As String) As Single

    End Function
#End Region


#Region "User functions and properies"
    Public Property StringsAllowed() As Boolean
        Get
            StringsAllowed = m_StringsAllowed
        End Get
        Set(ByVal value As Boolean)
            m_StringsAllowed = value
        End Set
    End Property
    Public Property KeypadEnable() As Boolean
        Get
            KeypadEnable = m_KeypadEnable
        End Get
        Set(ByVal value As Boolean)
            m_KeypadEnable = value
            RaiseEvent KeypadEnableChange()
        End Set
    End Property
    Public Property UserFunc1() As String
        Get
            UserFunc1 = m_UserFunc1
        End Get
        Set(ByVal value As String)
            m_UserFunc1 = value
        End Set
    End Property

    Public Property UserFunc2() As String
        Get
            UserFunc2 = m_UserFunc2
        End Get
        Set(ByVal value As String)
            m_UserFunc2 = value
        End Set
    End Property

    Public Property UserFunc3() As String
        Get
            UserFunc3 = m_UserFunc3
        End Get
        Set(ByVal value As String)
            m_UserFunc3 = value
        End Set
    End Property

    Public Property BackStyle() As Short
        Get
            BackStyle = m_BackStyle
        End Get
        Set(ByVal Value As Short)
            m_BackStyle = value ' New Value
            RaiseEvent BackStyleChange()
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the designer. The getter reports Text1's color, but the setter only raises
    ''' ForeColorChange; the text color is changed through ForeColorText.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Overrides Property ForeColor() As System.Drawing.Color
        Get
            ForeColor = Text1.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            RaiseEvent ForeColorChange()
        End Set
    End Property
    Public Property ForeColorText() As System.Drawing.Color
        Get
            ForeColorText = Text1.ForeColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Text1.ForeColor = value
            RaiseEvent ForeColorChange()
        End Set
    End Property

    ''' <summary>
    ''' Only stored and reported through ValueChange; the displayed value comes from
    ''' Group_DataChange, not from this property.
    ''' </summary>
    Private Property Value() As Integer
        Get
            Value = m_Value
        End Get
        Set(ByVal Value As Integer)
            m_Value = value
            RaiseEvent ValueChange()
        End Set
    End Property

    ''' <summary>
    ''' Hidden from the designer. The getter reports Text1's background, but the setter only raises
    ''' BackColorChange; BackColorTextBox changes the color.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Overrides Property BackColor() As System.Drawing.Color
        Get
            BackColor = Text1.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            RaiseEvent BackColorChange()
        End Set
    End Property

    Public Property BackColorTextBox() As System.Drawing.Color
        Get
           BackColorTextBox = Text1.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Text1.BackColor = value
            RaiseEvent BackColorChange()
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the designer. The getter reports Text1's font, but the setter only raises
    ''' FontChange; FontText changes the font.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Overrides Property Font() As System.Drawing.Font
        Get
            Font = Text1.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            RaiseEvent FontChange()
        End Set
    End Property
    Public Property FontText() As System.Drawing.Font
        Get
            FontText = Text1.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            Text1.Font = value
            RaiseEvent FontChange()
        End Set
    End Property
    ''' <summary>
    ''' Shadows the base property and maps onto Text1. The Short converts to the BorderStyle enum,
    ''' so 0, 1 and 2 give None, FixedSingle and Fixed3D.
    ''' </summary>
    Public Shadows Property BorderStyle() As Short
        Get
            BorderStyle = Text1.BorderStyle
        End Get
        Set(ByVal value As Short)
            Text1.BorderStyle = value
            RaiseEvent BorderStyleChange()
        End Set
    End Property
    ''' <summary>
    ''' Read only by the Resize handler, so a new width shows after the next resize.
    ''' </summary>
    Public Property BorderWidth() As Short
        Get
            BorderWidth = m_BorderWidth
        End Get
        Set(ByVal value As Short)
            m_BorderWidth = value
        End Set
    End Property


    ''' <summary>
    ''' Address of the input item. At run time after Load, setting it removes both items and adds
    ''' them again, so the output item is re-added too; in the designer or before Load it is only
    ''' stored, and LoadOPC uses it later.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
    System.ComponentModel.Editor(GetType(PropItemEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.Category("OPC")> _
     Public Property OPCioTagName() As String
        Get
            OPCioTagName = m_InAddress
        End Get
        Set(ByVal Value As String)
            m_InAddress = Value ' New Value
            If DesignMode = False Then
                If InitCompleted = True Then
                    OPCRemoveItemsNew()
                    AddItemNew()
                End If
            End If
            RaiseEvent OPCioTagNameChange()
        End Set
    End Property
    '
    <System.ComponentModel.Editor(GetType(PropItemEditor), _
    GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.Browsable(True), _
    System.ComponentModel.Category("OPC")> _
    Public Property OPCioTagNameOut() As String
        Get
            OPCioTagNameOut = m_OutAddress
        End Get
        Set(ByVal Value As String)
            ' Uses the same remove-and-add sequence as OPCioTagName and raises OPCioTagNameChange,
            ' not OutAddressChange.
            m_OutAddress = Value ' New Value
            If DesignMode = False Then
                If InitCompleted = True Then
                    OPCRemoveItemsNew()
                    AddItemNew()
                End If
            End If
            RaiseEvent OPCioTagNameChange()
        End Set
    End Property

    ''' <summary>
    ''' Format style applied to numeric display values in Group_DataChange and in the IOScale and
    ''' IoOffset setters; when it is empty or unset, Format gives the number's general form.
    ''' </summary>
    Public Property FormatStr() As String
        Get
            FormatStr = m_FormatStr
        End Get
        Set(ByVal Value As String)
            m_FormatStr = Value
            RaiseEvent FormatStrChange()
        End Set
    End Property

    Public Property FormatStrStartPos() As Short
        Get
            FormatStrStartPos = m_FormatStrStartPos
        End Get
        Set(ByVal Value As Short)
            m_FormatStrStartPos = Value ' New Value
        End Set
    End Property

    Public Property FormatStrLen() As Short
        Get
            FormatStrLen = m_FormatStrLen
        End Get
        Set(ByVal Value As Short)
            m_FormatStrLen = Value ' New Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by m_InputValueScale, the factor that Group_DataChange multiplies by and AsyncWrite
    ''' divides by.
    ''' </summary>
    <System.ComponentModel.Category("OPC")> _
    Public Property IOScale() As Double
        Get
            IOScale = m_InputValueScale
        End Get
        Set(ByVal Value As Double)
            m_InputValueScale = Value
            If DesignMode = False Then
                If InitCompleted = True Then
                    ' After Load, changing the scale redraws the current value at once, without
                    ' waiting for the next DataChange. Boolean values are shown unscaled, as there.
                    If OPC_TagItemIn IsNot Nothing AndAlso TypeName(OPC_TagItemIn.Value) <> "Boolean" Then
                        If IsNumeric(OPC_TagItemIn.Value) Then
                            Dim v As Double
                            ' With raw 1234, offset 0 and a new scale of 0.1, v is 123.4, and a
                            ' FormatStr of "0.0" shows 123.4.
                            v = (OPC_TagItemIn.Value + m_InputValueOffset) * m_InputValueScale
                            Text1.Text = Format(v, m_FormatStr)
                        End If

                    End If
                End If
            End If

        End Set
    End Property


    ''' <summary>
    ''' Added to the raw value before scaling and subtracted after the division on writes; the
    ''' setter redraws the value as IOScale's setter does.
    ''' </summary>
    <System.ComponentModel.Category("OPC")> _
    Public Property IoOffset() As Double

        Get
            IoOffset = m_InputValueOffset
        End Get
        Set(ByVal Value As Double)
            m_InputValueOffset = Value
            If DesignMode = False Then
                If InitCompleted = True Then
                    If OPC_TagItemIn IsNot Nothing AndAlso TypeName(OPC_TagItemIn.Value) <> "Boolean" Then
                        If IsNumeric(OPC_TagItemIn.Value) Then
                            Dim v As Double
                            v = (OPC_TagItemIn.Value + m_InputValueOffset) * m_InputValueScale
                            Text1.Text = Format(v, m_FormatStr)
                        End If

                    End If
                End If
            End If
        End Set
    End Property


    ''' <summary>
    ''' Writing this changes only the displayed text; nothing is sent to the server, and the next
    ''' good DataChange overwrites it.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Text = Text1.Text
        End Get
        Set(ByVal Value As String)
            Text1.Text = Value ' New Value
            RaiseEvent TextChange()
        End Set
    End Property

    Public Property Textalign() As HorizontalAlignment
        Get
            Textalign = Text1.TextAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            Text1.TextAlign = Value ' New Value
        End Set
    End Property

    ''' <summary>
    ''' When True, a click raises mouseClick2 instead of starting an edit, and Enter sends nothing.
    ''' </summary>
    Public Property ReadOnlyIO() As Boolean
        Get
            ReadOnlyIO = Text1.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            Text1.ReadOnly = value ' New Value
            RaiseEvent EditableChange()
        End Set
    End Property
    Public Shadows Property Enabled() As Boolean
        Get
            Enabled = Text1.Enabled
        End Get
        Set(ByVal Value As Boolean)
            Text1.Enabled = Value ' New Value
            RaiseEvent EnabledChange()
        End Set
    End Property
    Public Property MaxRangeHigh() As Single
        Get
            MaxRangeHigh = m_MaxRangeHigh
        End Get
        Set(ByVal Value As Single)
            m_MaxRangeHigh = Value
            RaiseEvent MaxRangeHighChange()
        End Set
    End Property
    <System.ComponentModel.Description("item minimum range value")> _
    Public Property MinRangeLow() As Single
        Get
            MinRangeLow = m_MinRangeLow
        End Get
        Set(ByVal Value As Single)
            m_MinRangeLow = Value
            RaiseEvent MinRangeLowChange()
        End Set
    End Property

    ''' <summary>
    ''' Read only at Load; when False, LoadOPC is skipped, the control stays unconnected and every
    ''' write returns early.
    ''' </summary>
    Public Property OPCenable() As Boolean
        Get
            OPCenable = m_OPCenable
        End Get
        Set(ByVal value As Boolean)
            m_OPCenable = value
        End Set
    End Property
    Private Property EditMode() As Boolean
        Get
            EditMode = m_EditMode
        End Get
        Set(ByVal Value As Boolean)
            m_EditMode = Value
            RaiseEvent EditModeChange()
        End Set
    End Property
    <System.ComponentModel.Category("OPC"), _
    System.ComponentModel.DisplayName("IOScanRate millisec"), _
    System.ComponentModel.Description("OPC tag scan rate in milli seconds")> _
    Public Property IOScanRateMilliSec() As Integer
        Get
            IOScanRateMilliSec = m_IOScanRateMilliSec
        End Get
        Set(ByVal Value As Integer)
            m_IOScanRateMilliSec = Value
        End Set
    End Property
    ''' <summary>
    ''' Switches the group on or off, and an inactive group sends no DataChange, so the display
    ''' freezes. Before Load or after ExitAx there is no group and only the flag changes; AddGroup
    ''' activates the group whatever this flag says.
    ''' </summary>
    Public Property DataUpdateEnable() As Boolean
        Get
            DataUpdateEnable = m_DataUpdateEnable
        End Get
        Set(ByVal Value As Boolean)
            m_DataUpdateEnable = Value
            RaiseEvent DataUpdateEnableChange()
            ActivateGroup(m_DataUpdateEnable)

        End Set
    End Property

    Public Property TagDescription() As String
        Get
            TagDescription = m_TagDescription
        End Get
        Set(ByVal Value As String)
            m_TagDescription = Value
            RaiseEvent TagDescriptionChange()
        End Set
    End Property

    Public Property PopUpText() As String
        Get
            PopUpText = m_PopUpText
        End Get
        Set(ByVal Value As String)
            m_PopUpText = Value
        End Set
    End Property

    ''' <summary>
    ''' Colors both the control background and Panel1, the frame around Text1.
    ''' </summary>
    Public Property BorderColor() As System.Drawing.Color
        Get
            BorderColor = MyBase.BackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            MyBase.BackColor = Value
            Panel1.BackColor = Value

            RaiseEvent BorderColorChange()
        End Set
    End Property


    ''' <summary>
    ''' Only stored; the connection uses it at the next LoadOPC, so a change after Load does not
    ''' reconnect.
    ''' </summary>
    <System.ComponentModel.Browsable(True), _
     System.ComponentModel.Editor(GetType(SelectedEditor), _
     GetType(System.Drawing.Design.UITypeEditor)), _
     System.ComponentModel.Category("OPC")> _
    Public Property OPCServer() As String
        Get
            OPCServer = m_OPCServer
        End Get
        Set(ByVal Value As String)
            m_OPCServer = Value
            RaiseEvent OPCServerChange()
        End Set
    End Property
#End Region

#Region "Users methods"
    Private Sub Size_Renamed(ByRef Width As Single, ByRef Height As Single)

    End Sub

    ''' <summary>
    ''' Shows the about dialog modally and disposes it once the user closes it.
    ''' </summary>
    Public Overloads Sub ShowAboutBox()
        Dim AboutForm As New dlgAbout
        AboutForm.ShowDialog()
        AboutForm.Close()
        AboutForm.Dispose()
        AboutForm = Nothing
    End Sub
#End Region

#Region "Members"
    Public Overrides Sub Refresh()

    End Sub
#End Region

    ''' <summary>
    ''' Needs a connected Server. The group's UpdateRate replaces the server default set in LoadOPC,
    ''' so IOScanRateMilliSec, 500 by default, sets how often DataChange can arrive. On error it
    ''' shows the server's text for the error number.
    ''' </summary>
    Private Sub AddGroup()

        On Error GoTo AddGroup_Error

        Group = Server.OPCGroups.Add()

        ' set update rate
        Group.UpdateRate = m_IOScanRateMilliSec

        ' enable asynch reads
        If UseEvents = True Then
            Group.IsSubscribed = True
        End If

        ' turn on the group
        Group.IsActive = True

        Exit Sub

AddGroup_Error:
        MsgBox(Server.GetErrorString(Err.Number))

    End Sub
    ''' <summary>
    ''' Needs Group. It adds the input item and then the output item even when both addresses are
    ''' the same, so two items with separate server handles can refer to one tag.
    ''' </summary>
    Private Sub AddItemNew()
        Try
            ' Client handles "1" and "2" tell input and output apart in DataChange. The input item
            ' is added first, so it is group item 1.
            OPC_TagItemIn = Group.OPCItems.AddItem(m_InAddress, "1")

            If m_OutAddress = "" Then
                m_OutAddress = m_InAddress
            Else
            End If

            OPC_TagItemOut = Group.OPCItems.AddItem(m_OutAddress, "2")

            ' Set only after both adds succeed; an exception leaves it unchanged and is shown in a
            ' message box.
            ItemsInServer = True

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Add item OPC server setup failed with exception: " + ex.Message, "OPCInterface Exception", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the single output address another way: it validates the address, adds it with
    ''' AddItems, records its handles in Taginfo and ClientHandleIndex, maps the name to its
    ''' position in DicTagName, then reads the first value with a group SyncRead and a per-item
    ''' Read.
    ''' </summary>
    Private Sub AddItem()
        Dim ItemCountS As Integer
        Dim ItemServerErrors As Array, Errors As Array
        Dim OPCItem As OPCAutomation.OPCItem
        Dim QualityArr As Array, TimeStampArr As Array
        Dim TagNames() As String
        Dim Descriptors() As String
        Dim TagTypes() As String
        Dim ReqDataTypes() As Integer
        Dim ReqAccessRights() As Short
        Dim i As Integer
        Dim ServerH As Integer
        Dim S As String
        Dim TagKey As String
        Dim GoodTagCount As Integer
        Dim BadTagCount As Integer
        Try
            DicTagName = CreateObject("Scripting.Dictionary", "")
            ReDim TagNames(MAXALARMS)
            ReDim Descriptors(MAXALARMS)
            ReDim TagTypes(1)
            ReDim ReqDataTypes(4)
            ReDim ReqAccessRights(1)

            If m_OutAddress <> "" Then
                TagNames(1) = m_OutAddress
                TagTypes(1) = ""
                ReqAccessRights(1) = 0
                'just check to see if input address is there
                Group.OPCItems.Validate(1, TagNames, Errors, ReqAccessRights, TagTypes)
                If Errors(1) = 0 Then
                    ItemCountS = ItemCountS + 1
                    Descriptors(ItemCountS) = m_OutAddress
                    Taginfo(ItemCountS).TagName = m_OutAddress
                    ' ReqDataTypes is the array passed to AddItems in the client-handle position,
                    ' and the loops below read it back as ClientHandle; its only entry is 1.
                    ReqDataTypes(ItemCountS) = 1
                Else
                    'tag not there
                End If
            End If


            ReDim TagTypes(ItemCountS)
            ReDim ReqAccessRights(ItemCountS)
            For i = 1 To ItemCountS
                TagTypes(i) = ""
                ReqAccessRights(i) = 0
            Next
            Adding = True
            '-------------------------------------------------------
            Group.OPCItems.AddItems(ItemCountS, Descriptors, ReqDataTypes, ItemServerHandles, Errors, ReqAccessRights, TagTypes)
            '----------------------------------------------------

            If Errors(1) <> 0 Then
                ' If the first item failed, nothing is recorded, Adding stays True and
                ' ItemsInServer is not set.
                Exit Sub
            End If

            ' assign returned server handles to global variable
            BadTagCount = TagCount
            ' TagCount carries over between calls, so each call appends after the entries of
            ' earlier calls.
            For i = 1 To ItemCountS
                TagCount = TagCount + 1
                ServerH = TagCount

                Taginfo(ServerH).ServerHandle = ItemServerHandles(i)
                Taginfo(ServerH).ClientHandle = ReqDataTypes(i)
                ClientHandleIndex(ReqDataTypes(i)) = ServerH
                AlarmTagNamesArr(i) = Descriptors(i)
            Next

            ' assign Dictionary to match the client handle to the array values
            S = ""
            GoodTagCount = 0
            For i = 1 To ItemCountS
                GoodTagCount = GoodTagCount + 1
                S = Descriptors(i)
                TagKey = S

                DicTagName.Add(S, GoodTagCount)
                If Err.Number <> 0 Then
                    DicTagName.Item(TagKey) = GoodTagCount
                End If
            Next

            ' Get current values
            For i = 1 To ItemCountS
            Next

            ' read tags attached to items added to group
            Call Group.SyncRead(1, ItemCountS, ItemServerHandles, ItemServerErrors, Errors, QualityArr, TimeStampArr)

            ' make up return array for value and quality
            For i = 1 To ItemCountS
                OPCItem = Group.OPCItems.GetOPCItem(ItemServerHandles(i))
                Call OPCItem.Read(1)
                ' Values whose VarType code is below 100 are kept; larger codes, such as those of
                ' arrays, are skipped.
                If VarType(OPCItem.Value) < 100 Then
                    Taginfo(ReqDataTypes(i)).Value = OPCItem.Value
                    Taginfo(ReqDataTypes(i)).Quality = OPCItem.Quality
                    Taginfo(ReqDataTypes(i)).TimeStamp = OPCItem.TimeStamp
                End If
            Next

            Adding = False
            OPCItem = Nothing
            ItemsInServer = True

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("Add item OPC server setup failed with exception: " + ex.Message, "OPCInterface Exception", MessageBoxButtons.OK)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the current input and output items in one Remove call before AddItemNew adds new
    ''' ones. The loop runs once because result is 1; both handles are taken only when the output
    ''' item's handle is nonzero, and both item references are cleared. Each per-handle error is
    ''' shown in its own message.
    ''' </summary>
    Private Sub OPCRemoveItemsNew()
        Dim RemoveCnt As Short
        Dim RemoveHandles() As Integer
        Dim Errors As Array
        Dim result As Integer
        Dim i As Short

        result = 1


        If Not Group Is Nothing Then
            If Group.OPCItems.Count <> 0 Then

                Try
                    ReDim RemoveHandles(result + 1)
                    RemoveCnt = 0
                    For i = 1 To CShort(result)
                        If OPC_TagItemOut.ServerHandle <> 0 Then
                            RemoveCnt = RemoveCnt + 1
                            RemoveHandles(RemoveCnt) = OPC_TagItemOut.ServerHandle
                            RemoveCnt = RemoveCnt + 1
                            RemoveHandles(RemoveCnt) = OPC_TagItemIn.ServerHandle
                            OPC_TagItemOut = Nothing
                            OPC_TagItemIn = Nothing
                        End If
                    Next
                    Call Group.OPCItems.Remove(RemoveCnt, RemoveHandles, Errors)
                    For i = 1 To RemoveCnt
                        If Errors(i) <> 0 Then
                            System.Windows.Forms.MessageBox.Show("OPC server remove item failed with error: " & Errors(i), "OPC remove item", MessageBoxButtons.OK)
                        End If
                    Next i
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show("OPC server remove items failed with exception: " + ex.Message, "SimpleOPCInterface Exception", MessageBoxButtons.OK)
                Finally
                End Try
            End If
        End If

    End Sub
    ''' <summary>
    ''' Counterpart of AddItem: removes the item whose handle AddItem stored in
    ''' ItemServerHandles(1), and skips a zero handle.
    ''' </summary>
    Private Sub OPCRemoveItems()
        ' Removes the OPC items from the OPC group given items in the alarm array
        Dim RemoveCnt As Short
        Dim RemoveHandles() As Integer
        Dim Errors As Array
        Dim result As Integer
        Dim i As Short

        result = 1


        If Not Group Is Nothing Then
            If Group.OPCItems.Count <> 0 Then

                Try
                    ReDim RemoveHandles(result)
                    RemoveCnt = 0
                    For i = 1 To CShort(result)
                        If ItemServerHandles(i) <> 0 Then
                            RemoveCnt = RemoveCnt + 1
                            RemoveHandles(RemoveCnt) = ItemServerHandles(i)
                        End If
                    Next
                    Call Group.OPCItems.Remove(RemoveCnt, RemoveHandles, Errors)
                    For i = 1 To RemoveCnt
                        If Errors(i) <> 0 Then
                            System.Windows.Forms.MessageBox.Show("OPC server remove item failed with error: " & Errors(i), "OPC remove item", MessageBoxButtons.OK)
                        End If
                    Next i
                Catch ex As Exception
                    System.Windows.Forms.MessageBox.Show("OPC server remove items failed with exception: " + ex.Message, "SimpleOPCInterface Exception", MessageBoxButtons.OK)
                Finally
                End Try
            End If
        End If

    End Sub

    ' This sub sets the active state of the OPC Group
    Private Sub ActivateGroup(ByRef ActiveState As Boolean)

        ' No group exists before LoadOPC or after ExitAx, and then the call does nothing.
        If Not IsNothing(Group) Then
            Group.IsActive = ActiveState
        End If

    End Sub


    ''' <summary>
    ''' Same teardown as CleanUpControl, public so a host can release the server itself;
    ''' HandleDestroyed also calls it.
    ''' </summary>
    Public Sub ExitAx()
        If (Server Is Nothing) Then Exit Sub
        If Not (Group Is Nothing) Then
            Group.IsSubscribed = False
            Group = Nothing
        End If

        Server.OPCGroups.RemoveAll()
        Server.Disconnect()
        Server = Nothing

    End Sub
    ''' <summary>
    ''' Walks the server's address space depth first. At the root, leaves are stored under their own
    ''' names. For each branch it moves down, stores that branch's leaves with the path prefix,
    ''' recurses when there are sub-branches and moves back up. So root leaf Tag1 is stored as Tag1,
    ''' and leaf Speed of root branch Line1 as Line1.Speed.
    ''' </summary>
    Private Sub Browser(ByRef bNodeName As String)
        Dim x As Short
        Dim branchName As String, leafName As String, tagNam As String
        Dim i As Short, y As Short
        Dim CurrentOrganization As Integer, CurrentFilter As String
        Dim tagarrt() As String
        Dim length As Short
        CurrentOrganization = AnOPCServerBrowser.Organization() ' current organization

        CurrentFilter = AnOPCServerBrowser.Filter()

        ReDim tagarrt(2)

        ' extract only leaf (tag) names; those at the root keep their own name

        If bNodeName = "root" Then
            AnOPCServerBrowser.ShowLeafs()
            For x = 1 To AnOPCServerBrowser.Count
                TagCountPub = TagCountPub + 1
                ' The array doubles on overflow: when TagCountPub reaches 5001, the array, sized 0
                ' to 5000, grows to 0 to 10002 with its contents kept.
                If TagCountPub > UBound(TagNamesArrPub) Then ReDim Preserve TagNamesArrPub(2 * TagCountPub)
                TagNamesArrPub(TagCountPub) = AnOPCServerBrowser.Item(x)
            Next x
        End If
        AnOPCServerBrowser.ShowBranches()
        length = AnOPCServerBrowser.Count
        For i = 1 To length
            ' The listing is set back to branches on every pass, because MoveDown, ShowLeafs and
            ' the recursive call change what Item(i) returns.
            AnOPCServerBrowser.ShowBranches()
            branchName = AnOPCServerBrowser.Item(i)
            tagNam = AnOPCServerBrowser.Item(i)

            AnOPCServerBrowser.MoveDown(AnOPCServerBrowser.Item(i))
            AnOPCServerBrowser.ShowLeafs()
            y = AnOPCServerBrowser.Count

            For x = 1 To y ' here we get the names of the leafs
                leafName = AnOPCServerBrowser.Item(x)
                Dim tagnamex As String
                If bNodeName <> "root" Then
                    ' bNodeName is the full path of the parent branch. A leaf Speed under branch
                    ' Motor under branch Line1 becomes "Line1.Motor.Speed", and higher branches
                    ' come before Line1.
                    tagnamex = bNodeName & "." & tagNam & "." & leafName
                Else
                    tagnamex = tagNam & "." & leafName
                End If
                TagCountPub = TagCountPub + 1
                ' Names are stored from index 1; the array grows past MAXTAGS (5000) when needed.
                If TagCountPub > UBound(TagNamesArrPub) Then ReDim Preserve TagNamesArrPub(2 * TagCountPub)
                TagNamesArrPub(TagCountPub) = tagnamex
            Next x
            AnOPCServerBrowser.ShowBranches()
            
            ' Counts the sub-branches of the current branch. The For bound above was fixed when
            ' the loop began, so reusing length here does not change how many branches are
            ' visited.
            length = AnOPCServerBrowser.Count

            If length > 0 Then

                ' Passes the full dotted path of this branch, so the recursive call can prefix
                ' every deeper leaf with it.
                Call Browser(If(bNodeName <> "root", bNodeName & "." & tagNam, tagNam))
            Else
            End If

            ' Returns to the parent after each branch so that Item(i) on the next pass indexes the
            ' parent's branches again.
            AnOPCServerBrowser.MoveUp()

        Next i

    End Sub
    ''' <summary>
    ''' Needs a connected Server, which exists only after LoadOPC has run at run time. Each call
    ''' makes a new browser and restarts the count at 0.
    ''' </summary>
    Sub FillTagsFromServerBrowser()

        AnOPCServerBrowser = Nothing
        AnOPCServerBrowser = Server.CreateBrowser

        AnOPCServerBrowser.MoveToRoot()
        TagCountPub = 0
        Call Browser("root")
    End Sub
    ''' <summary>
    ''' At run time it connects to m_OPCServer, creates the group and adds the items, in that order
    ''' because AddItemNew needs Group. In the designer it instead tears down any existing
    ''' connection. An empty OPCServer shows a prompt and connects nothing.
    ''' </summary>
    Private Sub LoadOPC()

        If OPCServer = "" Then
            MsgBox("No OPC server selected, goto browse OPC servers and select one")
            Exit Sub
        End If

        Try

            If Not MyBase.DesignMode = True Then
                UseEvents = True
                Server = New OPCAutomation.OPCServer
                Server.Connect(m_OPCServer, "")
                ' This is only the server default; AddGroup then gives this group its own rate.
                Server.OPCGroups.DefaultGroupUpdateRate = 200
                '  return item types handle
                AddGroup()
              
                AddItemNew()


            Else
                If (Server Is Nothing) Then Exit Sub
                If Not (Group Is Nothing) Then
                    Group.IsSubscribed = False
                    Group = Nothing
                End If

                Server.OPCGroups.RemoveAll()
                Server.Disconnect()
                Server = Nothing

            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(" OPC server  failed with exception: " + ex.Message, "OPCInterface Exception", MessageBoxButtons.OK)
            ' A server that failed to connect is not kept, so ExitAx has nothing to close.
            Server = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Asynchronous group write of one value to the output item; the call returns before the server
    ''' finishes, so only errors raised during the call itself show here. TransactionID tags the
    ''' request, and CancelID receives the id that a cancel would use.
    ''' </summary>
    Private Sub AsyncWrite1(ByRef DataValue As Object)
        Dim ItemCountS As Integer
        Dim CancelID As Integer
        Dim ItemServerErrors As Array
        Dim TransactionID As Integer
        Dim ValueRefused As Boolean
        Dim ItemClientHandles(MAXALARMS) As Integer
        Dim ItemServerArray(1) As Object
        Try

            If ItemsInServer = False Then Exit Sub

            If ProtectOn = -1 Then
                If (DateDiff(DateInterval.Hour, CDate(DemoTime), Now()) > 2) Then
                    Dim smsg As String = "DEMO TIMED OUT,  please contact Vender: "
                    MsgBox(smsg)
                    Exit Sub
                End If
            End If


            ItemCountS = 1
            '*****NOTE must have a hard code value for the ClientHandle*
            TransactionID = 1958
            ' The out item, which AddItemNew makes the in item's twin when OPCioTagNameOut is
            ' empty. The array is 1-based, as OPC Automation expects, and element 0 is unused.
            ItemClientHandles(1) = OPC_TagItemOut.ServerHandle

            If m_StringsAllowed = False Then
                If IsNumeric(DataValue) Then
                    ItemServerArray(ItemCountS) = DataValue

                Else
                    MsgBox("Edit value is not a number, reenter", MsgBoxStyle.OkOnly, "Edit Error")
                    ValueRefused = True
                End If
            Else
                ValueRefused = False
                ItemServerArray(ItemCountS) = DataValue
            End If

            If ValueRefused = False Then
                Call Group.AsyncWrite(ItemCountS, ItemClientHandles, ItemServerArray, ItemServerErrors, TransactionID, CancelID)
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show("OPC server write failed with exception: " + ex.Message, "OPCInterface Exception", MessageBoxButtons.OK)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the text of /Keycodes/ButtonOut/command from codes.xml in the current directory; code
    ''' keeps its input value when the node is absent. A missing or malformed file throws to the
    ''' caller.
    ''' </summary>
    Private Sub ReadXmlnew(ByRef code As String)

        Dim xmlDocument As New System.Xml.XmlDocument
        xmlDocument.XmlResolver = Nothing
        xmlDocument.Load("codes.xml")
        Dim node As System.Xml.XmlNode = xmlDocument.SelectSingleNode("/Keycodes/ButtonOut/command")
        If Not node Is Nothing Then
            code = node.InnerText
        End If

    End Sub
    ''' <summary>
    ''' Sets the first child text of the command node to a fixed literal and saves codes.xml;
    ''' without the node, the file is saved unchanged.
    ''' </summary>
    Private Sub WriteXMLnew()
        Dim xmlDocument As New System.Xml.XmlDocument
        xmlDocument.XmlResolver = Nothing
        xmlDocument.Load("codes.xml")
        Dim node As System.Xml.XmlNode = xmlDocument.SelectSingleNode("/Keycodes/ButtonOut/command")
        If Not node Is Nothing Then
            node.ChildNodes(0).InnerText = "61043234" 'newvalue
        Else

            ' If node is nothing then you can create a new node and insert it into the document
            ' to play it safe I would recommend using a method similar to
            ' http://support.microsoft.com/kb/316005 to create and insert the new node
            ' I am going to assume the rest of the file is correct
            ' Creating new nodes with the following call is constraining
        End If

        xmlDocument.Save("codes.xml")
    End Sub

    ''' <summary>
    ''' A matching code sets ProtectOn to 0, and a mismatch or a missing node sets it to -1. Either
    ''' way DemoTime restarts at Now, and SyncWrite and AsyncWrite1 measure the elapsed time from
    ''' it.
    ''' </summary>
    Private Sub CheckKeycodes()
        Dim optionstr As String = ""

        ReadXmlnew(optionstr)

        If optionstr = ProtectCode Then
            ProtectOn = 0
        Else
            ProtectOn = -1
        End If
        DemoTime = Now
    End Sub

#End Region

    ''' <summary>
    ''' A click on the control surface outside Text1 raises mouseClick2, as a click on a read-only
    ''' text box does.
    ''' </summary>
    Private Sub CtOPCTextIOn_Click(ByVal Sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        RaiseEvent mouseClick2()
    End Sub

    ''' <summary>
    ''' Runs each time a child control is added. While the server name is still "none", it takes the
    ''' name from OPCserverDefaults.txt in the current directory, in the designer and at run time
    ''' alike; once the name is set, later calls leave it. Read errors show a message and change
    ''' nothing.
    ''' </summary>
    Private Sub CtOPCTextIOn_ControlAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlAdded
        Try
            If Me.DesignMode = True Then

                If m_OPCServer = "none" Then

                    If System.IO.File.Exists("OPCserverDefaults.txt") Then
                        ' The file is read relative to the current directory, without the spaces
                        ' or line ends around the name.
                        lastServer = My.Computer.FileSystem.ReadAllText("OPCserverDefaults.txt").Trim()

                        m_OPCServer = lastServer

                    End If

                Else

                End If
            Else
                If m_OPCServer = "none" Then

                     If System.IO.File.Exists("OPCserverDefaults.txt") Then
                        lastServer = My.Computer.FileSystem.ReadAllText("OPCserverDefaults.txt").Trim()
                        m_OPCServer = lastServer
                    End If

                Else

                End If

            End If
        Catch ex As Exception
            MsgBox("no default server  with exception: " + ex.Message, MsgBoxStyle.OkOnly, "OPCInterface Exception")
        End Try
    End Sub

    Private Sub CtOPCTextIOn_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved

    End Sub

    ''' <summary>
    ''' Releases the OPC connection when the window handle is destroyed, so the server is
    ''' disconnected with the control.
    ''' </summary>
    Private Sub CtOPCTextIOn_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        ExitAx()
    End Sub

    Private Sub CtOPCTextIOn_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub

    ''' <summary>
    ''' Creates the keypad dialog once for all later clicks, connects when OPCenable is True, then
    ''' sets InitCompleted so that later address and scale changes act on live items. Properties the
    ''' form sets before Load are only stored.
    ''' </summary>
    Private Sub CtOPCTextIOn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' set up stand alone KeypadEnableChange
        dlgKeyPad = New frmKeyPad2
        Dim currentdir As String
        currentdir = CurDir()
        If m_OPCenable = True Then
            LoadOPC()
        Else
        End If

        InitCompleted = True


    End Sub


    Public Sub ActivateCtrl()
        VirtualMouseDown()
    End Sub


    ''' <summary>
    ''' The group calls this with 1-based arrays of the changed items. Only entries whose client
    ''' handle matches the input item are shown, and output-item updates are ignored. Nothing is
    ''' processed while events are off, while AddItem is adding, or while a key press is being
    ''' handled.
    ''' </summary>
    Private Sub Group_DataChange(ByVal TransactionID As Integer, ByVal NumItems As Integer, ByRef _
    ClientHandles As System.Array, ByRef ItemValues As System.Array, ByRef Qualities As System.Array, ByRef TimeStamps As System.Array) Handles Group.DataChange

        Dim i As Short
        Dim j As Short
        Dim l As Short
        Dim v As Double
        Dim st As String
        Dim thisstring As String
        Dim length As Short

        If UseEvents = False Then Exit Sub
        If Adding = True Then Exit Sub
        If StopTextUpdate = True Then Exit Sub

        j = 0
        l = 1
        ' used for error value

        For i = 1 To NumItems

            If ClientHandles(i) = OPC_TagItemIn.ClientHandle Then

                ' 192 is the OPC Good quality code; any other quality shows "?" and raises no
                ' ValueIO.
                If Qualities(i) <> 192 Then

                    Text1.Text = "?"

                Else

                    ' Booleans are shown as True or False, without scaling or formatting.
                    If ItemValues(i).GetType.Name = "Boolean" Then
                        Text1.Text = ItemValues(i)
                    ElseIf IsNumeric(ItemValues(i)) Then

                        ' Display = (raw + IoOffset) * IOScale, then FormatStr; "Pressure" uses
                        ' the same formula. Raw 500 with offset -100 and scale 0.25 gives 100,
                        ' shown as 100.00 with FormatStr "0.00".
                        If m_UserFunc1 = "" Then

                            ' if no user function then just format value
                            v = (ItemValues(i) + m_InputValueOffset) * m_InputValueScale
                            Text1.Text = Format(v, m_FormatStr)
                        ElseIf m_UserFunc1 = "Pressure" Then

                            j = CShort(Val(Trim("" & m_UserFunc2)))
                            If IsNumeric(Val("" & m_UserFunc3)) Then
                                l = CShort(Val("" & m_UserFunc3))
                                If l = 0 Then l = 1
                            Else
                                l = 1
                            End If
                            v = (ItemValues(i) + m_InputValueOffset) * m_InputValueScale
                            Text1.Text = Format(v, m_FormatStr)

                        End If

                    Else ' is string
                        ' get first portion of string
                        If m_FormatStrStartPos > 0 And m_FormatStrLen > 0 Then
                            ' Values that are neither Boolean nor numeric are shown as text. With
                            ' start 4 and length 3, ABC123XYZ shows 123, and Mid returns fewer
                            ' characters when the string is shorter.
                            st = ItemValues(i)
                            length = Len(st)
                            thisstring = Mid(st, m_FormatStrStartPos, m_FormatStrLen)
                            Text1.Text = thisstring
                        Else

                            Text1.Text = ItemValues(i)

                        End If

                    End If
                    ' Raised with the raw value, not the displayed text, for every good-quality
                    ' update of the input item.
                    RaiseEvent ValueIO(ItemValues(i))
                End If

            End If
        Next

    End Sub

    Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Starts an edit, and OldValue keeps the text from before it so that an unchanged entry is not
    ''' written. With the keypad on, KPstart stays True while the modal keypad is open, so the
    ''' LostFocus the dialog causes does not send the box's text. A confirmed keypad value is
    ''' written through AsyncWrite, and a cancel writes nothing.
    ''' </summary>
    Private Sub Text1_Click1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.Click

        ' allow focus if read only

        If Text1.ReadOnly = False Then
            InEditMode = True
          
            OldValue = Text1.Text

            If m_KeypadEnable = True Then
                KPstart = True

                ' Only Nothing selects the tag name; an empty description is passed on as it is.
                If Not IsNothing(m_TagDescription) Then
                    dlgKeyPad.Field = m_TagDescription
                Else
                    dlgKeyPad.Field = OPCioTagName
                End If

                dlgKeyPad.txtpValue = Text1.Text

                ' The keypad receives the same display-unit limits that AsyncWrite checks again
                ' after it closes.
                dlgKeyPad.pInputMin = m_MinRangeLow
                dlgKeyPad.pInputMax = m_MaxRangeHigh

                'show the keypad
                dlgKeyPad.ShowDialog()

                'Return the respective values and/or the cancel value.
                If dlgKeyPad.InputCanceled = False Then
                    WriteIOValue = dlgKeyPad.keypadvalue
                    StopTextUpdate = False
                    AsyncWrite()
                End If
                KPstart = False
            Else

            End If
        Else
            ' make public in case want to show popup display
            RaiseEvent mouseClick2()
        End If


    End Sub

    Private Sub Text1_DoubleClick1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.DoubleClick

    End Sub

    Private Sub Text1_Enter1(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.Enter

    End Sub


    Private Sub Text1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.GotFocus

    End Sub

    ''' <summary>
    ''' Every key press pauses display updates only while this handler runs. Enter in an editable
    ''' box sends the whole text through AsyncWrite; other keys are left to the text box.
    ''' </summary>
    Private Sub Text1_KeyPress1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        StopTextUpdate = True
        If KeyAscii = 13 Then
            If Text1.ReadOnly = False Then
                WriteIOValue = Text1.Text
                AsyncWrite()
            End If
        Else
            KeyAscii = 0
            StopTextUpdate = False
        End If
        StopTextUpdate = False

    End Sub

    Private Sub CtOPCTextIOn_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged

    End Sub

    ''' <summary>
    ''' Leaving the box after a click-started edit sends its text unless the keypad is open.
    ''' Clearing InEditMode afterwards means a later focus loss without a new click sends nothing.
    ''' </summary>
    Private Sub Text1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.LostFocus
        'This zero's out the focus in case return is hit later.
        'so no further action will take place.
        If InEditMode = True Then
            If KPstart = True Then
                Exit Sub
            End If
            StopTextUpdate = False
            WriteIOValue = Text1.Text
            AsyncWrite()
        End If
        InEditMode = False
    End Sub

    ''' <summary>
    ''' When the text contains a carriage return, CR LF pairs are removed so that the box keeps a
    ''' single line.
    ''' </summary>
    Private Sub Text1_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged

        ' strip off any carriage returns
        If InStr(Text1.Text, Chr(13)) Then
            Text1.Text = Text1.Text.Replace(vbCrLf, "")
        End If

    End Sub

    Private Sub CtOPCTextIOn_Paint(ByVal Sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

    End Sub


#Region "Make 2nd mouse click available to for control user"
    ''' <summary>
    ''' Raised for clicks on the control surface and on a read-only text box, so the host can show
    ''' its own popup.
    ''' </summary>
    Public Event mouseClick2()
#End Region

    ''' <summary>
    ''' Per-tag record filled by AddItem with the tag's handles and its first value, quality and
    ''' time stamp, indexed from 1.
    ''' </summary>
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

End Class
