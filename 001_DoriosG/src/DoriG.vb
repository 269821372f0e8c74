''' <summary>
''' Prints or previews one problem section, searches or replaces text across a range of chapters and
''' sections, and copies or moves sections between two folders. Every routine shows a modal dialog
''' and then reads the shared values OkF and PP, so a dialog must run before its result is read. PP
''' must hold the 1-based starting selection before SelectChap or SelectSec is called. Module fields
''' such as FWord, RWord, FA and FB carry the dialog input into the routines. FindWord and ProCopy
''' load chapter and section tables, change them in memory and then save them back.
''' </summary>
Module DoriG
    Public Const AppName = "ドリオス（問題作成）"
    Public Const ProjectName = "DoriosG"
    Public Const ProductID = "0505-7517"
    Public Const ProjectNo = 5
    Public Const RvProbF = 1 '問題フォルダーの変更は［ツール］―［フォルダーの変更］
    Public ChapName, SecName, SecGrade As String
    Public PNo1, PNo2 As Integer
    ''' <summary>
    ''' Holds 44 flags, indices 0 to 43, matching FindWord's loops; only patterns whose flag is True
    ''' are searched or replaced.
    ''' </summary>
    Public PatF(43) As Boolean
    Public FA, FB, FWord, RWord, DirPath As String
    Public EditCW, EditSW As Integer
    Public FormNo As Integer
    Public Const cFormNon = 0
    Public Const cFormChap = 1
    Public Const cFormSec = 2
    Public Const cFormPat = 3
    Public Const cFormFormula = 4
    Public Const cFormPicLib = 5
    Public Const cFormFound = 6
    Public Const MReplace = 20
    ''' <summary>
    ''' Sized by MReplace, so each array has 21 slots, indices 0 to 20.
    ''' </summary>
    Public WFind(MReplace), WReplace(MReplace) As String
    Public NFind, NReplace As Integer

    Public Sub PrintPro(ByVal CNo As Integer, ByVal SNo As Integer)

        Dim i As Integer

        Try

            If PW = 0 Then FormDisp.ClearPicture() Else SetDoriPaper()

            MakePro(Pro)

            YP = MarginTop
            XSpace = 0
            ProLevel = 1
            InitExp()
            ' Str puts a leading space before a positive number, and Mid(...,2) drops it: Str(3)
            ' is " 3", so the heading reads 第3章.
            If PW = 1 Then StartExp("&第" & Mid(Str(CNo), 2) & "章 " & Chapter(CNo).Name & "  第" & Mid(Str(SNo), 2) & "節 [" & Section(CNo, SNo).Grade & "] " & Section(CNo, SNo).Name)
            ' The leading entry Pro(0) is emitted only when it is non-empty.
            If Len(Pro(0)) > 0 Then StartExp(Pro(0))
            ' Problem i uses Pro(i), Pro(i+10), Pro(i+20) and Pro(i+30). The four groups stay
            ' apart only while NPro is at most 10; with 11, Pro(21) would be both answer 11 and
            ' hint 1.
            For i = 1 To NPro
                XSpace = 0
                ProLevel = 2
                StartExp(FnProNo(i) & " " & Pro(i))
                ' XSpace and ProLevel are set again for every entry, because the answer lines use
                ' a different indent and level from the problem line.
                XSpace = 32
                ProLevel = 3
                Dim S As String = Pro(i + 10)
                MakeAnswer(S)
                StartExp("【答え】" & S)
                ' Hints sit at i + 20, between the answers at i + 10 and the solutions at i + 30.
                S = Pro(i + 20)
                ' S > "" holds for any non-empty string, so empty hints and solutions print
                ' nothing.
                If S > "" Then StartExp("【ヒント】$" & S)
                S = Pro(i + 30)
                If S > "" Then StartExp("【解答】$" & S)
            Next
            XSpace = 0
            Dim SS As String = HP
            If SS > "" Then StartExp("【入力例】$" & SS)
        Catch ex As PatternException
        Catch ex As NextPageException
        Catch ex As Exception
            SystemError(ex)
        End Try

    End Sub

    Public Sub FindWord(ByRef ChapNo1 As Integer, ByRef ChapNo2 As Integer, ByRef SecNo1 As Integer, ByRef SecNo2 As Integer)
        Dim FindText, ReplaceText, LabelCaption As String
        ' PW chooses the mode: 1 searches, and 2 replaces and saves; other values scan without
        ' matching anything.
        If PW = 1 Then LabelCaption = "検索" Else LabelCaption = "置換"
        Dim R1 As Integer
        Dim NReplaceAll, i, ChapNo, SecNo, k As Integer

        Dim form As New FormFindCond
        form.ShowDialog()
        ' A cancelled dialog or an empty search word leaves before either progress form is shown.
        If OkF = False Then Exit Sub
        FindText = FWord
        If FindText = "" Then Exit Sub
        ReplaceText = RWord

        NReplaceAll = 0

        ' FormFound stays disabled while scanning, and its N counts listed sections; it is enabled
        ' again in both outcomes below.
        FormFound.Enabled = False
        FormFound.N = 0
        FormFound.Text = LabelCaption
        FormFound.Show()
        FormFinding.Text = LabelCaption & "中"
        FormFinding.Show()
        For ChapNo = ChapNo1 To ChapNo2
            If CancelF Then Exit For

            If Chapter(ChapNo).Name > "" Then
                LoadSecName(ChapNo)
                For SecNo = SecNo1 To SecNo2
                    ' DoEvents processes pending UI messages between sections, so CancelF can
                    ' change while the loop runs.
                    Application.DoEvents()
                    If CancelF Then Exit For
                    If Section(ChapNo, SecNo).Name > "" Then
                        FormFinding.DispName(ChapNo, SecNo)
                        FormFinding.Refresh()
                        ' Pattern data is loaded per section, so Pat holds only the current
                        ' section.
                        LoadPat(ChapNo, SecNo)
                        k = 0
                        Select Case PW
                            Case 1
                                For i = 0 To 43
                                    If PatF(i) = False Then Continue For
                                    ' In search mode a section is listed at most once: the first
                                    ' enabled pattern containing the word ends the inner loop.
                                    If InStr(Pat(i), FindText) > 0 Then
                                        FormFound.AddList(ChapNo, SecNo)
                                        Exit For
                                    End If
                                Next
                            Case 2
                                For i = 0 To 43
                                    If PatF(i) = False Then Continue For
                                    ' R1 is zeroed before each call and k sums it over all enabled
                                    ' patterns. The section is listed and saved only when k > 0,
                                    ' so sections without a match are not rewritten.
                                    R1 = 0
                                    ReplaceWord(Pat(i), FindText, ReplaceText, R1)
                                    k = k + R1
                                Next
                                If k > 0 Then
                                    FormFound.AddList(ChapNo, SecNo)
                                    SavePat(ChapNo, SecNo)
                                    NReplaceAll = NReplaceAll + k
                                End If
                        End Select
                    End If
                Next
            End If
        Next
        FormFinding.Close()
        If FormFound.N > 0 Then
            ' The first found row becomes current before the list is enabled and activated.
            FormFound.DataGridView1.CurrentCell = FormFound.DataGridView1.Rows(0).Cells(0)
            FormFound.Enabled = True
            FormFound.Activate()
        Else
            MsgBox("検索文字列が見つかりません。", MsgBoxStyle.Exclamation, LabelCaption)
            ' Mono does not close a disabled form.
            FormFound.Enabled = True
            FormFound.Close()
        End If
    End Sub

    Public Sub ProCopy(ByRef SW As Integer)
        Dim ChapA(MC), ChapB(MC) As ChapterType
        Dim FileNoA(MC), FileNoB(MC) As Integer
        Dim SecA(MC, MS), SecB(MC, MS) As SectionType
        Dim FileNoSA(MC, MS), FileNoSB(MC, MS) As Integer
        Dim Msg As String
        Dim CaptionText As String
        Dim i, ChapNoA, ChapNoB As Integer
        Dim SecNo1, SecNo2, SecNoA, SecNoB As Integer
        ' PP starts as SW; SW = 1 copies, and 2 also deletes the source files.
        PP = SW
        If SW = 1 Then CaptionText = "複写" Else CaptionText = "移動"
        Dim F As New FormInputFolder
        F.ShowDialog()
        If OkF = False Then Exit Sub

        LoadChapNameA(FA, ChapA, FileNoA)
        LoadChapNameA(FB, ChapB, FileNoB)

        PP = 1
        FormSelectChap.Text = CaptionText
        Msg = CaptionText & "元を選択してください。"
        SelectChap(ChapA, Msg)
        If OkF = False Then Exit Sub
        ChapNoA = PP
        ' An empty source chapter ends the operation before any target change.
        If ChapA(ChapNoA).Name = "" Then Exit Sub

        PP = 1
        FormSelectChap.Text = CaptionText
        Msg = CaptionText & "先を選択してください。"
        SelectChap(ChapB, Msg)
        If OkF = False Then Exit Sub
        ChapNoB = PP

        ' Copying or moving within the same chapter of the same folder is refused.
        If FA = FB And ChapNoA = ChapNoB Then
            MsgBox("同じ章内での" & CaptionText & "はできません。")
            Exit Sub
        End If
        ' An empty target chapter takes the first file number marked 0, gets the source chapter's
        ' name and its own directory, and the chapter list is saved at once.
        If ChapB(ChapNoB).Name = "" Then
            For i = 1 To MC
                If FileNoB(i) = 0 Then Exit For
            Next
            ChapB(ChapNoB).FileNo = i
            FileNoB(i) = 1
            ChapB(ChapNoB).Name = ChapA(ChapNoA).Name
            My.Computer.FileSystem.CreateDirectory(IO.Path.Combine(FB, FNFC(ChapB(ChapNoB).FileNo)))
            SaveChapNameA(FB, ChapB)
        End If

        LoadSecNameA(IO.Path.Combine(FA, FNFC(ChapA(ChapNoA).FileNo)), ChapNoA, SecA, FileNoSA)
        LoadSecNameA(IO.Path.Combine(FB, FNFC(ChapB(ChapNoB).FileNo)), ChapNoB, SecB, FileNoSB)

        PP = 1
        SelectSec(ChapNoA, ChapA(ChapNoA).Name, SecA, "どこから" & CaptionText & "しますか。")
        If OkF = False Then Exit Sub
        SecNo1 = PP
        SelectSec(ChapNoA, ChapA(ChapNoA).Name, SecA, "どこまでを" & CaptionText & "しますか。")
        If OkF = False Then Exit Sub
        SecNo2 = PP

        PP = 1
        SelectSec(ChapNoB, ChapB(ChapNoB).Name, SecB, "どこへ" & CaptionText & "しますか。")
        If OkF = False Then Exit Sub
        SecNoB = PP

        ' Every target slot must exist: copying sections 3 to 5 into slot 18 needs 18 + 5 − 3 = 20
        ' to be at most MS.
        If SecNo1 > SecNo2 Or (SecNoB + SecNo2 - SecNo1) > MS Then Exit Sub

        For SecNoA = SecNo1 To SecNo2
            ' An empty source slot clears the matching target slot: its file number is freed and
            ' it is reset from the Section(0, 0) template.
            If SecA(ChapNoA, SecNoA).Name = "" Then
                If SecB(ChapNoB, SecNoB).Name > "" Then
                    FileNoSB(ChapNoB, SecB(ChapNoB, SecNoB).FileNo) = 0
                    CopySectionType(Section(0, 0), SecB(ChapNoB, SecNoB))
                End If
                GoTo NextSecNo
            End If
            ' A target slot without a file gets the first free section file number in that
            ' chapter.
            If SecB(ChapNoB, SecNoB).Name = "" Then
                For i = 1 To MS
                    If FileNoSB(ChapNoB, i) = 0 Then Exit For
                Next
                FileNoSB(ChapNoB, i) = 1
                SecB(ChapNoB, SecNoB).FileNo = i
            End If
            SecB(ChapNoB, SecNoB).Name = SecA(ChapNoA, SecNoA).Name
            SecB(ChapNoB, SecNoB).Grade = SecA(ChapNoA, SecNoA).Grade
            SecB(ChapNoB, SecNoB).ProN = SecA(ChapNoA, SecNoA).ProN
            ' The question file is copied with overwrite enabled, so an existing target file is
            ' replaced.
            My.Computer.FileSystem.CopyFile(IO.Path.Combine(FA, FNFQ(ChapA(ChapNoA).FileNo, SecA(ChapNoA, SecNoA).FileNo)), _
                IO.Path.Combine(FB, FNFQ(ChapB(ChapNoB).FileNo, SecB(ChapNoB, SecNoB).FileNo)), True)
            If SW = 2 Then
                Try
                    ' A failed delete is ignored, and the source slot is still freed and reset.
                    My.Computer.FileSystem.DeleteFile(IO.Path.Combine(FA, FNFQ(ChapA(ChapNoA).FileNo, SecA(ChapNoA, SecNoA).FileNo)))
                Catch ex As Exception
                End Try
                FileNoSA(ChapNoA, SecA(ChapNoA, SecNoA).FileNo) = 0
                CopySectionType(Section(0, 0), SecA(ChapNoA, SecNoA))
            End If
NextSecNo:
            ' SecNoB advances for every source slot, empty ones included, so the target range
            ' keeps the source's spacing.
            SecNoB = SecNoB + 1
        Next

        ' The target section list is always saved; the source list is saved only when moving,
        ' because only then was it changed.
        SaveSecNameA(IO.Path.Combine(FB, FNFC(ChapB(ChapNoB).FileNo)), ChapNoB, SecB)
        If SW = 2 Then SaveSecNameA(IO.Path.Combine(FA, FNFC(ChapA(ChapNoA).FileNo)), ChapNoA, SecA)

        ' Open chapter and section forms are reloaded so they show the new tables.
        If FormChap.LoadF Then
            LoadChapName()
            FormChap.SetChapName()
        End If
        If FormSec.LoadF Then
            LoadSecName(ChapNo)
            If FormSec.LoadF Then FormSec.SecStart()
        End If
    End Sub

    Public Sub SelectChap(ByRef A() As ChapterType, Optional ByRef LabelCaption As String = Nothing)
        Dim i As Integer
        With FormSelectChap
            ' Without a caption the label is hidden.
            If IsNothing(LabelCaption) Then
                .Label1.Visible = False
            Else
                .Label1.Visible = True
                .Label1.Text = LabelCaption
            End If
            With .List1
                .Items.Clear()
                For i = 1 To MC
                    .Items.Add(FNListChap(i, A(i)))
                Next
                ' PP is 1-based while the list index is 0-based; PP = 1 selects the first of the
                ' MC chapter entries.
                .SelectedIndex = PP - 1
            End With
            .ShowDialog()
        End With
    End Sub

    Public Sub SelectSec(ByRef ChapNo As Integer, ByRef ChapName As String, ByRef A(,) As SectionType, Optional ByRef LabelCaption As String = Nothing)
        Dim i As Integer
        With FormSelectSec
            If IsNothing(LabelCaption) Then
                .Label1.Visible = False
            Else
                .Label1.Visible = True
                .Label1.Text = LabelCaption
            End If
            .Text = "第" & Mid(Str(ChapNo), 2) & "章  " & ChapName
            With .List1
                .Items.Clear()
                For i = 1 To MS
                    .Items.Add(FNListSec(i, A(ChapNo, i)))
                Next
                ' The same 1-based PP rule applies to the MS section entries.
                .SelectedIndex = PP - 1
            End With
            .ShowDialog()
        End With
    End Sub

End Module
