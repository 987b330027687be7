''' <summary>
''' Class whose only code is an empty handler for its Load event.
''' </summary>
Public Class ppMap2

    Private Sub ppMap2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
