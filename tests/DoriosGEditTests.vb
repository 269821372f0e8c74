''' <summary>DoriosG's moving, renaming, blank rows and replacing over chapters and sections.</summary>
<Collection("One user")>
Public Class DoriosGEditTests
    ''' <summary>
    ''' xUnit makes a new instance for every test, so each test gets these fields afresh. The
    ''' collection attribute keeps these tests from running in parallel with each other.
    ''' </summary>
    Private ReadOnly F As DoriosG.FormMain = DoriosGApp.Main()
    Private ReadOnly Chap As DoriosG.FormChap = DForms.FormChap

    ''' <summary>
    ''' This lists the names of sections 1 to Count of chapter C as DoriSub holds them.
    ''' </summary>
    Private Function Names(ByVal C As Integer, ByVal Count As Integer) As String()
        Return Enumerable.Range(1, Count).Select(Function(S) DoriosG.DoriSub.Section(C, S).Name).ToArray()
    End Function

    <Fact>
    Public Sub ASectionCutAndPastedMovesWithinItsChapter()
        ' The rows start as A B C. Cutting row 1 and pasting at row 4 gives B C A, and the FileNo
        ' check shows file 1 moving with its name.
        Dim Sec = OpenChapter(2)
        SelectRow(Sec.DataGridView1, 1)
        Click(F.MenuEdit, F.mnuCut)
        SelectRow(Sec.DataGridView1, 4)
        Click(F.MenuEdit, F.mnuPaste)
        Assert.Equal({"分配法則", "分数をふくむ式", "式の値"}, Names(2, 3))
        Assert.Equal(1, DoriosG.DoriSub.Section(2, 3).FileNo)
        ' Leaving the window writes the new order.
        Chap.Activate()
        Dim Saved = ReadSjis(Path.Combine(DBank, "CHAP2", "PAT.NAM"))
        Assert.True(Saved.IndexOf("分数をふくむ式") < Saved.IndexOf("式の値"))
        ' Moved up again, before the first row.
        Sec.Activate()
        ' Cutting row 3 and pasting at row 1 puts A back first, restoring the order the test began
        ' with.
        SelectRow(Sec.DataGridView1, 3)
        Click(F.MenuEdit, F.mnuCut)
        SelectRow(Sec.DataGridView1, 1)
        Click(F.MenuEdit, F.mnuPaste)
        Assert.Equal({"式の値", "分配法則", "分数をふくむ式"}, Names(2, 3))
    End Sub

    <Fact>
    Public Sub ASectionCutIntoAnotherChapterTakesItsFileAlong()
        ' Across chapters the pattern file is moved: the text is the same under the new FileNo in
        ' CHAP2. The old file is deleted, its slot is left unnamed, and its name is gone from
        ' CHAP1's list.
        Dim Sec = OpenChapter(1)
        SelectRow(Sec.DataGridView1, 6)
        Dim Source As String = Path.Combine(DBank, "CHAP1", "PROB6.PAT")
        Dim Before = ReadSjis(Source)
        Click(F.MenuEdit, F.mnuCut)
        Sec = OpenChapter(2)
        SelectRow(Sec.DataGridView1, 10)
        Click(F.MenuEdit, F.mnuPaste)
        Dim Moved = DoriosG.DoriSub.Section(2, 10)
        Assert.Equal("四則の混じった計算", Moved.Name)
        Assert.Equal(Before, ReadSjis(Path.Combine(DBank, "CHAP2", "PROB" & Moved.FileNo & ".PAT")))
        Assert.False(File.Exists(Source))
        Assert.Equal("", DoriosG.DoriSub.Section(1, 6).Name)
        Assert.DoesNotContain("四則の混じった計算", ReadSjis(Path.Combine(DBank, "CHAP1", "PAT.NAM")))
    End Sub

    <Fact>
    Public Sub BlankRowsAreInsertedAndOnlyBlankRowsRemoved()
        Dim Sec = OpenChapter(1)
        Dim Original = Names(1, 3)
        SelectRow(Sec.DataGridView1, 1)
        Click(F.MenuEdit, F.mnuInsert)
        ' A blank row at 1 pushes the first two names down one place.
        Assert.Equal({""}.Concat(Original.Take(2)), Names(1, 3))
        ' A named row is not removed.
        SelectRow(Sec.DataGridView1, 2)
        ' Delete on a named row leaves the list unchanged; only the blank row at 1 is taken out
        ' afterwards.
        Click(F.MenuEdit, F.mnuDelete)
        Assert.Equal({""}.Concat(Original.Take(2)), Names(1, 3))
        SelectRow(Sec.DataGridView1, 1)
        Click(F.MenuEdit, F.mnuDelete)
        Assert.Equal(Original, Names(1, 3))
        ' The same for chapters, which closes the section window.
        Chap.Activate()
        SelectRow(Chap.DataGridView1, 1)
        Click(F.MenuEdit, F.mnuInsert)
        Assert.Equal({"", "正負の数", "文字式"}, Enumerable.Range(1, 3).Select(Function(C) DoriosG.DoriSub.Chapter(C).Name))
        ' Inserting a chapter row hides the section window that was opened for chapter 1.
        Assert.False(Sec.Visible)
        Click(F.MenuEdit, F.mnuDelete)
        Assert.Equal("正負の数", DoriosG.DoriSub.Chapter(1).Name)
    End Sub

    <Fact>
    Public Sub SectionsAndChaptersAreRenamed()
        Dim Sec = OpenChapter(1)
        SelectRow(Sec.DataGridView1, 5)
        Click(F.MenuEdit, F.mnuRename, Naming("累乗と指数"))
        Assert.Equal("累乗と指数", DoriosG.DoriSub.Section(1, 5).Name)
        Assert.Contains("累乗と指数", CStr(Sec.DataGridView1.Rows(4).Cells(0).Value))
        Chap.Activate()
        Assert.Contains("累乗と指数", ReadSjis(Path.Combine(DBank, "CHAP1", "PAT.NAM")))
        SelectRow(Chap.DataGridView1, 2)
        ' Renaming chapter 2 twice ends on 文字式, the name it had at the start, so later tests see
        ' the same chapter names.
        For Each Name1 In {"文字と式", "文字式"}
            Click(F.MenuEdit, F.mnuRename, Naming(Name1))
            Assert.Equal(Name1, DoriosG.DoriSub.Chapter(2).Name)
            Assert.Equal(Name1, Chap.DataGridView1.Rows(1).Cells(0).Value)
        Next
    End Sub

    ''' <summary>Runs find (Item mnuFind) or replace over the selected chapter rows.</summary>
    Private Sub FindOver(ByVal ChapRow As Integer, ByVal Item As ToolStripMenuItem, ByVal Word As String, Optional ByVal NewWord As String = "")
        Chap.Activate()
        SelectRow(Chap.DataGridView1, ChapRow)
        ' The dialog callback fills the search word and the replacement, which is empty for a
        ' plain find, then presses OK.
        Click(F.MenuEdit, Item, Sub(D)
                                    CType(D, DoriosG.FormFindCond).Combo1.Text = Word
                                    CType(D, DoriosG.FormFindCond).Combo2.Text = NewWord
                                    CType(D, DoriosG.FormFindCond).btnOK.PerformClick()
                                End Sub)
    End Sub

    <Fact>
    Public Sub ReplaceOverAChapterRewritesThePatternsAndListsThem()
        ' The pattern file's text is saved first and written back in Finally, so later tests read
        ' it unchanged even if an assertion fails.
        Dim Pattern As String = Path.Combine(DBank, "CHAP2", "PROB2.PAT")
        Dim Before = ReadSjis(Pattern)
        Try
            FindOver(2, F.mnuReplace, "分配法則", "分配のきまり")
            Assert.Equal(1, DForms.FormFound.N)
            Assert.Contains("分配法則", CStr(DForms.FormFound.DataGridView1.Rows(0).Cells(0).Value))
            Dim After = ReadSjis(Pattern)
            Assert.Contains("分配のきまり", After)
            Assert.DoesNotContain("分配法則", After)
        Finally
            If DForms.FormFound.LoadF Then DForms.FormFound.Close()
            WriteSjis(Pattern, Before)
        End Try
    End Sub

    <Fact>
    Public Sub CancellingTheSearchListsNothing()
        ' The searching window is cancelled as soon as it loads. Shown is cleared so that only
        ' this search's messages are compared.
        AddHandler DForms.FormFinding.Load, Sub(S, E) DForms.FormFinding.btnCancel.PerformClick()
        Shown.Clear()
        FindOver(2, F.mnuFind, "分配法則")
        Assert.Equal({"検索文字列が見つかりません。"}, Shown)
        Assert.False(DForms.FormFound.LoadF)
    End Sub

    <Fact>
    Public Sub AHitInTheFoundListIsSearchedAgainAndOpened()
        FindOver(2, F.mnuFind, "分配法則")
        Dim Found = DForms.FormFound
        Assert.Equal(1, Found.N)
        ' Searching the list again marks the rows that hold the new word.
        Found.Activate()
        SelectRow(Found.DataGridView1, 1)
        Click(F.MenuEdit, F.mnuFind, Sub(D)
                                         CType(D, DoriosG.FormFindCond).Combo1.Text = "a(x+b)"
                                         CType(D, DoriosG.FormFindCond).btnOK.PerformClick()
                                     End Sub)
        ' The sixth character of the row's first cell becomes "*" when the row holds the second
        ' word.
        Assert.Equal("*", Mid(CStr(Found.DataGridView1.Rows(0).Cells(0).Value), 6, 1))
        PressOn(Found.DataGridView1, Keys.Enter)
        Assert.True(DForms.FormPat.Visible)
        Assert.Contains("分配法則", DForms.FormPat.Text)
        Assert.Contains("P01:{a=#:b=#}a(x+b)", DForms.FormPat.Text1.Text)
        ' While the opened pattern is showing, the found list stays disabled.
        Assert.False(Found.Enabled)
    End Sub

    <Fact>
    Public Sub SectionsAreMovedIntoAnotherProblemFolder()
        Dim Other As String = Path.Combine(NewFolder(), "Problem")
        Directory.CreateDirectory(Other)
        Dim Source As String = Path.Combine(DBank, "CHAP1", "PROB4.PAT")
        Dim Before = ReadSjis(Source)
        ' Each selection dialog takes the next index in turn; once the queue is empty, Enter
        ' accepts the current selection.
        Dim Picks As New Queue(Of Integer)({0, 0, 3, 3, 0})
        Click(F.MenuTool, F.mnuMoveSec, Sub(D)
                                            If TypeOf D Is DoriosG.FormInputFolder Then
                                                CType(D, DoriosG.FormInputFolder).txtFolderA.Text = DBank
                                                CType(D, DoriosG.FormInputFolder).txtFolderB.Text = Other
                                                CType(D, DoriosG.FormInputFolder).btnOK.PerformClick()
                                            Else
                                                ' Chapter 1, section 4 only, to section 1 of chapter 1.
                                                Dim List = CType(D, DoriosG.FormSelectChap).List1
                                                If Picks.Count > 0 Then List.SelectedIndex = Picks.Dequeue()
                                                PressOn(List, Keys.Enter)
                                            End If
                                        End Sub)
        ' The moved section becomes PROB1.PAT in the other folder with the same text, and its
        ' source file and name are gone from DBank.
        Assert.Equal(Before, ReadSjis(Path.Combine(Other, "CHAP1", "PROB1.PAT")))
        Assert.Contains("正負の数の除法", ReadSjis(Path.Combine(Other, "CHAP1", "PAT.NAM")))
        Assert.False(File.Exists(Source))
        Assert.DoesNotContain("正負の数の除法", ReadSjis(Path.Combine(DBank, "CHAP1", "PAT.NAM")))
    End Sub
End Class
