''' <summary>
''' Fixed-size dialog, centred on its parent, with fields for the OPC server, the tag and the
''' caption text.
''' </summary>
Public Class ppBasics2

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' ShowDialog returns the DialogResult set here, so it is set before Close to let the caller
    ''' see OK instead of Cancel.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' When the user clicks OK, set the dialog result to OK and hide
        ' the form.

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' When the user clicks Cancel, set the dialog result to Cancel and
        ' hide the form.

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ppBasics2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub cmbOPCTag_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbOPCTag.SelectedIndexChanged

    End Sub

    Private Sub txtCaption_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCaption.TextChanged

    End Sub

    Private Sub tbOPCTag_TextChanged(sender As System.Object, e As System.EventArgs) Handles tbOPCTag.TextChanged

    End Sub

    Private Sub txtOutValueReleased_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub txtOutValuePressed_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub txtToggleONCaption_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub txtToggleOFFCaption_TextChanged(sender As System.Object, e As System.EventArgs)

    End Sub

    Private Sub chkToggleButEnable_CheckedChanged(sender As System.Object, e As System.EventArgs)

    End Sub
End Class
