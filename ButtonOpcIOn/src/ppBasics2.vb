''' <summary>
''' Dialog form whose controls hold a button's caption, an OPC tag (a combo box and a text box), the
''' values output when pressed and released, ON and OFF captions, and a toggle enable checkbox. OK
''' and Cancel set DialogResult and close the form, so code that shows it with ShowDialog can tell
''' which button ended it. Every change handler and the Load handler have empty bodies, so the form
''' keeps no state beyond its controls.
''' </summary>
Public Class ppBasics2

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' DialogResult is set before Close, so the result is already in place when the form
        ' closes.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Cancel works the same way as OK, but the caller sees DialogResult.Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ppBasics2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmbOPCTag_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbOPCTag.SelectedIndexChanged

    End Sub

    Private Sub txtCaption_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCaption.TextChanged

    End Sub

    Private Sub tbOPCTag_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbOPCTag.TextChanged

    End Sub

    Private Sub txtOutValueReleased_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutValueReleased.TextChanged

    End Sub

    Private Sub txtOutValuePressed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtOutValuePressed.TextChanged

    End Sub

    Private Sub txtToggleONCaption_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToggleONCaption.TextChanged

    End Sub

    Private Sub txtToggleOFFCaption_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtToggleOFFCaption.TextChanged

    End Sub

    Private Sub chkToggleButEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkToggleButEnable.CheckedChanged

    End Sub
End Class
