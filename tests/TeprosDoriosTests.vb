''' <summary>Tepros's Dorios menu: the problem bank browsed, drawn and added to the text.</summary>
<Collection("One user")>
Public Class TeprosDoriosTests
    Private ReadOnly F As Tepros.FormMain = TeprosApp.Main()
    Private ReadOnly Box As TextBox = TForms.FormTepros.Text1

    ''' <summary>Picks chapter and section in FormSelectPro and, when Take, adds them to the text.</summary>
    Private Function Pick(ByVal Item As ToolStripMenuItem, ByVal Chap As Integer, ByVal Sec As Integer, ByVal Take As Boolean) As Tepros.FormSelectPro
        ' Dialog is set inside the handler so the caller can read the lists and the OK button's
        ' state after the dialog has closed.
        Dim Dialog As Tepros.FormSelectPro = Nothing
        TForms.FormTepros.Activate()
        ' The text is emptied first, so Box.Text afterwards holds only what the OK click added,
        ' and the first non-empty line is the first added line.
        Box.Text = ""
        Click(F.MenuDorios, Item, Sub(D)
                                      Dialog = CType(D, Tepros.FormSelectPro)
                                      ' Chapter and section are 1-based in the arguments and
                                      ' 0-based in the lists. Pick(..., 2, 2, ...) selects index 1
                                      ' in each list.
                                      Dialog.ListChap.SelectedIndex = Chap - 1
                                      Dialog.ListSec.SelectedIndex = Sec - 1
                                      If Take Then Dialog.btnOK.PerformClick()
                                      ' The dialog is closed whether or not OK was clicked, so
                                      ' Pick leaves no dialog open for the next test.
                                      Dialog.Close()
                                  End Sub)
        Return Dialog
    End Function

    <Fact>
    Public Sub ProblemListsTheBankDrawsTheSectionAndAddsItsProblemsToTheText()
        Dim Dialog = Pick(F.MenuDorios1, 2, 2, True)
        Assert.Equal(" 1.正負の数", Dialog.ListChap.Items(0))
        Assert.Equal(" 2.12 分配法則", Dialog.ListSec.Items(1))
        Assert.True(RowsFitFont(Dialog.ListChap) AndAlso RowsFitFont(Dialog.ListSec))
        Assert.True(Tepros.DoriSub.UsedY > Tepros.DoriSub.MarginTop)
        ' RemoveEmptyEntries drops blank lines, so the indices below count only the lines that
        ' carry text.
        Dim Lines = Box.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal(";P ■&次の式を展開しなさい。&", Lines(0))
        Assert.StartsWith(";P ●", Lines(1))
        Assert.StartsWith(";A 【答え】", Lines(2))
        Assert.Equal(";H 【ヒント】$&分配法則 a(b+c)=ab+ac を使います。&", Lines(3))
        Assert.StartsWith(";S 【解答】$", Lines(4))
        Assert.Equal(";R 10", Lines(5))
        ' In a small window, arrow keys scroll the preview to its last step and no further.
        Dim Ends As Integer() = Nothing
        Click(F.MenuDorios, F.MenuDorios1, Sub(D)
                                               Dim S = CType(D, Tepros.FormSelectPro)
                                               S.ListChap.SelectedIndex = 1
                                               S.ListSec.SelectedIndex = 1
                                               ' The 480 by 170 size shrinks the window, so the
                                               ' preview no longer fits and the arrow keys have
                                               ' something to scroll.
                                               S.Size = New Size(480, 170)
                                               Ends = ArrowsToTheEnd(S.Picture1, S.VScroll1, S.HScroll1)
                                               D.Close()
                                           End Sub)
        Assert.NotNull(Ends)
        ' The test accepts Ends(0) between Max(1, Ends(1) - 1) and Ends(1). With Ends(1) = 7 that
        ' is 6 or 7. With Ends(1) = 1 it is only 1, so the floor of 1 keeps the range from
        ' reaching 0.
        Assert.InRange(Ends(0), Math.Max(1, Ends(1) - 1), Ends(1))
        Assert.InRange(Ends(2), Math.Max(1, Ends(3) - 1), Ends(3))
    End Sub

    <Fact>
    Public Sub PatternAddsTheSectionsLabelledPatterns()
        Pick(F.MenuDorios2, 2, 2, True)
        Dim Lines = Box.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        Assert.Equal({"DEF:#=123456789", "PRO:&次の式を展開しなさい。&", "P01:{a=#:b=#}a(x+b)", "A01:ax+[a*b]"}, Lines.Take(4))
        Assert.Contains("R01:;R 10", Lines)
        Assert.Contains("P02:{a=#:b=#}-a(x-b)", Lines)
    End Sub

    <Fact>
    Public Sub SectionsFromTheSixthOnAreRefusedOnceTheTrialHasPassed()
        ' The test's own call: the trial period is over.
        Tepros.VBAll.UsableB = False
        Try
            Dim Dialog = Pick(F.MenuDorios1, 1, 6, False)
            ' Section 6 leaves OK disabled and section 5 leaves it enabled, so the cut falls
            ' between the fifth and sixth sections of a chapter.
            Assert.False(Dialog.btnOK.Enabled)
            Dialog = Pick(F.MenuDorios1, 1, 5, False)
            Assert.True(Dialog.btnOK.Enabled)
        Finally
            ' UsableB is put back in Finally even when an assertion fails, because every test in
            ' the shared collection sees this value.
            Tepros.VBAll.UsableB = True
        End Try
    End Sub

    <Fact>
    Public Sub ChangeFolderReadsTheChaptersOfAnotherProblemFolder()
        Dim Other As String = Path.Combine(Path.GetDirectoryName(Bank), "Other")
        Directory.CreateDirectory(Other)
        ' This chapter file is what the folder change must read; the assertion below expects
        ' chapter 1's name to come from it.
        WriteSjis(Path.Combine(Other, "CHAP.NAM"), "5.03,1,別の章" & vbCrLf & "1,")
        Try
            TForms.FormTepros.Activate()
            Click(F.MenuDorios, F.MenuDorios4, ChoosingFolder(F.FolderBrowserDialog1, Other))
            Assert.Equal(Other, Tepros.DoriSub.ProbPath)
            Assert.Equal("別の章", Tepros.DoriSub.Chapter(1).Name)
        Finally
            ' Setting ProbPath back is not enough on its own. LoadChapName is called again so that
            ' Chapter again holds the bank's chapters for later tests.
            Tepros.DoriSub.ProbPath = Bank
            Tepros.DoriSub.LoadChapName()
        End Try
    End Sub
End Class
