' Shows one chapter's sections as a single-column grid inside the FormMain MDI window, and lets
' the user open, rearrange, copy, delete, insert, rename, search and print them. On load, SecStart
' takes the chapter from ChapNo, fills one grid row per section slot and restores the scroll
' position and current row that SecSelect stores before it opens FormPat. MenuEdit changes the
' Section entries of Chap, redraws the grid and sets WF; WF makes Deactivate or FormClosed call
' SaveSecName. A move or copy takes two calls: index 4 or 5 records ChapA, PA and PB, and a later
' index 6 pastes at the selected row. MenuPrintDo runs once per page and keeps its position in
' Static variables.
Imports System.IO
Friend Class FormSec
    ''' <summary>
    ''' True from the end of FormSec_Load until FormClosed.
    ''' </summary>
    Public LoadF As Boolean

    ''' <summary>
    ''' Chapter shown by this form, copied from ChapNo in SecStart; each grid row and edit refers to
    ''' it.
    ''' </summary>
    Private Chap As Integer
    ''' <summary>
    ''' ChapA, PA and PB hold the source chapter and first and last source rows, set by MenuEdit
    ''' index 4 or 5; ChapB is the chapter current at paste time.
    ''' </summary>
    Private ChapA As Integer
    Private ChapB As Integer
    Private PA As Integer
    Private PB As Integer
    ''' <summary>
    ''' Set after any edit that redraws the grid and cleared once SaveSecName(Chap) runs, so names
    ''' are written only when something changed.
    ''' </summary>
    Private WF As Boolean

    Public Sub New()
        MyBase.New()

        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.MdiParent = My.Forms.FormMain
        My.Forms.FormMain.Show()
    End Sub

    Private Sub FormSec_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim CharW As Single

        LoadForm(Me, Nothing)
        DataGridView1.ContextMenuStrip = My.Forms.FormMain.ContextMenuStrip1
        SetObject(DataGridView1.Font)
        SetDGVStyle(DataGridView1)

        With DataGridView1
            ' The width of "AA" minus the width of "A" gives one character's width and cancels the
            ' fixed padding MeasureString adds to each measurement.
            CharW = Me.CreateGraphics.MeasureString("AA", .Font).Width - Me.CreateGraphics.MeasureString("A", .Font).Width
            ' One grid row per section slot: row index r shows section r + 1, as SetSecName1 and
            ' SecSelect both assume.
            .RowCount = MS
            .ColumnCount = 1
            ' Default header width is eight characters plus 2 pixels; the width the user leaves is
            ' stored under the same key in FormClosed.
            .RowHeadersWidth = GetKeyInt(Me.Name, "ColWidth0", 8 * CharW + 2)
            .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        SecStart()
        ' Set last, after SecStart has filled the grid.
        LoadF = True
    End Sub

    Private Sub FormSec_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        DataGridView1.Focus()
    End Sub

    Private Sub FormSec_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        ' Leaving the form saves pending name changes, so another form opened next reads the
        ' updated names.
        If WF Then
            SaveSecName(Chap)
            WF = False
        End If
    End Sub

    Private Sub FormSec_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.F1 Then
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "編集(節名).htm")
        End If
    End Sub

    Private Sub FormSec_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        If WF Then
            SaveSecName(Chap)
            WF = False
        End If
        ' Form layout and header width are persisted even when nothing was edited.
        SaveForm(Me, Nothing)
        SetKeyInt(Me.Name, "ColWidth0", DataGridView1.RowHeadersWidth)
        LoadF = False
    End Sub

    Private Sub DataGridView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        SecSelect()
    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y

        If eventArgs.Button = System.Windows.Forms.MouseButtons.Right Then
            SetCellPos(DataGridView1, X, Y)
            ' SetCellPos runs first; when OkF is false afterwards the click leaves activation and
            ' selection alone.
            If Not OkF Then Exit Sub
            Me.Activate()
            DataGridView1.Select()
        End If
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        Dim KeyCode As Keys = e.KeyCode

        If KeyCode = Keys.Enter Then
            SecSelect()
            ' SecSelect has already read CurrentCell; suppressing the key stops the grid's own
            ' Enter handling from moving to the next row.
            e.SuppressKeyPress = True
        ElseIf KeyCode = Keys.Escape Then
            Close()
        End If

    End Sub

    Public Sub MenuPrintDo()
        ' Static so the selection and the list of named rows survive between the per-page calls;
        ' they are reloaded only when PageNo is 1.
        Static SelFrom, SelTo As Integer
        Static SecPos(MS) As Integer
        Dim Sk, Sl, Si, SPos As Integer
        Dim J, u, pg As Integer

        If PageNo = 1 Then GetSelectRows(DataGridView1, SelFrom, SelTo)
        ' u rows fit under the one header line. Example: PrintRowN 50 and selection 1..120 give u
        ' 49, pages of rows 1..49, 50..98 and 99..120, and HasMorePages False after the third.
        u = PrintRowN - 1
        Select Case MenuNo
            Case 2 'Section Only
                Sk = SelFrom
                Sl = SelFrom + u - 1
                If Sl > SelTo Then Sl = SelTo
                pg = 0
                J = 0
                ' Str gives a leading blank for a positive number (Str(3) is " 3"), so Mid(…, 2)
                ' keeps just the digits.
                PrintOut(pg, J, "第" & Mid(Str(Chap), 2) & "章  " & Chapter(Chap).Name)
                J += 1
                For Si = Sk To Sl
                    PrintOut(pg, J, FNListSec(Si, Section(Chap, Si)))
                    J += 1
                Next
                If Sl < SelTo Then
                    SelFrom = SelFrom + u
                    PrinterObject.HasMorePages = True
                Else
                    PrinterObject.HasMorePages = False
                End If

            Case 3 'Section & Rotu
                Si = 0
                If PageNo = 1 Then
                    ' Blank rows are dropped; SecPos(1..Si) lists the named rows, and
                    ' SelFrom/SelTo then count through SecPos instead of grid rows.
                    For Sk = SelFrom To SelTo
                        If Section(Chap, Sk).Name > "" Then
                            Si += 1
                            SecPos(Si) = Sk
                        End If
                    Next Sk
                    SelFrom = 1
                    SelTo = Si
                End If

                ' Text left in PrintDoc after the last page is printed first; a new section is
                ' loaded only once it is empty.
                If PrintDoc.Length > 0 Then
                    PrintText(PrintDoc)
                Else
                    SPos = SecPos(SelFrom)
                    LoadPat(Chap, SPos)
                    PrintDoc = "第" & Mid(Str(Chap), 2) & "章 " & Chapter(Chap).Name _
                              & "  第" & Mid(Str(SPos), 2) & "節 " & Section(Chap, SPos).Name & vbCrLf
                    ' Adds a line for each non-empty Pat(J), J 0 to 43, as LB(J), a colon and the
                    ' text.
                    For J = 0 To 43
                        If Pat(J) > "" Then PrintDoc = PrintDoc & LB(J) & ":" & Pat(J) & vbCrLf
                    Next J
                    ArrangeText(PrintDoc)
                    PrintText(PrintDoc)
                End If
                ' Text still in PrintDoc asks for another page of the same section; otherwise the
                ' next listed section is taken, or printing ends after the last one.
                If PrintDoc.Length > 0 Then
                    PrinterObject.HasMorePages = True
                Else
                    If SelFrom < SelTo Then
                        SelFrom = SelFrom + 1
                        PrinterObject.HasMorePages = True
                    Else
                        PrinterObject.HasMorePages = False
                    End If
                End If

            Case 4  'Phrase
                PW = 1
                Sl = 0

                ' Same compaction as case 3, so only named sections are sent to PrintPro.
                If PageNo = 1 Then
                    For Sk = SelFrom To SelTo
                        If Section(Chap, Sk).Name > "" Then
                            Sl = Sl + 1
                            SecPos(Sl) = Sk
                        End If
                    Next Sk
                    SelFrom = 1
                    SelTo = Sl
                End If

                If PrintDoc.Length > 0 Then
                    Call PrintDo(PrintDoc)
                Else
                    SPos = SecPos(SelFrom)
                    LoadPat(Chap, SPos)
                    SecName = Section(Chap, SPos).Name
                    SecGrade = Section(Chap, SPos).Grade
                    PrintPro(Chap, SPos)
                    Call PrintDo(PrintDoc)
                End If

                If PrintDoc.Length > 0 Then
                    PrinterObject.HasMorePages = True
                Else
                    If SelFrom < SelTo Then
                        SelFrom = SelFrom + 1
                        PrinterObject.HasMorePages = True
                    Else
                        PrinterObject.HasMorePages = False
                    End If
                End If
        End Select

    End Sub

    Public Sub MenuEdit(ByRef Index As Integer)
        Dim SPos, SDest, Cv As Integer
        Dim J, SU, SV, SSU, SSV, SW As Integer
        Dim Ref As Boolean
        Dim SS(MS) As SectionType
        Dim td As String
        Dim toFile As String
        Dim SecW As FormInputSecName

        Ref = False
        ' Any command above 6 cancels a pending move or copy source.
        If Index > 6 Then EditSW = 0 '削除なら

        ' SU and SV are the first and last selected rows; SW is how many rows that spans.
        GetSelectRows(DataGridView1, SU, SV)
        SW = SV - SU + 1
        Select Case Index
            Case 4 '移動元設定
                ChapA = Chap
                PA = SU
                PB = SV
                EditSW = 1
                EditCW = 0
            Case 5 'コピー元設定
                ChapA = Chap
                PA = SU
                PB = SV
                EditSW = 2
                EditCW = 0
            Case 6 '貼付け
                ChapB = Chap
                SW = PB - PA + 1
                ' Pasting inside the source block in the same chapter, after its first row, is
                ' ignored.
                If ChapA = ChapB And SU > PA And SU <= PB Then Exit Sub
                If EditSW = 1 And ChapA = ChapB Then
                    '移動
                    If SU > PB Then SU = SU - SW
                    For SSU = PA To PB
                        CopySectionType(Section(ChapA, SSU), SS(SSU))
                    Next SSU

                    SSV = PA
                    For SSU = PB + 1 To MS
                        Section(ChapA, SSV) = Section(ChapA, SSU)
                        SSV += 1
                    Next SSU
                    '後をずらし
                    SSV = MS
                    For SSU = MS - SW To SU Step -1
                        CopySectionType(Section(ChapB, SSU), Section(ChapB, SSV))
                        SSV -= 1
                    Next SSU
                    SSV = SU
                    For SSU = PA To PB
                        CopySectionType(SS(SSU), Section(ChapB, SSV))
                        SSV += 1
                    Next SSU
                Else
                    '容量チェック
                    If CheckSpace(SW) = 0 Then
                        Exit Sub
                    End If
                    '元を記録
                    For SSU = PA To PB
                        CopySectionType(Section(ChapA, SSU), SS(SSU))
                    Next SSU
                    '後をずらし
                    SSV = MS
                    For SSU = MS - SW To SU Step -1
                        CopySectionType(Section(ChapB, SSU), Section(ChapB, SSV))
                        SSV -= 1
                    Next SSU
                    SSV = SU
                    ' J carries over between sections, so each search for an SF slot with value 0
                    ' begins where the last one stopped.
                    J = 1
                    For SSU = PA To PB
                        CopySectionType(SS(SSU), Section(ChapB, SSV))
                        If SS(SSU).Name > "" Then
                            '存在するパターンをコピー
                            For J = J To MS
                                If SF(ChapB, J) = 0 Then
                                    Exit For
                                End If
                            Next
                            ' The source section's file is copied to a new file under the target
                            ' position, and the copy gets its own slot number J.
                            td = Path.Combine(ProbPath, FNFQ(Chapter(ChapA).FileNo, SS(SSU).FileNo))
                            Section(ChapB, SSV).FileNo = J
                            SF(ChapB, J) = 1
                            toFile = Path.Combine(ProbPath, FNFP(ChapB, SSV))
                            My.Computer.FileSystem.CopyFile(td, toFile, True)
                        End If
                        SSV = SSV + 1
                    Next SSU
                    ' A move between chapters deletes the source files, frees their SF slots,
                    ' closes the gap in ChapA and blanks the tail.
                    If EditSW = 1 Then
                        '元を削除
                        For SSU = PA To PB
                            If Section(ChapA, SSU).Name > "" Then
                                Try
                                    My.Computer.FileSystem.DeleteFile(Path.Combine(ProbPath, FNFP(ChapA, SSU)))
                                Catch ex As Exception
                                End Try
                                SF(ChapA, Section(ChapA, SSU).FileNo) = 0
                                CopySectionType(Section(0, 0), Section(ChapA, SSU))
                            End If
                        Next
                        '後をずらし
                        SPos = PA
                        For SSV = PB + 1 To MS
                            CopySectionType(Section(ChapA, SSV), Section(ChapA, SPos))
                            SPos += 1
                        Next SSV
                        'あき欄クリア
                        For SDest = SPos To MS
                            CopySectionType(Section(0, 0), Section(ChapA, SPos))
                            SPos += 1
                        Next SDest
                        ' Saved here because Deactivate and FormClosed only save Chap, and ChapA
                        ' may differ from it.
                        Call SaveSecName(ChapA)
                    End If
                End If
                Ref = True

                EditSW = 0

            ' Named rows in the selection are cleared in place after confirmation; later rows do
            ' not move up. A failed file delete is ignored.
            Case 7 '節削除
                Cv = MsgBox("削除してよろしいですか。", MsgBoxStyle.OkCancel, "削除")
                If Cv = MsgBoxResult.Cancel Then
                    Exit Sub
                End If
                For SSU = SU To SV
                    If Section(Chap, SSU).Name > "" Then
                        Try
                            My.Computer.FileSystem.DeleteFile(Path.Combine(ProbPath, FNFP(Chap, SSU)))
                        Catch ex As Exception
                        End Try
                        SF(Chap, Section(Chap, SSU).FileNo) = 0
                        CopySectionType(Section(0, 0), Section(Chap, SSU))
                    End If
                Next SSU
                Ref = True
                EditSW = 0

            Case 9 '節挿入
                If CheckSpace(SW) = 0 Then
                    Exit Sub
                End If
                '挿入位置から、右に移動
                SSV = MS
                ' Rows SU..MS-SW move down by SW, then SU..SV are blanked. Example: SU 3, SV 4
                ' moves rows 3..MS-2 to 5..MS.
                For SSU = MS - SW To SU Step -1
                    CopySectionType(Section(Chap, SSU), Section(Chap, SSV))
                    SSV -= 1
                Next SSU
                For SSU = SU To SV
                    CopySectionType(Section(0, 0), Section(Chap, SSU))
                Next SSU
                Ref = True
                EditSW = 0

            Case 10 '消去
                ' Removes the selected rows only when all are blank; any named row ends the
                ' command without a message.
                For SSU = SU To SV
                    If Section(Chap, SSU).Name > "" Then
                        Exit Sub
                    End If
                Next SSU
                SSV = SU
                For SSU = SV + 1 To MS
                    CopySectionType(Section(Chap, SSU), Section(Chap, SSV))
                    SSV += 1
                Next SSU
                For SSU = MS - SW + 1 To MS
                    CopySectionType(Section(0, 0), Section(Chap, SSU))
                Next
                Ref = True
                EditSW = 0

            Case 13, 14 '全体検索
                ' Index 13 gives PW 1 and 14 gives PW 2; the search is limited to this chapter and
                ' the selected rows.
                PW = Index - 12
                FindWord(Chap, Chap, SU, SV)
            Case 16 '名称変更

                ' Only the first selected row is renamed, and only when it already has a name; the
                ' dialog reads and returns SecName and SecGrade.
                SSU = SU
                If Section(Chap, SSU).Name > "" Then
                    SecName = Section(Chap, SSU).Name
                    SecGrade = Section(Chap, SSU).Grade
                    SecW = New FormInputSecName
                    SecW.Text = "節名の変更"

                    SecW.ShowDialog()

                    If OkF Then
                        Section(Chap, SSU).Name = SecName
                        Section(Chap, SSU).Grade = SecGrade
                        Ref = True
                    End If
                End If
        End Select
        If Ref Then
            SetSecName()
            WF = True
        End If
    End Sub
    ''' <summary>
    ''' Returns 1 when the last K rows of Chap have no names, otherwise 0; callers need this free
    ''' tail before shifting rows down.
    ''' </summary>
    Private Function CheckSpace(ByRef K As Integer) As Integer
        Dim I As Integer
        For I = MS - K + 1 To MS
            If Section(Chap, I).Name > "" Then
                Return 0
            End If
        Next I
        Return 1
    End Function

    Public Sub SecStart()
        Chap = ChapNo
        Me.Text = "第" & Mid(Str(Chap), 2) & "章  " & Chapter(Chap).Name

        DataGridView1.TopLeftHeaderCell.Value = "NO"
        DataGridView1.Columns(0).HeaderCell.Value = "RN 節名"
        SetSecName()
        ' Restores the scroll position and current row that SecSelect saved for this chapter.
        DataGridView1.FirstDisplayedScrollingRowIndex = Chapter(Chap).SecTop
        DataGridView1.CurrentCell = DataGridView1.Rows(Chapter(Chap).SecPos).Cells(0)

    End Sub
    Public Sub SecSelect()
        ' Sets ChapNo back to this form's chapter, since another form may have changed it.
        ChapNo = Chap
        SecNo = DataGridView1.CurrentCell.RowIndex + 1

        SecName = Section(ChapNo, SecNo).Name
        SecGrade = Section(ChapNo, SecNo).Grade

        ' An unnamed slot first asks for a name; cancelling returns focus to the grid and does not
        ' open FormPat.
        If SecName = "" Then
            Dim SecW As New FormInputSecName
            SecW.Text = "節名の入力"

            SecW.ShowDialog()

            If Not OkF Then
                DataGridView1.Focus()
                Exit Sub
            End If
        End If
        Chapter(ChapNo).SecTop = DataGridView1.FirstDisplayedScrollingRowIndex
        ' Stored zero-based, as a grid row index, so SecStart can select it directly.
        Chapter(ChapNo).SecPos = SecNo - 1
        ShowForm(My.Forms.FormPat)
    End Sub

    ''' <summary>
    ''' Redraws all MS rows.
    ''' </summary>
    Private Sub SetSecName()
        Dim I As Integer
        For I = 1 To MS
            SetSecName1(I)
        Next I
    End Sub
    Public Sub SetSecName1(ByRef I As Integer)
        DataGridView1.Rows(I - 1).HeaderCell.Value = I.ToString
        ' The row header carries the number, so the cell shows FNListSec's text from its fourth
        ' character on.
        DataGridView1.Rows(I - 1).Cells(0).Value = Mid(FNListSec(I, Section(Chap, I)), 4)
    End Sub
End Class
