''' <summary>
''' Lists either the chapters or the sections of chapter ChapNo in a two-column grid, giving each
''' item's name and, when it has a positive file number, a name built from a prefix and FNSP of that
''' number. On load, FormFileNo sets the grid widths from saved values or from defaults based on
''' character width, then fills the rows as FormNo selects. On close, it saves the form and all
''' three widths under the form's name, so the next load restores them.
''' </summary>
Friend Class FormFileNo

    Private Sub FormFileNo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim I As Integer
        Dim CharW As Single

        LoadForm(Me, Nothing)

        SetObject(DataGridView1.Font)
        SetDGVStyle(DataGridView1)

        With DataGridView1
            ' Taking the difference between the widths of "AA" and "A" cancels the padding that
            ' MeasureString adds. For example, if the widths are 20 and 12, CharW is 8 and the
            ' default row header width is 8*8+2 = 66.
            CharW = CreateGraphics.MeasureString("AA", .Font).Width - CreateGraphics.MeasureString("A", .Font).Width
            .ColumnCount = 2

            ' ColWidth0 holds the row header width and ColWidth1 and ColWidth2 the two columns;
            ' the closing handler writes the same keys.
            .RowHeadersWidth = GetKeyInt(Me.Name, "ColWidth0", CInt(8 * CharW + 2))
            .Columns(0).Width = GetKeyInt(Me.Name, "ColWidth1", CInt(20 * CharW))
            .Columns(1).Width = GetKeyInt(Me.Name, "ColWidth2", CInt(15 * CharW))
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable

            Select Case FormNo
                Case cFormChap
                    Text = ProbPath
                    .RowCount = MC
                    .TopLeftHeaderCell.Value = "NO"
                    .Columns(0).HeaderCell.Value = "章名"
                    .Columns(1).HeaderCell.Value = "フォルダー名"

                    For I = 1 To MC
                        .Rows(I - 1).HeaderCell.Value = I.ToString
                        .Rows(I - 1).Cells(0).Value = Chapter(I).Name
                        If Chapter(I).FileNo > 0 Then
                            .Rows(I - 1).Cells(1).Value = "CHAP" & FNSP(Chapter(I).FileNo)
                        End If
                    Next I

                Case cFormSec

                    ' Str puts a leading space before a non-negative number, and Mid$ from
                    ' position 2 removes it.
                    Text = "第" & Mid$(Str(ChapNo), 2) & "章  " & Chapter(ChapNo).Name
                    .RowCount = MS
                    .TopLeftHeaderCell.Value = "NO"
                    .Columns(0).HeaderCell.Value = "節名"
                    .Columns(1).HeaderCell.Value = "ファイル名"

                    For I = 1 To MS
                        .Rows(I - 1).HeaderCell.Value = I.ToString
                        .Rows(I - 1).Cells(0).Value = Section(ChapNo, I).Name
                        If Section(ChapNo, I).FileNo > 0 Then
                            .Rows(I - 1).Cells(1).Value = "PROB" & FNSP(Section(ChapNo, I).FileNo)
                        End If
                    Next I
            End Select
        End With

    End Sub

    Private Sub FormFileNo_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        Dim I As Integer

        SaveForm(Me, Nothing)
        SetKeyInt(Me.Name, "ColWidth0", DataGridView1.RowHeadersWidth)
        For I = 1 To 2
            ' This builds the keys ColWidth1 and ColWidth2 for columns 0 and 1, which match the
            ' keys that the load handler reads.
            SetKeyInt(Me.Name, "ColWidth" & Mid$(Str(I), 2), DataGridView1.Columns(I - 1).Width)
        Next I
    End Sub

End Class
