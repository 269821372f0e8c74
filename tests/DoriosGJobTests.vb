''' <summary>DoriosG's jobs, through its FormMain behind the licence gate.</summary>
<Collection("One user")>
Public Class DoriosGJobTests
    ''' <summary>
    ''' Main copies the problem bank and shows FormMain behind the licence gate only on its first
    ''' call. Every call also closes pattern editors, search results and FormPatAux left open by
    ''' earlier tests, discarding their changes, so each test begins at the chapter list.
    ''' </summary>
    Private ReadOnly F As DoriosG.FormMain = DoriosGApp.Main()
    Private ReadOnly Chap As DoriosG.FormChap = DForms.FormChap

    <Fact>
    Public Sub AnEmptyChapterRowAsksForItsNameAndCreatesItsFolder()
        Chap.Activate()
        ' Row 5 is taken to be an empty chapter row, so choosing it opens the chapter-name dialog;
        ' Naming types the name into Text1 and presses btnOK.
        SelectRow(Chap.DataGridView1, 5)
        Answering(Sub() Chap.ChapSelect(), OnDialog:=Naming("方程式"))
        Assert.Equal("方程式", DoriosG.DoriSub.Chapter(5).Name)
        ' The folder is named after the chapter's FileNo, not its row, so the check builds CHAP
        ' plus FileNo rather than assuming CHAP5.
        Assert.True(Directory.Exists(Path.Combine(DBank, "CHAP" & DoriosG.DoriSub.Chapter(5).FileNo)))
        Assert.Contains("方程式", ReadSjis(Path.Combine(DBank, "CHAP.NAM")))
        ' Naming a new chapter goes straight on to its section list.
        Assert.True(DForms.FormSec.Visible)
    End Sub

    <Fact>
    Public Sub AChapterThatHoldsSectionsIsNotDeleted()
        Chap.Activate()
        SelectRow(Chap.DataGridView1, 1)
        ' Shown is cleared so the refusal is the only message compared below.
        Shown.Clear()
        ' Row 1 holds sections, so the erase stops with a message. The Cancel answer covers any
        ' question asked before it, and the chapter keeps its name.
        Click(F.MenuEdit, F.mnuErase, Answer:=DialogResult.Cancel)
        Assert.Equal({"第1章  正負の数  は、問題が登録されているため削除できません。"}, Shown)
        Assert.Equal("正負の数", DoriosG.DoriSub.Chapter(1).Name)
    End Sub

    <Fact>
    Public Sub ThePatternEditorShowsEditsAndSavesTheLabelledLines()
        ' Chapter 2, section 3, whose patterns are saved to CHAP2\PROB3.PAT, as read back below.
        Dim Pat = OpenPattern(2, 3)
        Assert.Contains("P01:{a=#:b=#}/x/a/+/x/b/", Pat.Text1.Text)
        ' One labelled line has its + changed to -, and a new P02/A02 pair is appended. Each line
        ' ends in vbCrLf so every label starts a line.
        Pat.Text1.Text = Pat.Text1.Text.Replace("P01:{a=#:b=#}/x/a/+/x/b/", "P01:{a=#:b=#}/x/a/-/x/b/") & "P02:{a=#}a+a" & vbCrLf & "A02:[2a]" & vbCrLf
        Pat.Activate()
        ' Saving an existing section still asks for its name; pressing OK without typing keeps the
        ' current name.
        Click(F.MenuFile, F.mnuSaveFile, Sub(D) CType(D, DoriosG.FormInputSecName).btnOK.PerformClick())
        Dim Saved = ReadSjis(Path.Combine(DBank, "CHAP2", "PROB3.PAT"))
        Assert.Contains("{a=#:b=#}/x/a/-/x/b/", Saved)
        Assert.Contains("{a=#}a+a", Saved)
        ' After the save, the line that follows the section name in PAT.NAM is expected to read
        ' 3,2,1.
        Assert.Contains("分数をふくむ式" & Environment.NewLine & "3,2,1", ReadSjis(Path.Combine(DBank, "CHAP2", "PAT.NAM")))
        Pat.Close()
    End Sub

    <Fact>
    Public Sub ALineWithAWrongLabelIsListedAndNothingIsSaved()
        Dim Pat = OpenPattern(2, 1)
        ' The file is read before the edit so the test can prove a refused save leaves it
        ' byte-for-byte as it was.
        Dim Before = ReadSjis(Path.Combine(DBank, "CHAP2", "PROB1.PAT"))
        Pat.Text1.Text &= "X99:誤ったラベル" & vbCrLf
        Pat.Activate()
        Click(F.MenuFile, F.mnuSaveFile, Sub(D) CType(D, DoriosG.FormInputSecName).btnOK.PerformClick())
        ' The bad line stops the save, and the editor lists it in FormPatAux instead.
        Assert.True(DForms.FormPatAux.Visible)
        Assert.Contains("X99:誤ったラベル", DForms.FormPatAux.Text1.Text)
        Assert.Equal(Before, ReadSjis(Path.Combine(DBank, "CHAP2", "PROB1.PAT")))
        ' Closing asks to save; the changes are dropped.
        Answering(Sub() Pat.Close(), OnDialog:=Sub(D) CType(D, DoriosG.FormPatEnd).btnDiscard.PerformClick())
        Assert.False(Pat.Visible)
    End Sub

    <Fact>
    Public Sub ProblemsAreShownOnScreenAndPrinted()
        Dim Pat = OpenPattern(1, 2)
        Pat.Activate()
        ' Shown1 and Ends are filled inside the dialog handler, because the preview window is
        ' already closed when Click returns.
        Dim Shown1 As DoriosG.FormDisp = Nothing
        ' In a small window, arrow keys scroll the picture to its last step and no further.
        Dim Ends As Integer() = Nothing
        Click(F.MenuExe, F.mnuDisplay, Sub(D)
                                           Shown1 = CType(D, DoriosG.FormDisp)
                                           D.Size = New Size(300, 200)
                                           Ends = ArrowsToTheEnd(Shown1.Picture1, Shown1.VScroll1, Shown1.HScroll1)
                                           D.Close()
                                       End Sub)
        Assert.NotNull(Shown1)
        Assert.NotNull(Ends)
        ' Each bar pair is checked the same way: the reached value must lie between Max(1, maximum
        ' − 1) and the maximum. For example, a maximum of 10 accepts 9 or 10, and a maximum of 1
        ' accepts only 1.
        Assert.InRange(Ends(0), Math.Max(1, Ends(1) - 1), Ends(1))
        Assert.InRange(Ends(2), Math.Max(1, Ends(3) - 1), Ends(3))
        ' UsedY has to pass MarginTop, which shows something was laid out below the top margin.
        Assert.True(DoriosG.DoriSub.UsedY > DoriosG.DoriSub.MarginTop)
        ' The PDFs present before printing are passed to PrintedPdf so that only this print's
        ' output is read.
        Dim Before = PdfFiles()
        ' The editor is reactivated after the preview so the print menu acts on it.
        Pat.Activate()
        Click(F.MenuExe, F.mnuPrintOut, Sub(D) CType(D, DoriosG.FormSetPaper).btnPrint.PerformClick())
        Dim Printed = PrintedPdf(Before).Text
        Assert.Contains("第1章 正負の数 第2節 [1] 正負の数の減法", Printed)
        Assert.Contains("(1)", Printed)
        Assert.Contains("【答え】", Printed)
        Answering(Sub() Pat.Close(), OnDialog:=Sub(D) CType(D, DoriosG.FormPatEnd).btnDiscard.PerformClick())
    End Sub

    <Fact>
    Public Sub TheChapterListIsPrinted()
        Chap.Activate()
        ' Every chapter row is selected, so the printout lists both chapters.
        Chap.DataGridView1.SelectAll()
        Dim Before = PdfFiles()
        Click(F.MenuFile, F.mnuPrintChap, Sub(D) CType(D, DoriosG.FormSetPaper).btnPrint.PerformClick())
        Dim Printed = PrintedPdf(Before).Text
        Assert.Contains("1.正負の数", Printed)
        Assert.Contains("2.文字式", Printed)
    End Sub

    <Fact>
    Public Sub DisplaySettingsAreUsedByTheNextScreenPreview()
        Click(F.MenuTool, F.mnuSetDisplay, Sub(D)
                                               CType(D, DoriosG.FormSetDisplay).txtWidth.Text = "120"
                                               CType(D, DoriosG.FormSetDisplay).btnOK.PerformClick()
                                           End Sub)
        ' 120.0! is a Single literal, matching the type of DisplayWidth.
        Assert.Equal(120.0!, DoriosG.DoriSub.DisplayWidth)
        Dim Pat = OpenPattern(1, 1)
        Pat.Activate()
        Click(F.MenuExe, F.mnuDisplay, Sub(D) D.Close())
        ' 120 × 96 / 25.4 ≈ 453.54, which CInt rounds to 454 pixels; the next preview's bitmap
        ' takes this width.
        Assert.Equal(CInt(120 * 96 / 25.4), DoriosG.DoriSub.BitMapA.Width)
        Answering(Sub() Pat.Close(), OnDialog:=Sub(D) CType(D, DoriosG.FormPatEnd).btnDiscard.PerformClick())
    End Sub

    <Fact>
    Public Sub ANewSectionIsNamedAndItsPatternsSavedInANewFile()
        Dim Sec = OpenChapter(1)
        ' Row 30 is empty, so choosing it asks for a new section name and then opens an empty
        ' editor.
        SelectRow(Sec.DataGridView1, 30)
        Answering(Sub() Sec.SecSelect(), OnDialog:=Naming("新しい節"))
        Dim Pat = DForms.FormPat
        Assert.Equal("", Pat.Text1.Text)
        Pat.Text1.Text = "P01:{a=#}a+1" & vbCrLf & "A01:[a+1]" & vbCrLf
        Pat.Activate()
        ' The first save of a new section asks for its name again, and the same name is given.
        Click(F.MenuFile, F.mnuSaveFile, Naming("新しい節"))
        ' Section(1, 30) counts from 1, whereas grid rows count from 0, so the same section is
        ' grid row 29 further down.
        Dim Made = DoriosG.DoriSub.Section(1, 30)
        Assert.Equal("新しい節", Made.Name)
        ' The pattern file is named after the new section's FileNo, not its row.
        Assert.Contains("{a=#}a+1", ReadSjis(Path.Combine(DBank, "CHAP1", "PROB" & Made.FileNo & ".PAT")))
        Assert.Contains("新しい節", ReadSjis(Path.Combine(DBank, "CHAP1", "PAT.NAM")))
        Assert.Contains("新しい節", CStr(Sec.DataGridView1.Rows(29).Cells(0).Value))
        Pat.Close()
    End Sub

    <Fact>
    Public Sub ChapterRowsAreMovedAndAnEmptyChapterIsDeletedWithItsFolder()
        Chap.Activate()
        ' Cutting row 2 and pasting it at row 1 swaps the two chapters. Doing it twice restores
        ' the original order, which is checked after the loop.
        For Each Row In {2, 2}
            SelectRow(Chap.DataGridView1, Row)
            Click(F.MenuEdit, F.mnuCut)
            SelectRow(Chap.DataGridView1, 1)
            Click(F.MenuEdit, F.mnuPaste)
            ' The chapter keeps its folder.
            Assert.Equal(If(DoriosG.DoriSub.Chapter(1).Name = "文字式", 2, 1), DoriosG.DoriSub.Chapter(1).FileNo)
        Next
        Assert.Equal("正負の数", DoriosG.DoriSub.Chapter(1).Name)
        Assert.Equal("文字式", DoriosG.DoriSub.Chapter(2).Name)
        SelectRow(Chap.DataGridView1, 40)
        Answering(Sub() Chap.ChapSelect(), OnDialog:=Naming("空の章"))
        ' The folder path is built while Chapter(40) still holds the FileNo given to it on
        ' creation.
        Dim Folder As String = Path.Combine(DBank, "CHAP" & DoriosG.DoriSub.Chapter(40).FileNo)
        Assert.True(Directory.Exists(Folder))
        Chap.Activate()
        SelectRow(Chap.DataGridView1, 40)
        ' This chapter holds no sections, so the erase goes through without the Cancel answer used
        ' for row 1, and its folder is removed too.
        Click(F.MenuEdit, F.mnuErase)
        Assert.Equal("", DoriosG.DoriSub.Chapter(40).Name)
        Assert.False(Directory.Exists(Folder))
    End Sub

    <Fact>
    Public Sub SectionsPatternsAndProblemsOfTheSelectedRowsArePrinted()
        ' From the chapter list for chapter 2, then from its section list for section 2.
        Dim Lists As Form() = {Chap, DForms.FormSec}
        Dim Printed As New List(Of String)
        For Each List In Lists
            List.Activate()
            If List Is Chap Then
                ' Choosing chapter 2 here also opens the FormSec that the second pass prints from.
                ' Chap is then reactivated so that this pass prints from the chapter list.
                SelectRow(Chap.DataGridView1, 2)
                Answering(Sub() Chap.ChapSelect())
                Chap.Activate()
            Else
                SelectRow(DForms.FormSec.DataGridView1, 2)
            End If
            ' Each list prints sections, patterns and problems in turn. Printed therefore holds
            ' six texts: indexes 0–2 come from the chapter list and 3–5 from the section list.
            For Each Item In {F.mnuPrintSec, F.mnuPrintPat, F.mnuPrintPro}
                Dim Before = PdfFiles()
                Click(F.MenuFile, Item, Sub(D) CType(D, DoriosG.FormSetPaper).btnPrint.PerformClick())
                Printed.Add(PrintedPdf(Before).Text)
            Next
        Next
        ' The PDF's text loses some digits, so words are checked.
        Assert.All(Printed.Take(2), Sub(T) Assert.Contains("文字式", T))
        Assert.All(Printed.Take(2), Sub(T) Assert.Contains("式の値", T))
        Assert.All(Printed.Take(2), Sub(T) Assert.Contains("分配法則", T))
        Assert.Contains("{a=#:b=#}a(x+b)", Printed(1))
        Assert.Contains("【答え】", Printed(2))
        ' The section list prints the chosen section only.
        Assert.All(Printed.Skip(3), Sub(T) Assert.Contains("分配法則", T))
        Assert.All(Printed.Skip(3), Sub(T) Assert.DoesNotContain("式の値", T))
        Assert.Contains("{a=#:b=#}a(x+b)", Printed(4))
        Assert.Contains("【答え】", Printed(5))
    End Sub
End Class
