''' <summary>
''' A dialog for editing four display states, each with a trigger value, text, text colour, back
''' colour, font and image. On load it copies the values from the settings object f into a four-row
''' grid. Clicking a colour, font or image cell opens the matching picker. OK copies every row back
''' into f and closes with DialogResult.OK, while the other button closes with Cancel and leaves f
''' untouched. The caller can assign f before showing the form and read it afterwards.
''' </summary>
Public Class StatesProps
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Load reads this object and OK writes back to it. If the caller replaces it, it must do so
    ''' before the form is first shown, because Load runs only then.
    ''' </summary>
    Friend f As New cStates1


    Private Sub StatesProps_Activated(ByVal sender As Object, _
                             ByVal e As EventArgs) _
     Handles Me.Activated

    End Sub
    Private Sub StatesProps_Load(ByVal sender As Object, _
                         ByVal e As EventArgs) _
     Handles Me.Load
        Dim i As Int16
        ' Deselecting the cell and turning off multi-select keep the selection highlight from
        ' hiding the colours chosen for the cells.
        With dgvStates
            .Name = "States Settings"
            .AutoSizeRowsMode = Windows.Forms.DataGridViewAutoSizeRowsMode.None
            .ColumnHeadersBorderStyle = Windows.Forms.DataGridViewHeaderBorderStyle.Single
            .CellBorderStyle = Windows.Forms.DataGridViewCellBorderStyle.Single
            .GridColor = Color.Black
            .RowHeadersVisible = False
            .SelectionMode = Windows.Forms.DataGridViewSelectionMode.CellSelect
            .MultiSelect = False
        End With

        ' Four rows are created, and row index i holds state i+1. Load and OK both rely on this
        ' fixed count of rows 0 to 3.
        For i = 0 To 3
            dgvStates.Rows.Add()
            ' Str puts a leading space before positive numbers, so i = 0 gives "State  1" with two
            ' spaces.
            dgvStates.Rows(i).Cells("statedg").Value = "State " & Str(i + 1)
            ' The font cell shows sample text so that the font stored in its style can be seen.
            dgvStates.Rows(i).Cells("fontdg").Value = "Statefont " & Str(i + 1)
        Next
        ' Colours and fonts are kept in the cell styles rather than in the values, and OK reads
        ' them back from the same place.
        dgvStates.Rows(0).Cells("TriggerVal").Value = f.trigger1
        dgvStates.Rows(0).Cells("Textdg").Value = f.Text1
        dgvStates.Rows(0).Cells("TextColordg").Style.BackColor = f.TextColor1
        dgvStates.Rows(0).Cells("BackColordg").Style.BackColor = f.BackColor1
        dgvStates.Rows(0).Cells("Fontdg").Style.Font = f.Font1
        dgvStates.Rows(0).Cells("Imagedg").Value = f.Image1


        dgvStates.Rows(1).Cells("TriggerVal").Value = f.trigger2
        dgvStates.Rows(1).Cells("Textdg").Value = f.Text2
        dgvStates.Rows(1).Cells("TextColordg").Style.BackColor = f.TextColor2
        dgvStates.Rows(1).Cells("BackColordg").Style.BackColor = f.BackColor2
        dgvStates.Rows(1).Cells("Fontdg").Style.Font = f.Font2
        dgvStates.Rows(1).Cells("Imagedg").Value = f.Image2

        dgvStates.Rows(2).Cells("TriggerVal").Value = f.trigger3
        dgvStates.Rows(2).Cells("Textdg").Value = f.Text3
        dgvStates.Rows(2).Cells("TextColordg").Style.BackColor = f.TextColor3
        dgvStates.Rows(2).Cells("BackColordg").Style.BackColor = f.BackColor3
        dgvStates.Rows(2).Cells("Fontdg").Style.Font = f.Font3
        dgvStates.Rows(2).Cells("Imagedg").Value = f.Image3

        dgvStates.Rows(3).Cells("TriggerVal").Value = f.trigger4
        dgvStates.Rows(3).Cells("Textdg").Value = f.Text4
        dgvStates.Rows(3).Cells("TextColordg").Style.BackColor = f.TextColor4
        dgvStates.Rows(3).Cells("BackColordg").Style.BackColor = f.BackColor4
        dgvStates.Rows(3).Cells("Fontdg").Style.Font = f.Font4
        dgvStates.Rows(3).Cells("Imagedg").Value = f.Image4
    End Sub

    Friend Sub getIngredientsFromDataset(ByVal dsIngredients As DataSet)

    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, _
                      ByVal e As System.EventArgs) Handles Button2.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles Button1.Click

        ' Cell values are Object and are converted implicitly on assignment. The row-to-state
        ' mapping here must match the one used in Load.
        f.trigger1 = dgvStates.Rows(0).Cells("TriggerVal").Value
        f.Text1 = dgvStates.Rows(0).Cells("Textdg").Value
        f.TextColor1 = dgvStates.Rows(0).Cells("TextColordg").Style.BackColor
        f.BackColor1 = dgvStates.Rows(0).Cells("BackColordg").Style.BackColor
        f.Font1 = dgvStates.Rows(0).Cells("Fontdg").Style.Font
        f.Image1 = dgvStates.Rows(0).Cells("Imagedg").Value

        f.trigger2 = dgvStates.Rows(1).Cells("TriggerVal").Value
        f.Text2 = dgvStates.Rows(1).Cells("Textdg").Value
        f.TextColor2 = dgvStates.Rows(1).Cells("TextColordg").Style.BackColor
        f.BackColor2 = dgvStates.Rows(1).Cells("BackColordg").Style.BackColor
        f.Font2 = dgvStates.Rows(1).Cells("Fontdg").Style.Font
        f.Image2 = dgvStates.Rows(1).Cells("Imagedg").Value

        f.trigger3 = dgvStates.Rows(2).Cells("TriggerVal").Value
        f.Text3 = dgvStates.Rows(2).Cells("Textdg").Value
        f.TextColor3 = dgvStates.Rows(2).Cells("TextColordg").Style.BackColor
        f.BackColor3 = dgvStates.Rows(2).Cells("BackColordg").Style.BackColor
        f.Font3 = dgvStates.Rows(2).Cells("Fontdg").Style.Font
        f.Image3 = dgvStates.Rows(2).Cells("Imagedg").Value

        f.trigger4 = dgvStates.Rows(3).Cells("TriggerVal").Value
        f.Text4 = dgvStates.Rows(3).Cells("Textdg").Value
        f.TextColor4 = dgvStates.Rows(3).Cells("TextColordg").Style.BackColor
        f.BackColor4 = dgvStates.Rows(3).Cells("BackColordg").Style.BackColor
        f.Font4 = dgvStates.Rows(3).Cells("Fontdg").Style.Font
        f.Image4 = dgvStates.Rows(3).Cells("Imagedg").Value

        ' Setting the result before closing lets the caller of ShowDialog tell OK from Cancel.
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub
    Private Sub dgvStates_CellClick(ByVal sender As System.Object, _
                         ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
                             Handles dgvStates.CellClick
        ' A click on a column header gives a row index of -1. Indexing a row with it throws, and
        ' the empty Catch swallows the error.
        Dim iRow As Int32 = e.RowIndex
        Dim ICol As Int32 = e.ColumnIndex
        Dim strFilePath As String
        Try
            ' The cases pick by column position, but the writes go by column name. Reordering the
            ' grid's columns therefore changes which picker opens for which cell.
            Select Case ICol
                Case 3
                    ' The picker is preloaded with the cell's current colour, so cancelling writes
                    ' that same colour back. The dialog result is not checked.
                    ColorDialog1.Color = dgvStates.Rows(iRow).Cells("BackColordg").Style.BackColor
                    ColorDialog1.ShowDialog()
                    dgvStates.Rows(iRow).Cells("BackColordg").Style.BackColor = ColorDialog1.Color
                    ' The cell is deselected so that its new back colour is shown instead of the
                    ' selection colour.
                    dgvStates.Rows(iRow).Cells("BackColordg").Selected = False
                Case 4
                    ColorDialog1.Color = dgvStates.Rows(iRow).Cells("TextColordg").Style.BackColor
                    ColorDialog1.ShowDialog()
                    dgvStates.Rows(iRow).Cells("TextColordg").Style.BackColor = ColorDialog1.Color
                    dgvStates.Rows(iRow).Cells("TextColordg").Selected = False
                Case 5
                    ' Column names are matched without regard to case, so "fontdg" and "Fontdg"
                    ' refer to the same column.
                    FontDialog1.Font = dgvStates.Rows(iRow).Cells("fontdg").Style.Font
                    FontDialog1.ShowDialog()
                    dgvStates.Rows(iRow).Cells("fontdg").Style.Font = FontDialog1.Font
                    dgvStates.Rows(iRow).Cells("fontdg").Selected = False
                Case 6
                    OpenFileDialog1.InitialDirectory = "c:\"
                    OpenFileDialog1.Filter = "Image Files (JPEG,GIF,BMP,PNG,ICO)|*.jpg;*.jpeg;*.gif;*.bmp;*.png;*ico"
                    OpenFileDialog1.Multiselect = False
                    OpenFileDialog1.RestoreDirectory = True
                    OpenFileDialog1.Title = "Select a Image File"
                    ' The image cell changes only when a file is confirmed.
                    If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                        strFilePath = OpenFileDialog1.FileName
                        ' The cell takes a copy, so GDI+ does not keep the file open. A file it
                        ' cannot read throws, and the Catch drops the selection.
                        Using Source As New Bitmap(strFilePath)
                            dgvStates.Rows(iRow).Cells("imagedg").Value = New Bitmap(Source)
                        End Using
                    End If
            End Select

        Catch ex As Exception
        End Try
    End Sub

End Class
