''' <summary>
''' A Windows form that wires handlers to its own Load event and to the Load, ValueChange and
''' ValueIO events of CtOPCTextIOn1; every handler body is empty.
''' </summary>
Public Class Form1


    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load



    End Sub

    Private Sub CtOPCTextIOn1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CtOPCTextIOn1.Load

    End Sub

    Private Sub CtOPCTextIOn1_ValueChange() Handles CtOPCTextIOn1.ValueChange

    End Sub

    Private Sub CtOPCTextIOn1_ValueIO(ByVal value As Object) Handles CtOPCTextIOn1.ValueIO

    End Sub
End Class
