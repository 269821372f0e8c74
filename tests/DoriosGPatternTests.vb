''' <summary>DoriosG's pattern editor referring to another section, and changing the folder.</summary>
<Collection("One user")>
Public Class DoriosGPatternTests
    ''' <summary>
    ''' Main resets the shared window state before every test in this class.
    ''' </summary>
    Private ReadOnly F As DoriosG.FormMain = DoriosGApp.Main()

    <Fact>
    Public Sub ReferenceShowsTheLabelledPatternsOfAnotherSection()
        ' The editor opens on chapter 1, section 1, and this is the text that must stay untouched.
        Dim Pat = OpenPattern(1, 1)
        Pat.Activate()
        ' Chapter 2, section 2 is chosen in the two pickers.
        Click(F.MenuFile, F.mnuReferFile, Sub(D)
                                              Dim List = CType(D, DoriosG.FormSelectChap).List1
                                              ' SelectedIndex 1 is the second entry, chapter 2,
                                              ' and Enter confirms it as a keyboard user would.
                                              List.SelectedIndex = 1
                                              PressOn(List, Keys.Enter)
                                          End Sub)
        Assert.True(DForms.FormPatAux.Visible)
        Assert.Contains("P01:{a=#:b=#}a(x+b)", DForms.FormPatAux.Text1.Text)
        Assert.StartsWith("【参照】 第2章", DForms.FormPatAux.Text)
        ' The reference fills only FormPatAux; the editor keeps its own section's lines.
        Assert.Contains("P01:{a=#:b=#}-a+b", Pat.Text1.Text)
        Answering(Sub() Pat.Close(), OnDialog:=Sub(D) CType(D, DoriosG.FormPatEnd).btnDiscard.PerformClick())
    End Sub

    <Fact>
    Public Sub ChangeFolderShowsTheChaptersOfAnotherProblemFolder()
        ' NewFolder gives a fresh directory, so the other problem folder starts out empty.
        Dim Other As String = Path.Combine(NewFolder(), "Problem")
        Directory.CreateDirectory(Other)
        ' A one-chapter CHAP.NAM in the bank's own layout is enough for the chapter list to show
        ' it.
        WriteSjis(Path.Combine(Other, "CHAP.NAM"), "5.03,1,別の章" & vbCrLf & "1,")
        ' The Finally block switches back to DBank even if an assertion fails, so later tests in
        ' the collection still see the copied bank.
        Try
            DForms.FormChap.Activate()
            Click(F.MenuTool, F.mnuChangeFolder, ChoosingFolder(F.FolderBrowserDialog1, Other))
            Assert.Equal(Other, DoriosG.DoriSub.ProbPath)
            Assert.Equal("別の章", DForms.FormChap.DataGridView1.Rows(0).Cells(0).Value)
        Finally
            DForms.FormChap.Activate()
            Click(F.MenuTool, F.mnuChangeFolder, ChoosingFolder(F.FolderBrowserDialog1, DBank))
        End Try
        Assert.Equal("正負の数", DForms.FormChap.DataGridView1.Rows(0).Cells(0).Value)
    End Sub

    <Fact>
    Public Sub ASectionIsCopiedIntoAnotherChapterWithItsFileAndDeletedAgain()
        ' Section 1 of chapter 2 is copied, then pasted into the empty row 20 of chapter 1.
        Dim Sec = OpenChapter(2)
        SelectRow(Sec.DataGridView1, 1)
        Click(F.MenuEdit, F.mnuCopy)
        Sec = OpenChapter(1)
        SelectRow(Sec.DataGridView1, 20)
        Click(F.MenuEdit, F.mnuPaste)
        Dim Copy = DoriosG.DoriSub.Section(1, 20)
        Assert.Equal("式の値", Copy.Name)
        ' The copy's file takes the FileNo it was given inside CHAP1, not the source's number.
        Dim Copied As String = Path.Combine(DBank, "CHAP1", "PROB" & Copy.FileNo & ".PAT")
        Assert.Equal(ReadSjis(Path.Combine(DBank, "CHAP2", "PROB1.PAT")), ReadSjis(Copied))
        SelectRow(Sec.DataGridView1, 20)
        Shown.Clear()
        Click(F.MenuEdit, F.mnuErase)
        Assert.Equal({"削除してよろしいですか。"}, Shown)
        Assert.Equal("", DoriosG.DoriSub.Section(1, 20).Name)
        ' Erasing the section also deletes its pattern file.
        Assert.False(File.Exists(Copied))
        ' A section made next in the same run takes the file number just freed.
        Answering(Sub() Sec.SecSelect(), OnDialog:=Naming("再利用"))
        ' A single labelled line is enough to give the new section something to save.
        DForms.FormPat.Text1.Text = "P01:{a=#}a" & vbCrLf
        Click(F.MenuFile, F.mnuSaveFile, Naming("再利用"))
        ' The new section reuses the FileNo that the erased copy freed.
        Assert.Equal(Copy.FileNo, DoriosG.DoriSub.Section(1, 20).FileNo)
        DForms.FormPat.Close()
    End Sub

    <Fact>
    Public Sub TypingAndReplacingAreUndoneAndRedone()
        Dim Pat = OpenPattern(1, 3)
        Pat.Activate()
        Dim Original As String = Pat.Text1.Text
        ' The caret is placed just after "(+b)", which is 4 characters long, so the typed text
        ' lands at the end of the P01 line.
        Pat.Text1.SelectionStart = Original.IndexOf("(+b)") + 4
        TypeText(Pat.Text1, "+1")
        Dim Typed As String = Pat.Text1.Text
        Assert.Contains("P01:{a=#:b=#}(-a)*(+b)+1" & vbCrLf, Typed)
        ' A single undo reverses all of the typed "+1", and a single redo puts it back.
        Click(F.MenuEdit, F.mnuUnDo)
        Assert.Equal(Original, Pat.Text1.Text)
        Click(F.MenuEdit, F.mnuReDo)
        Assert.Equal(Typed, Pat.Text1.Text)
        ' Undoing a cut puts back the cut text with nothing after it lost.
        Pat.Text1.Select(Typed.IndexOf("+1"), 2)
        Click(F.MenuEdit, F.mnuCut)
        Click(F.MenuEdit, F.mnuUnDo)
        Assert.Equal(Typed, Pat.Text1.Text)
        ' Replacing every match in every row, several in one row, with a longer word; the typed
        ' "+1" is in the editor only.
        Dim Asking = Function(Word As String, NewWord As String) Sub(D As Form)
                                                                     CType(D, DoriosG.FormFindCond).Combo1.Text = Word
                                                                     CType(D, DoriosG.FormFindCond).Combo2.Text = NewWord
                                                                     CType(D, DoriosG.FormFindCond).btnOK.PerformClick()
                                                                 End Sub
        ' Every "a" becomes "aa", several times in one line. For example, {a=#:b=#}(-a) becomes
        ' {aa=#:b=#}(-aa), and the answer -a*b becomes -aa*b.
        Click(F.MenuEdit, F.mnuReplace, Asking("a", "aa"))
        Dim Replaced As String = Pat.Text1.Text
        Assert.Contains("P01:{aa=#:b=#}(-aa)*(+b)+1" & vbCrLf, Replaced)
        Assert.Contains("A01:[-aa*b]" & vbCrLf, Replaced)
        ' A single undo reverses every replacement at once.
        Click(F.MenuEdit, F.mnuUnDo)
        Assert.Equal(Typed, Pat.Text1.Text)
        Click(F.MenuEdit, F.mnuReDo)
        Assert.Equal(Replaced, Pat.Text1.Text)
        ' Find lists the rows that hold the word.
        Click(F.MenuEdit, F.mnuFind, Asking("(-aa)", ""))
        Assert.Contains("P01:{aa=#:b=#}(-aa)*(+b)+1" & vbCrLf, DForms.FormPatAux.Text1.Text)
        Assert.DoesNotContain("A01:", DForms.FormPatAux.Text1.Text)
        DForms.FormPatAux.Close()
    End Sub

    <Fact>
    Public Sub ProblemsAreShiftedAndSwappedAndUndone()
        Dim Pat = OpenPattern(1, 3)
        Pat.Activate()
        Dim Original As String = Pat.Text1.Text
        ' Line takes the first line that starts with the label and drops the label's 4 characters,
        ' for example "P01:".
        Dim Line = Function(Label As String) Original.Split({vbCrLf}, StringSplitOptions.None).First(Function(L) L.StartsWith(Label)).Substring(4)
        Dim Problem1 As String = Line("P01:"), Problem2 As String = Line("P02:")
        ' Each job ticks its problems, then the lines that must and must not be there are checked.
        Dim Jobs = {(F.mnuInsert, {1}, "P02:" & Problem1, "P01:{"),
                    (F.mnuDelete, {1}, "P01:" & Problem2, "P02:" & Problem2),
                    (F.mnuSwap, {1, 2}, "P01:" & Problem2, "P02:" & Problem2)}
        For Each Job In Jobs
            Click(F.MenuEdit, Job.Item1, Sub(D)
                                             Dim Pick = CType(D, DoriosG.FormSelectPNo)
                                             For Each N In Job.Item2
                                                 ' A click sets CheckState; under Mono, setting Checked raises no CheckStateChanged.
                                                 CType(Pick.Controls("chkP" & N.ToString("00")), CheckBox).CheckState = CheckState.Checked
                                             Next
                                             Pick.btnOK.PerformClick()
                                         End Sub)
            Assert.Contains(Job.Item3 & vbCrLf, Pat.Text1.Text)
            Assert.DoesNotContain(Job.Item4, Pat.Text1.Text)
            ' Undo after every job restores Original, so each job starts from the same text.
            Click(F.MenuEdit, F.mnuUnDo)
            Assert.Equal(Original, Pat.Text1.Text)
        Next
        ' A line with a wrong label is listed and stops the job, and it stays in the editor.
        Pat.Text1.Text = Original & "ZZZ:誤り" & vbCrLf
        Click(F.MenuEdit, F.mnuInsert, Sub(D)
                                           CType(D.Controls("chkP01"), CheckBox).CheckState = CheckState.Checked
                                           CType(D, DoriosG.FormSelectPNo).btnOK.PerformClick()
                                       End Sub)
        ' The editor text is left unchanged, and only the bad line is listed.
        Assert.Equal(Original & "ZZZ:誤り" & vbCrLf, Pat.Text1.Text)
        Assert.Equal("ZZZ:誤り" & vbCrLf, DForms.FormPatAux.Text1.Text)
        DForms.FormPatAux.Close()
        ' The original text is restored before the editor is left open for Main to close.
        Pat.Text1.Text = Original
    End Sub
End Class
