''' <summary>
''' Edits the names of the print styles in PStyle, with one grid row for each style number from 1 to
''' MPS, and lets whole styles be cut, copied, pasted or deleted by row range. A floating text box,
''' Text1, is placed over the current cell to edit a name. SetText opens it and records the cell in
''' IP and JP, and GetText writes the text back to both the grid and PStyle. TextF guards GetText,
''' so it does nothing unless an edit is open. Rows are moved with CopyPrintStyle, PStyle(0) serves
''' as the blank style, and QStyle holds copied styles between menu commands.
''' </summary>
Friend Class FormPrintStyleName
    ''' <summary>
    ''' 1-based column of the cell being edited, set by SetText and read by GetText.
    ''' </summary>
    Dim JP As Integer
    ''' <summary>
    ''' 1-based row of the cell being edited, which is also the style number in PStyle.
    ''' </summary>
    Dim IP As Integer
    ''' <summary>
    ''' True only while Text1 is open over a cell.
    ''' </summary>
    Dim TextF As Boolean
    ''' <summary>
    ''' Number of styles held in QStyle, filled from index 1. A paste inserts this many.
    ''' </summary>
    Dim QSN As Integer
    Dim QStyle(MPS) As PrintStyle

    Private Sub FormPrintStyleName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim CharW As Single
        Dim I As Integer
        LoadForm(Me)
        DataGridView1.Font = New Font(ScreenFontName, ScreenFontSize)
        SetDGVStyle(DataGridView1)
        With DataGridView1
            ' The difference of the two widths gives one character's width without the fixed
            ' padding MeasureString adds.
            CharW = CreateGraphics.MeasureString("AA", .Font).Width - CreateGraphics.MeasureString("A", .Font).Width
            .ColumnCount = 1
            .RowCount = MPS
            .RowHeadersWidth = CharW * 3
            .Columns(0).Width = CharW * 16
            .Columns(0).HeaderCell.Value = "用紙スタイル名"
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            .TopLeftHeaderCell.Value = "  NO"
            For I = 1 To MPS
                .Rows(I - 1).HeaderCell.Value = I.ToString()
            Next
        End With
        ' Rows past NPaperStyle are left blank rather than displayed.
        For I = 1 To NPaperStyle
            DispName(I)
        Next
        DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(0)
    End Sub

    Private Sub FormPrintStyleName_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Commits an open edit so a name still being typed is not lost on close.
        GetText()
    End Sub
	
    Private Sub FormPrintStyleName_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Dim I As Integer
        ' Scans up from the bottom for the last non-empty name; if all names are empty the loop
        ' ends with I = 0. Example: names only at 1 and 5 give NPaperStyle = 5, counting the
        ' blanks between them.
        For I = MPS To 1 Step -1
            If PStyle(I).PrintStyleName > "" Then Exit For
        Next
        NPaperStyle = I
        SaveForm(Me)
    End Sub

    Private Sub DataGridView1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Click
        GetText()
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        SetText(DataGridView1.CurrentCell.Value)
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Select Case e.KeyCode
            Case System.Windows.Forms.Keys.Enter
                SetText(DataGridView1.CurrentCell.Value)
                ' Stops the grid from also handling Enter and moving to the next row.
                e.SuppressKeyPress = True
            Case System.Windows.Forms.Keys.Escape
                Close()
        End Select
    End Sub

    Private Sub DataGridView1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DataGridView1.KeyPress
        Select Case AscW(e.KeyChar)
            ' Any printable key, kana and kanji too, opens the editor with that character
            ' replacing the cell text.
            Case Is > 31
                SetText(e.KeyChar)
                ' Moves the caret past the typed character so the next key adds to it instead of
                ' replacing it.
                Text1.SelectionStart = 1
        End Select
    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        If eventArgs.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Show(DataGridView1, New System.Drawing.Point(eventArgs.X, eventArgs.Y))
        End If
    End Sub

    Public Sub mnuEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles pumCut.Click, pumCopy.Click, pumPaste.Click, pumDelete.Click
        Dim Index As Integer
        Dim R1, R2 As Integer
        ' The menu item's Tag picks the action: 1 cut, 2 copy, 3 paste, 4 delete.
        Index = CInt(DirectCast(eventSender, ToolStripMenuItem).Tag)
        GetSelectRows(DataGridView1, R1, R2)
        Dim I As Integer
        Select Case Index
            Case 1
                ' Copies the selected styles into QStyle, then closes the gap as delete does. With
                ' MPS = 10 and rows 3 to 4, styles 5–10 move to 3–8 and 9–10 become PStyle(0).
                QSN = 0
                For I = R1 To R2
                    QSN += 1
                    CopyPrintStyle(PStyle(I), QStyle(QSN))
                Next
                For I = R2 + 1 To MPS
                    CopyPrintStyle(PStyle(I), PStyle(R1))
                    DispName(R1)
                    R1 += 1
                Next
                For I = R1 To MPS
                    CopyPrintStyle(PStyle(0), PStyle(I))
                    DispName(I)
                Next
            Case 2
                QSN = 0
                For I = R1 To R2
                    QSN += 1
                    CopyPrintStyle(PStyle(I), QStyle(QSN))
                Next
            Case 3
                R2 = MPS
                ' Shifts styles from R1 down by QSN, working from the bottom up so none is
                ' overwritten before it moves; styles pushed past MPS are lost. With QSN = 2, R1 =
                ' 3 and MPS = 10: 8→10, 7→9 … 3→5, then QStyle(1..2) go to 3 and 4.
                For I = MPS - QSN To R1 Step -1
                    CopyPrintStyle(PStyle(I), PStyle(R2))
                    DispName(R2)
                    R2 += -1
                Next
                ' Only the styles that fit above row 10 are pasted.
                For I = 1 To Math.Min(QSN, MPS + 1 - R1)
                    CopyPrintStyle(QStyle(I), PStyle(R1))
                    DispName(R1)
                    R1 += 1
                Next
            Case 4
                ' Pulls every style below R2 up to start at R1, then fills the freed rows at the
                ' end with the blank PStyle(0).
                For I = R2 + 1 To MPS
                    CopyPrintStyle(PStyle(I), PStyle(R1))
                    DispName(R1)
                    R1 += 1
                Next
                For I = R1 To MPS
                    CopyPrintStyle(PStyle(0), PStyle(I))
                    DispName(I)
                Next
        End Select
    End Sub

    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Enter
                GetText()
                eventArgs.SuppressKeyPress = True
            Case System.Windows.Forms.Keys.Escape
                ' Escape discards the edit: the box hides and TextF clears, so GetText writes
                ' nothing back.
                Text1.Visible = False
                DataGridView1.Focus()
                eventArgs.SuppressKeyPress = True
                TextF = False
        End Select
    End Sub

    Private Sub SetText(ByVal A As String)
        IP = DataGridView1.CurrentCell.RowIndex + 1
        JP = DataGridView1.CurrentCell.ColumnIndex + 1
        ' The cell rectangle is relative to the grid, so the grid's own position is added to place
        ' the box over the cell.
        Dim R As Rectangle = DataGridView1.GetCellDisplayRectangle(JP - 1, IP - 1, False)
        With R
            Text1.SetBounds(DataGridView1.Left + .Left, _
                            DataGridView1.Top + .Top, _
                            .Width, .Height)
        End With
        Text1.Text = A
        Text1.SelectionStart = 0
        ' Selects the whole text so typing replaces it.
        Text1.SelectionLength = Len(A)
        Text1.Visible = True
        Text1.Focus()
        TextF = True
    End Sub

    Private Sub GetText()
        Dim S1, S2 As String
        ' Calls from Click and FormClosing are no-ops unless an edit is open.
        If Not TextF Then Exit Sub
        S2 = Text1.Text
        S1 = DataGridView1.Rows(IP - 1).Cells(JP - 1).Value
        ' Writes only when the text changed. The name goes to both the grid cell and PStyle(IP);
        ' JP is always 1 because the grid has one column.
        If S1 <> S2 Then
            DataGridView1.Rows(IP - 1).Cells(JP - 1).Value = S2
            PStyle(IP).PrintStyleName = S2
        End If
        Text1.Visible = False
        TextF = False
    End Sub

    Private Sub DispName(ByRef I As Integer)
        DataGridView1.Rows(I - 1).Cells(0).Value = PStyle(I).PrintStyleName
    End Sub

End Class
