''' <summary>
''' Plays the part of the Windows Forms designer's Properties window: a PropertyGrid on one of the
''' three controls, picked from the list, so that each property's "..." button runs the control's
''' own editor and the value it gives back lands in the control.
''' </summary>
Public Class HostForm
    Inherits Form

    Friend WithEvents ControlList As New ListBox With {.Dock = DockStyle.Left, .Width = 150}
    Friend ReadOnly Grid As New PropertyGrid With {.Dock = DockStyle.Fill}
    Friend ReadOnly Edited() As Control = {New ButtonOpcIOn.OPCButtonIOn, New StatesOpcIOn.OPCStatesIOn, New TextOpcIOn.CtOPCTextIOn}

    Public Sub New()
        Text = "Controls' properties"
        Size = New Size(560, 640)
        Controls.Add(Grid)
        Controls.Add(ControlList)
        For Each Edit As Control In Edited
            ControlList.Items.Add(Edit.GetType().Name)
        Next
        ControlList.SelectedIndex = 0
    End Sub

    Private Sub ControlList_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ControlList.SelectedIndexChanged
        Grid.SelectedObject = Edited(ControlList.SelectedIndex)
    End Sub
End Class
