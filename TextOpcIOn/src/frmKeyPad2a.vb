' Numeric entry dialog for one field, bounded by a lower and an upper limit. The caller sets
' Field, txtpValue, pInputMin and pInputMax before showing it, and Load copies them into labels
' and clears the entry box. Digit and decimal buttons go through frmKeyPadr, which splices the
' character into InputString_Renamed at the caret. txtValue_TextChanged trims any non-numeric
' ending and copies the text back into that string. Step and sign buttons edit the text directly,
' while OK and Cancel set InputCanceled (and on success keypadvalue) for the caller to read once
' the form has closed.
Option Strict Off
Option Explicit On
Public Class frmKeyPad2a
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Shadow copy of the entry text that frmKeyPadr splices into; txtValue_TextChanged overwrites
    ''' it after every text change, so it follows edits from any button.
    ''' </summary>
    Private InputString_Renamed As String
    Public keypadvalue As Double
    Public Field As String
    Public txtpValue As String
    Public InputCanceled As Boolean
    Public pInputMax As Single
    ''' <summary>
    ''' True while PlusMinus has put a leading sign on the text; Load and Clear reset it because
    ''' they leave no sign behind.
    ''' </summary>
    Private MinusState As Boolean = False
    Public pInputMin As Single

    ''' <summary>
    ''' Always removes the last character, wherever the caret is, then puts the caret at the new
    ''' end.
    ''' </summary>
    Private Sub cmdBS_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBS.Click

        Dim StringLength As Short
        StringLength = Len(txtValue.Text)
        If StringLength > 0 Then
            txtValue.Text = Strings.Left(txtValue.Text, StringLength - 1)
            txtValue.SelectionStart = StringLength - 1
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' The caller tells a cancelled entry from an accepted one by this flag after the form
        ' closes.
        InputCanceled = True
        Dim x As Object
        x = False
        Me.Close()
    End Sub

    Private Sub cmdClear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdClear.Click
        txtValue.Text = ""

        MinusState = False
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOk.Click
        Dim Max As Single
        Dim Min As Single
        Max = pInputMax
        Min = pInputMin

        ' Val reads only the leading numeric part of the text, so "12.5" passes and "" is rejected
        ' before its 0 could pass; both limits are inclusive, compared as Single like the limits.
        If txtValue.Text = "" Or CSng(Val(txtValue.Text)) < Min Or CSng(Val(txtValue.Text)) > Max Then
            ' With limits 0 and 100, entering 150 shows "Enter a Value Between 0 and 100" and the
            ' form stays open for another try.
            Dim MessageStr As String
            MessageStr = "Enter a Value Between " & Min & " and " & Max
            MsgBox(MessageStr)

            Exit Sub
        End If
        ' Option Strict Off lets the validated text convert implicitly to Double here.
        keypadvalue = txtValue.Text

        Me.InputCanceled = False
        Me.Close()
    End Sub

    Private Sub frmKeyPad2a_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
    End Sub

    Private Sub frmKeyPadr(ByVal KeyChar As String)
        Dim vbKeyBack As Object
        Dim KeyAscii As Short
        Dim KeyAktChar As String
        Dim vbKeyEscape As Object
        Dim sPrefix As String
        Dim vItem As Object
        Dim epw As Object

        ' Only the first character of the button caption is used, read back as a one-character
        ' string.
        KeyAscii = Asc(KeyChar)
        KeyAktChar = Chr(KeyAscii)

        If KeyAktChar >= "0" And KeyAktChar <= "9" Or KeyAktChar = "." Then
            ' Builds the new text as the part before the caret, the key, then whatever follows the
            ' selection, so a selected run is replaced. Example: "125" with caret 1 and "2"
            ' selected, pressing 7 gives "1" & "7" & "5" = "175" and the caret moves to 2.
            If txtValue.SelectionStart <> 0 Then
                sPrefix = Strings.Left(InputString_Renamed, txtValue.SelectionStart)
            Else
                sPrefix = ""
            End If
            vItem = txtValue.SelectionStart
            InputString_Renamed = sPrefix & KeyAktChar & Mid(InputString_Renamed, txtValue.SelectionStart + txtValue.SelectionLength + 1)
            If epw Then
                txtValue.Text = New String("*"c, Len(InputString_Renamed))
            Else
                ' Setting Text fires txtValue_TextChanged, which may trim the result and then
                ' resyncs InputString_Renamed from it.
                txtValue.Text = InputString_Renamed
            End If
            txtValue.SelectionStart = vItem + 1
            txtValue.Focus()
            KeyAscii = 0
        ElseIf KeyAscii = vbKeyBack Then 'backspace
            If txtValue.SelectionStart > 1 Then
                sPrefix = Strings.Left(InputString_Renamed, txtValue.SelectionStart - 1)
            Else
                sPrefix = ""
            End If
            vItem = txtValue.SelectionStart

            InputString_Renamed = sPrefix & Mid(InputString_Renamed, txtValue.SelectionStart + txtValue.SelectionLength + 1)

            If epw Then
                txtValue.Text = New String("*"c, Len(InputString_Renamed))
            Else
                txtValue.Text = InputString_Renamed
            End If
            If vItem > 1 Then
                txtValue.SelectionStart = vItem - 1
            End If
            txtValue.Focus()
            KeyAscii = 0
        ElseIf KeyAscii = vbCr Or KeyAscii = vbKeyEscape Then 'ESC
            KeyAscii = 0
        Else
            ' Any other character only beeps and leaves the text unchanged.
            Beep()
            KeyAscii = 0
        End If
    End Sub

    Private Sub txtValue_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtValue.TextChanged
        Dim StringLength As Short

        ' Assigning Text re-enters this handler, so trimming repeats one character at a time until
        ' the text is numeric or empty. Example: "12.5." becomes "12.5"; a lone "-" becomes "".
        If IsNumeric(txtValue.Text) = False Then
            StringLength = Len(txtValue.Text)
            If StringLength > 0 Then
                txtValue.Text = Strings.Left(txtValue.Text, StringLength - 1)
                txtValue.SelectionStart = StringLength - 1
            End If
        End If
        InputString_Renamed = txtValue.Text

    End Sub

    Private Sub frmKeyPad2a_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InputCanceled = False
        txtValue.SelectionStart = Len(txtValue.Text)
        txtValue.SelectionLength = Len(txtValue.Text)
        ' These labels show the values the caller set before Load, so they must be assigned before
        ' the form is shown.
        tbField.Text = Field
        txtValue.Text = ""
        lblCurrentValue.Text = txtpValue
        lblLowLimit.Text = pInputMin
        lblHiLimit.Text = pInputMax
        MinusState = False
    End Sub

    Private Sub _cmdButton_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdButton_0.Click

    End Sub

    Private Sub _cmdButton_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdButton_1.Click

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Under Option Strict Off, String + Double adds numerically, so "12.5" becomes "22.5".
        ' When the box holds nothing numeric, the step starts from the current value in txtpValue
        ' instead.
        If (IsNumeric(txtValue.Text)) Then
            txtValue.Text = txtValue.Text + 10.0

        Else
            txtValue.Text = txtpValue + 10.0
        End If
    End Sub

    ''' <summary>
    ''' Same as the +10 step but subtracting; each of the six step buttons differs only in operator
    ''' and amount.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If (IsNumeric(txtValue.Text)) Then
            txtValue.Text = txtValue.Text - 10.0

        Else
            txtValue.Text = txtpValue - 10.0
        End If
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        If (IsNumeric(txtValue.Text)) Then
            txtValue.Text = txtValue.Text + 1.0

        Else
            txtValue.Text = txtpValue + 1.0
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If (IsNumeric(txtValue.Text)) Then
            txtValue.Text = txtValue.Text - 1.0

        Else
            txtValue.Text = txtpValue - 1.0
        End If
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        If (IsNumeric(txtValue.Text)) Then
            txtValue.Text = txtValue.Text + 0.1

        Else
            txtValue.Text = txtpValue + 0.1
        End If
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If (IsNumeric(txtValue.Text)) Then
            txtValue.Text = txtValue.Text - 0.1

        Else
            txtValue.Text = txtpValue - 0.1
        End If
    End Sub

    Private Sub PlusMinus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlusMinus.Click
        Dim TextLen As Integer

        If (MinusState = True) Then
            MinusState = False
            ' Removes the first character, which is the sign the other branch added while
            ' MinusState was True.
            TextLen = Len(txtValue.Text)
            If TextLen > 0 Then
                txtValue.Text = Strings.Right(txtValue.Text, TextLen - 1)
            End If

        Else
            txtValue.Text = "-" + txtValue.Text
            ' A lone "-" is trimmed at once by txtValue_TextChanged, so the state follows the text.
            MinusState = (Strings.Left(txtValue.Text, 1) = "-")
        End If
        TextLen = Len(txtValue.Text)
        ' Keeps the caret at the end so digits typed next append after the sign change.
        txtValue.SelectionStart = TextLen
    End Sub

    ''' <summary>
    ''' All ten digit buttons share this handler; the late-bound sender.text passes the button
    ''' caption on. _cmdButton_0 and _cmdButton_1 also raise their own empty handlers.
    ''' </summary>
    Private Sub _cmdButton_7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmdButton_9.Click, _cmdButton_8.Click, _cmdButton_7.Click, _cmdButton_6.Click, _cmdButton_5.Click, _cmdButton_4.Click, _cmdButton_3.Click, _cmdButton_2.Click, _cmdButton_1.Click, _cmdButton_0.Click
        frmKeyPadr(sender.text)
    End Sub

    Private Sub cmdDecimal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDecimal.Click
        ' The decimal point follows the same splice path as the digits, and txtValue_TextChanged
        ' removes it when it makes the text non-numeric.
        frmKeyPadr(sender.text)
    End Sub
End Class
