''' <summary>
''' A window that lists every chapter slot (1 to MC) in a one-column grid, with the chapter number
''' in the row header and the chapter name in the cell. On load, and after a folder change,
''' ChapStart reloads shared data for ProbPath and refills the grid. Choosing a row opens FormSec
''' for that chapter, and a nameless row is first given a name and its own folder. MenuEdit
''' rearranges the shared Chapter array, and WF tracks unsaved name changes until SaveChapName
''' writes them. MenuPrintDo runs once per printed page and keeps static cursors between pages.
''' </summary>
Friend Class FormChap

    ''' <summary>
    ''' Set True only after the load handler has finished filling the grid, and reset to False on
    ''' close.
    ''' </summary>
    Public LoadF As Boolean

    ''' <summary>
    ''' First (PA) and last (PB) chapter rows marked by edit menu 4 (move) or 5 (copy). Insert (menu
    ''' 6) later reads this range as its source.
    ''' </summary>
    Private PB, PA As Integer
    ''' <summary>
    ''' True while chapter names in memory differ from what SaveChapName last wrote. Close, folder
    ''' change and chapter selection all flush the names when it is set.
    ''' </summary>
    Private WF As Boolean

    Private Sub FormChap_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Call LoadForm(Me)

        DataGridView1.ContextMenuStrip = FormMain.ContextMenuStrip1
        Call SetObject(DataGridView1.Font)

        Call SetDGVStyle(DataGridView1)

        ' The width of "AA" minus the width of "A" gives one character's advance without
        ' MeasureString's fixed padding. The default header width is 8 characters plus 2 pixels;
        ' for example, 12 and 19 give CharW 7 and a width of 58.
        Dim CharW As Single = Me.CreateGraphics.MeasureString("AA", DataGridView1.Font).Width - Me.CreateGraphics.MeasureString("A", DataGridView1.Font).Width
        ' There is one grid row per chapter slot, so grid row r always shows Chapter(r + 1).
        DataGridView1.RowCount = MC
        DataGridView1.ColumnCount = 1
        DataGridView1.RowHeadersWidth = GetKeyInt(Me.Name, "ColWidth0", CInt(8 * CharW + 2))

        DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DataGridView1.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable

        ' ChapStart must run after the row count is set, because it moves the current cell to row
        ' 0.
        Call ChapStart()
        LoadF = True
    End Sub

    Private Sub FormChap_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "編集(章名).htm")
        End If
    End Sub

    Private Sub FormChap_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        ' Pending names are written before the window settings, so closing never loses an edit.
        If WF Then
            Call SaveChapName()
            WF = False
        End If
        Call SaveForm(Me)

        ' The header width is stored under the same key that the load handler reads, so the user's
        ' column width persists.
        Call SetKeyInt(Me.Name, "ColWidth0", DataGridView1.RowHeadersWidth)
        LoadF = False

    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Call ChapSelect()
    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim eX As Integer = eventArgs.X
        Dim eY As Integer = eventArgs.Y

        If eventArgs.Button = MouseButtons.Right Then
            ' A right click first moves the current cell under the pointer, so the shared context
            ' menu acts on the clicked row. When OkF comes back False, focus is left alone.
            Call SetCellPos(DataGridView1, eX, eY)
            If Not OkF Then Exit Sub
            Me.Activate()
            DataGridView1.Select()
        End If
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call ChapSelect()
            ' Suppressing the key stops the grid's default Enter step to the next row, so the
            ' current row still matches the chapter just opened.
            e.SuppressKeyPress = True
        End If
    End Sub

    Public Sub ChangeFolder()

        DirPath = ProbPath
        ' GetFolder starts from the current ProbPath and returns the choice in DirPath. If OkF is
        ' False, nothing below runs and the old folder stays active.
        Call GetFolder(DirPath)
        If Not OkF Then Exit Sub
        ' The old folder's names are saved while ProbPath still points at it. After the next
        ' assignment they would go to the new folder.
        If WF Then
            Call SaveChapName()
            WF = False
        End If
        ProbPath = DirPath

        Call ChapStart()
        ' FormSec is closed because it shows sections of a chapter from the previous folder.
        FormSec.Close()
    End Sub
    Private Sub ChapStart()

        ' The two flags are cleared just before their loaders run, so the load happens again for
        ' the current ProbPath.
        FormulaLoadF = False
        PicLibLoadF = False
        Call LoadFormula()
        Call LoadPicLib()

        Call LoadChapName()
        ' ChapNo is set to 1 to agree with the current cell, which is placed on row 0 below.
        ChapNo = 1

        DataGridView1.TopLeftHeaderCell.Value = "NO"
        DataGridView1.Columns(0).HeaderCell.Value = "章名"

        Call SetChapName()

        DataGridView1.CurrentCell = DataGridView1.Rows(0).Cells(0)
        ' The grid now matches what was just read from disk, so there is nothing to save.
        WF = False

    End Sub

    ''' <summary>
    ''' Page callback keyed by MenuNo. PageNo 1 starts a job, and the static R1, R2, C1 and the F/FC
    ''' lists carry the position from one page to the next. Each case ends by setting HasMorePages,
    ''' which decides whether another call comes.
    ''' </summary>
    Public Sub MenuPrintDo()
        Static F(6400) As Integer, FC(6400) As Integer       ' 印刷ファイルコントロール
        Static R1 As Integer, R2 As Integer, C1 As Integer
        Dim Row As Integer
        Dim Col As Integer
        Dim S As Integer
        Dim I, J, K As Integer, MaxN As Integer
        Dim MaxRow, StRow, EdRow As Integer
        Dim MaxCol, StCol, EdCol As Integer
        Dim StartPage As Integer

        If PageNo = 1 Then Call GetSelectRows(DataGridView1, R1, R2)
        ' One line per page is kept for the heading, so MaxRow data lines follow it.
        MaxRow = PrintRowN - 1

        Select Case MenuNo         ' 印刷

            ' Chapter list. For example, with MaxRow 50 and a selection of 1 to 120, pages print
            ' rows 1-50, 51-100 and 101-120, and R1 advances by 50 each time.
            Case 1
                StRow = R1
                EdRow = R1 + MaxRow - 1
                If EdRow > R2 Then EdRow = R2
                StartPage = 0
                Col = 0
                Call PrintOut(StartPage, Col, "NO.章名")
                Col = Col + 1
                For Row = StRow To EdRow
                    Call PrintOut(StartPage, Col, FNListChap(Row, Chapter(Row)))
                    Col = Col + 1
                Next Row

                If EdRow < R2 Then
                    R1 = R1 + MaxRow
                    PrinterObject.HasMorePages = True
                Else
                    PrinterObject.HasMorePages = False
                End If

            Case 2
                ' Section table: one 50-character column per chapter, with sections running down
                ' the page.
                MaxN = 0
                ' On the first page, only named chapters are collected into F. R1 and R2 then
                ' become positions in F rather than chapter numbers.
                If PageNo = 1 Then
                    For I = R1 To R2
                        If Chapter(I).Name > "" Then
                            MaxN = MaxN + 1
                            F(MaxN) = I
                            Call LoadSecName(I)
                        End If
                    Next
                    R1 = 1 : R2 = MaxN
                    C1 = 1
                End If
                ' For example, PrintColN 142 gives (142 + 8) \ 50 = 3 chapter columns per page.
                MaxCol = (PrintColN + 8) \ 50
                StCol = R1
                EdCol = R1 + MaxCol - 1
                If EdCol > R2 Then EdCol = R2

                StRow = C1
                EdRow = C1 + MaxRow - 1
                If EdRow > MS Then EdRow = MS

                Col = 0
                For J = StCol To EdCol
                    I = F(J)
                    Row = 0
                    ' Str puts a leading space before non-negative numbers, so Mid(..., 2) removes
                    ' it, turning " 3" into "3".
                    Call PrintOut(Col, Row, "第" & Mid(Str(I), 2) & "章  " & Chapter(I).Name)
                    Row = Row + 1
                    For K = StRow To EdRow
                        Call PrintOut(Col, Row, FNListSec(K, Section(I, K)))
                        Row = Row + 1
                    Next
                    Col = Col + 50
                Next

                ' Pages first run further down the sections of the current chapter group (C1).
                ' Only after the last section row does R1 move to the next group of chapters, with
                ' C1 reset to 1.
                If EdRow < MS Then
                    C1 = C1 + MaxRow
                    PrinterObject.HasMorePages = True
                Else
                    If EdCol < R2 Then
                        R1 = R1 + MaxCol
                        C1 = 1
                        PrinterObject.HasMorePages = True
                    Else
                        PrinterObject.HasMorePages = False
                    End If
                End If

            Case 3

                ' Every named section of every named chapter in the selection becomes one F/FC
                ' pair, and one pair is printed per step.
                MaxN = 0
                If PageNo = 1 Then
                    For I = R1 To R2
                        If Chapter(I).Name > "" Then
                            Call LoadSecName(I)
                            For K = 1 To MS
                                If Section(I, K).Name > "" Then
                                    MaxN = MaxN + 1
                                    F(MaxN) = I
                                    FC(MaxN) = K
                                End If
                            Next
                        End If
                    Next
                    R1 = 1 : R2 = MaxN
                    PrintDoc = ""
                End If
                ' Text still in PrintDoc after PrintText is treated as overflow and printed on the
                ' next page. Only when PrintDoc is empty does R1 move to the next section.
                If PrintDoc.Length > 0 Then
                    Call PrintText(PrintDoc)
                Else

                    I = F(R1) : K = FC(R1)
                    Call LoadPat(I, K)
                    PrintDoc = "第" & Mid(Str(I), 2) & "章 " & Chapter(I).Name & "  第" & Mid(Str(K), 2) & "節 " & Section(I, K).Name & vbCrLf
                    ' Pattern slots 0 to 43 are printed as "label:value" using LB, and empty slots
                    ' are skipped.
                    For S = 0 To 43
                        If Pat(S) > "" Then PrintDoc = PrintDoc & LB(S) & ":" & Pat(S) & vbCrLf
                    Next
                    Call ArrangeText(PrintDoc)
                    Call PrintText(PrintDoc)
                End If
                If PrintDoc.Length > 0 Then
                    PrinterObject.HasMorePages = True
                Else
                    If R1 < R2 Then
                        R1 = R1 + 1
                        PrinterObject.HasMorePages = True
                    Else
                        PrinterObject.HasMorePages = False
                    End If
                End If

            Case 4

                PW = 1
                MaxN = 0
                If PageNo = 1 Then
                    For I = R1 To R2
                        If Chapter(I).Name > "" Then
                            Call LoadSecName(I)
                            For K = 1 To MS
                                If Section(I, K).Name > "" Then
                                    MaxN = MaxN + 1
                                    F(MaxN) = I
                                    FC(MaxN) = K
                                End If
                            Next
                        End If
                    Next
                    R1 = 1 : R2 = MaxN
                End If
                If PrintDoc.Length > 0 Then
                    Call PrintDo(PrintDoc)
                Else

                    ' As in case 3, each F/FC pair is one section, and leftover text in PrintDoc
                    ' carries its output over to following pages.
                    I = F(R1) : K = FC(R1)
                    Call LoadPat(I, K)
                    ' The section's name and grade are copied into shared variables before
                    ' PrintPro runs for this chapter and section.
                    SecName = Section(I, K).Name
                    SecGrade = Section(I, K).Grade
                    Call PrintPro(I, K)
                    Call PrintDo(PrintDoc)
                End If
                If PrintDoc.Length > 0 Then
                    PrinterObject.HasMorePages = True
                Else
                    If R1 < R2 Then
                        R1 = R1 + 1
                        PrinterObject.HasMorePages = True
                    Else
                        PrinterObject.HasMorePages = False
                    End If
                End If
        End Select

    End Sub


    ''' <summary>
    ''' Grid row I - 1 shows chapter I, because the grid is 0-based and Chapter is 1-based.
    ''' </summary>
    Private Sub SetChapName1(ByRef I As Integer)
        DataGridView1.Rows(I - 1).HeaderCell.Value = I.ToString
        DataGridView1.Rows(I - 1).Cells(0).Value = Chapter(I).Name
    End Sub

    Public Sub SetChapName()
        Dim I As Integer
        For I = 1 To MC
            Call SetChapName1(I)
        Next
    End Sub

    Public Sub ChapSelect()
        Dim K As Integer
        Dim CR As Integer

        ' The current row is converted to a 1-based chapter number.
        CR = DataGridView1.CurrentCell.RowIndex + 1
        ChapName = Chapter(CR).Name

        ' A nameless slot first asks for a name. The dialog sets ChapName and OkF, and Cancel
        ' returns focus to the grid without opening FormSec.
        If ChapName = "" Then
            ' ダイヤアログ呼び出し

            Dim NewForm As New FormInputChapName

            NewForm.Text = "章名の入力"

            NewForm.ShowDialog()

            If Not OkF Then
                DataGridView1.Focus()
                Exit Sub
            End If
            ' CF marks folder numbers already in use, and the search takes the first free one. The
            ' folder number is kept apart from the row, so rows can move without renaming folders.
            For K = 1 To MC
                If CF(K) = 0 Then Exit For
            Next
            Chapter(CR).FileNo = K
            CF(K) = 1
            Chapter(CR).Name = ChapName
            Call SetChapName1(CR)
            WF = True
            ' Each named chapter gets its own folder under ProbPath, named by FNFC from its folder
            ' number.
            My.Computer.FileSystem.CreateDirectory(IO.Path.Combine(ProbPath, FNFC(Chapter(CR).FileNo)))
        End If

        ChapNo = CR

        ' Names are saved before FormSec opens, so the new chapter is on disk first.
        If WF Then
            Call SaveChapName()
            WF = False
        End If
        Call LoadSecName(ChapNo)

        ' SecStart is only called when FormSec has already loaded. Otherwise Show opens it fresh.
        If FormSec.LoadF Then Call FormSec.SecStart()
        FormSec.Show()
    End Sub

    Public Sub MenuEdit(ByRef Index As Integer)
        Dim I, J, K, M, M1, LenC As Integer
        Dim C1, C2 As Integer
        Dim Ch2() As ChapterType
        ' This local LoadF hides the field of the same name and means only "refresh the grid and
        ' mark names unsaved". ErrF additionally clears the section data and closes FormSec.
        Dim LoadF As Boolean
        Dim ErrF As Boolean

        ErrF = False : LoadF = False : ReDim Ch2(MC)

        Try

            ' Any command above 6 cancels a pending move/copy mark.
            If Index > 6 Then EditCW = 0
            Call GetSelectRows(DataGridView1, C1, C2)
            LenC = C2 - C1 + 1

            Select Case Index

                Case 4
                    PA = C1 : PB = C2 : EditCW = 1 : EditSW = 0
                Case 5
                    PA = C1 : PB = C2 : EditCW = 2 : EditSW = 0
                Case 6 ' 行を挿入
                    ' Pasting at a row inside the marked range, other than its first row, is
                    ' refused.
                    If (C1 > PA) And (C1 <= PB) Then Exit Sub
                    LenC = PB - PA + 1
                    Select Case EditCW

                        Case 1 ' 行の移動
                            ' Move example: MC 10, PA 2, PB 3, C1 6. Removing the two rows shifts
                            ' the target to 4. Rows 4-10 slide up, the tail slides back down from
                            ' 4 onward, and the saved rows land at 4-5, giving order
                            ' 1,4,5,2,3,6,...
                            If C1 > PB Then C1 = C1 - LenC
                            For I = PA To PB
                                Call CopyChapterType(Chapter(I), Ch2(I))
                            Next
                            J = PA
                            For I = PB + 1 To MC
                                Call CopyChapterType(Chapter(I), Chapter(J))
                                J = J + 1
                            Next
                            J = MC
                            For I = MC - LenC To C1 Step -1
                                Call CopyChapterType(Chapter(I), Chapter(J))
                                J = J - 1
                            Next
                            J = C1
                            For I = PA To PB
                                Call CopyChapterType(Ch2(I), Chapter(J))
                                J = J + 1
                            Next
                        Case 2 ' 行のコピー
                            ' The last LenC rows must be empty, so shifting down drops no named
                            ' chapter.
                            If CheckSpace(LenC) = 0 Then Exit Sub
                            For I = PA To PB
                                Call CopyChapterType(Chapter(I), Ch2(I))
                            Next
                            J = MC
                            For I = MC - LenC To C1 Step -1
                                Call CopyChapterType(Chapter(I), Chapter(J))
                                J = J - 1
                            Next
                            I = C1
                            M = 1
                            For J = PA To PB
                                Call CopyChapterType(Ch2(J), Chapter(I))
                                ' Each copied named chapter gets a new free folder number, and its
                                ' folder is copied, so the copy has files of its own.
                                If Ch2(J).Name > "" Then
                                    Do While M <= MC
                                        If CF(M) = 0 Then Exit Do
                                        M = M + 1
                                    Loop
                                    Chapter(I).FileNo = M
                                    CF(M) = 1
                                    My.Computer.FileSystem.CopyDirectory(IO.Path.Combine(ProbPath, FNFC(Ch2(J).FileNo)), IO.Path.Combine(ProbPath, FNFC(Chapter(I).FileNo)))
                                End If
                                I = I + 1
                            Next
                    End Select
                    ' Chapter numbers have shifted, so the section data loaded for the old
                    ' numbering is discarded.
                    ErrF = True : LoadF = True
                    EditCW = 0

                Case 7 ' 行を削除
                    For I = C1 To C2
                        Call LoadSecName(I)
                        M1 = 0
                        For J = 1 To MS
                            ' A chapter with any named section is kept. OK moves on to the next
                            ' selected chapter, and Cancel stops the delete after the chapters
                            ' already deleted are shown and marked for saving.
                            If Section(I, J).Name > "" Then M1 = 1 : Exit For
                        Next
                        If M1 = 1 Then
                            K = MsgOKCancel("第" & Mid(Str(I), 2) & "章  " & Chapter(I).Name _
                                    & "  は、問題が登録されているため削除できません。")
                            If K = vbCancel Then Exit For
                        Else
                            Try
                                ' File and folder errors are ignored, so a missing folder does not
                                ' stop the delete.
                                My.Computer.FileSystem.DeleteFile(IO.Path.Combine(ProbPath, FNFC(Chapter(I).FileNo) & "\PAT.NAM"))
                            Catch Ex As Exception

                            End Try
                            Try
                                My.Computer.FileSystem.DeleteDirectory(IO.Path.Combine(ProbPath, FNFC(Chapter(I).FileNo)), FileIO.DeleteDirectoryOption.DeleteAllContents)
                            Catch ex As Exception

                            End Try
                            ' Chapter(0) serves as the blank template for emptied rows.
                            Call CopyChapterType(Chapter(0), Chapter(I))
                            LoadF = True : EditCW = 0
                        End If
                    Next

                Case 9
                    ' Blank insert example: MC 10 with rows 3-4 selected needs rows 9-10 empty.
                    ' Rows 3-8 then move to 5-10, and rows 3-4 are blanked.
                    If CheckSpace(LenC) = 0 Then Exit Sub
                    J = MC
                    For I = MC - LenC To C1 Step -1
                        Call CopyChapterType(Chapter(I), Chapter(J))
                        J = J - 1
                    Next
                    For I = C1 To C2
                        Call CopyChapterType(Chapter(0), Chapter(I))
                    Next
                    ErrF = True : LoadF = True
                    EditCW = 0

                Case 10 ' 空白行の削除
                    ' Rows are removed only when every selected row is empty. For example, with
                    ' rows 3-4 selected and MC 10, rows 5-10 move to 3-8 and rows 9-10 are
                    ' blanked.
                    For I = C1 To C2
                        If Chapter(I).Name > "" Then Exit Sub
                    Next
                    J = C1
                    For I = C2 + 1 To MC
                        Call CopyChapterType(Chapter(I), Chapter(J))
                        J = J + 1
                    Next
                    For I = MC - LenC + 1 To MC
                        Call CopyChapterType(Chapter(0), Chapter(I))
                    Next
                    ErrF = True : LoadF = True
                    EditCW = 0

                Case 13 ' 検索
                    ' PW selects find (1) or replace (2) over the selected chapters and sections 1
                    ' to MS.
                    PW = 1
                    Call FindWord(C1, C2, 1, MS)
                Case 14 ' 置換
                    PW = 2
                    Call FindWord(C1, C2, 1, MS)
                Case 16 ' 手入力
                    ' Only a named chapter can be renamed. Its numbering is unchanged, so section
                    ' data is kept.
                    I = C1
                    If Chapter(I).Name > "" Then
                        ChapName = Chapter(I).Name
                        Dim NewForm As New FormInputChapName
                        NewForm.Text = "章名の変更"
                        NewForm.ShowDialog()
                        If OkF Then
                            Chapter(I).Name = ChapName
                            LoadF = True
                        End If
                    End If
            End Select

            If LoadF Then
                If ErrF Then
                    Call Array.Clear(Section, 0, Section.Length)
                    Call Array.Clear(SF, 0, SF.Length)
                    FormSec.Close()
                End If
                Call SetChapName()
                WF = True
            End If

        Catch
            ' Any error in the edit shows its message instead of propagating.
            MsgBox(ErrorToString(Err.Number), MsgBoxStyle.Exclamation, "エラーメッセージ")
        End Try
    End Sub

    ''' <summary>
    ''' Returns 1 when the last K slots are all nameless and 0 otherwise. For example, MC 10 with K
    ''' 2 checks slots 9 and 10.
    ''' </summary>
    Private Function CheckSpace(ByRef K As Integer) As Integer
        Dim I As Integer
        For I = MC - K + 1 To MC
            If Chapter(I).Name > "" Then
                Return 0
            End If
        Next
        Return 1
    End Function



End Class
