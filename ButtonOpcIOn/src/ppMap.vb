<System.ComponentModel.ToolboxItem(False)> _
Partial Class ppMap

	''' <summary>
	''' The host calls this when the page opens; Component is the control the page edits.
	''' </summary>
	Protected Overrides Sub LoadComponent()

		m_StateSelector = Component

	End Sub

	Protected Overrides Sub SaveComponent()

	End Sub

	Private Sub lblMapLoaded_Click( _
		ByVal sender As System.Object, ByVal e As System.EventArgs) _
		Handles lblMapLoaded.Click

		' Applying tag concepts. This is a clever little trick to invoke the OpenFileDialog 
		' we declared for this form, and to go ahead and set the values into the Property Grid
		If dlgSelectMap.ShowDialog() = Windows.Forms.DialogResult.OK Then
			lblMapLoaded.Text = "(map)"
			' Marks the page dirty so the host enables Apply and later calls SaveComponent.
			MyBase.SetDirty()
		End If

	End Sub
End Class
