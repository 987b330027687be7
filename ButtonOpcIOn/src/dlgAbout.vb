''' <summary>
''' About box: the library's name and version, and an OK button.
''' </summary>
Friend Class dlgAbout
    Private Sub dlgAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim Info As New ApplicationServices.AssemblyInfo(GetType(dlgAbout).Assembly)
        LabelProduct.Text = Info.AssemblyName
        LabelVersion.Text = "Version " & Info.Version.ToString()
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub
End Class
