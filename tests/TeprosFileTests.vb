''' <summary>Tepros's File menu, run as a user runs it.</summary>
<Collection("One user")>
Public Class TeprosFileTests
    Private ReadOnly F As Tepros.FormMain = TeprosApp.Main()
    Private ReadOnly Editor As Tepros.FormTepros = TForms.FormTepros
    ''' <summary>
    ''' Each test instance gets a new folder, so the files written by one test are not seen by
    ''' another.
    ''' </summary>
    Private ReadOnly Folder As String = NewFolder()

    Public Sub New()
        ' The constructor activates the editor, so each test's File commands start with the text
        ' window active.
        Editor.Activate()
    End Sub

    Private Function TeprosFile(ByVal Name As String, ByVal Style As String, ByVal Body As String) As String
        Dim FullPath As String = Path.Combine(Folder, Name)
        ' The three header lines come before Body. Opening must show only Body, and the save test
        ' expects the same three lines back.
        WriteSjis(FullPath, ";ProjectName=Tepros" & vbCrLf & ";FileVersion=5.03" & vbCrLf & ";PrintStyleName=" & Style & vbCrLf & Body)
        Return FullPath
    End Function

    Private Sub Open(ByVal FullPath As String)
        ' A changed text is not kept.
        Click(F.MenuFile, F.mnuOpenFile, Choosing(FullPath), DialogResult.No)
    End Sub

    <Fact>
    Public Sub OpenReadsTheTextAndItsPrintStyleAndListsTheFileAmongRecentFiles()
        ' Open must strip the header: Text1 holds only the body, the style comes from the
        ' PrintStyleName line, and the full path appears as the window title and as the first
        ' recent-file tooltip.
        Dim FullPath = TeprosFile("open.txt", "Ａ４縦１段", "一行目" & vbCrLf & "二行目")
        Open(FullPath)
        Assert.Equal("一行目" & vbCrLf & "二行目", Editor.Text1.Text)
        Assert.Equal("Ａ４縦１段", Tepros.Tepro.PrintStyleName)
        Assert.Equal(FullPath, Editor.Text)
        Assert.Equal(FullPath, F.mnuFileName1.ToolTipText)
    End Sub

    <Fact>
    Public Sub ARecentFileThatHasGoneIsTakenOutOfTheList()
        Dim Kept = TeprosFile("kept.txt", "", "残る")
        Dim Gone = TeprosFile("gone.txt", "", "消える")
        Open(Kept)
        Open(Gone)
        File.Delete(Gone)
        ' Gone was opened last, so it is recent entry 1. Clicking it after deletion must drop the
        ' count by one and move Kept up to entry 1, so the second click opens Kept.
        Dim Count As Integer = Tepros.Tepro.NFile
        Click(F.MenuFile, F.mnuFileName1, Answer:=DialogResult.No)
        Assert.Equal(Count - 1, Tepros.Tepro.NFile)
        Assert.Equal(Kept, Tepros.Tepro.UserFileName(1))
        Click(F.MenuFile, F.mnuFileName1, Answer:=DialogResult.No)
        Assert.Equal("残る", Editor.Text1.Text)
    End Sub

    <Fact>
    Public Sub OpeningAPatternFileMakesItsProblems()
        Dim FullPath = TeprosFile("pattern.pat", "", "DEF:#=2" & vbCrLf & "PRO:&計算しなさい。&" & vbCrLf & "P01:{a=#}a+3" & vbCrLf & "A01:[a+3]" & vbCrLf & "終わり")
        ' A changed text is offered for saving first.
        TypeText(Editor.Text1, "変更")
        Shown.Clear()
        ' No answers the save prompt, so the typed change is dropped before the pattern file is
        ' read.
        Click(F.MenuFile, F.mnuMakePro, Choosing(FullPath), DialogResult.No)
        Assert.Equal({"テキストを保存しますか。"}, Shown)
        ' With #=2, {a=#} gives a = 2. The problem line becomes 2+3, and [a+3] is worked out to 5
        ' in both the answer and the solution. The last line, which has no prefix, is copied as it
        ' stands.
        Assert.Equal(";P ■&計算しなさい。&" & vbCrLf & ";P 　2+3" & vbCrLf & ";A 【答え】5" & vbCrLf & ";S 【解答】$5" & vbCrLf & "終わり" & vbCrLf, Editor.Text1.Text)
        ' The made problems take the pattern file's path with a .txt extension as the editor's
        ' title.
        Assert.Equal(Path.ChangeExtension(FullPath, "txt"), Editor.Text)
    End Sub

    <Fact>
    Public Sub SaveIsRefusedInTheTrialAndWritesTheHeaderForALicensedUser()
        Dim Trial = Path.Combine(Folder, "trial.txt"), Licensed = Path.Combine(Folder, "licensed.txt")
        Editor.Text1.Text = "保存する本文"
        Shown.Clear()
        ' In the trial the save shows the refusal and writes no file.
        Click(F.MenuFile, F.mnuSaveFileNamed, Choosing(Trial))
        Assert.Contains("体験版のため保存できません。", Shown)
        Assert.False(File.Exists(Trial))
        ' UsableA is set only around the second save and reset in Finally, because the other tests
        ' in the collection share it.
        Tepros.VBAll.UsableA = True
        Try
            Click(F.MenuFile, F.mnuSaveFileNamed, Choosing(Licensed))
        Finally
            Tepros.VBAll.UsableA = False
        End Try
        ' The written file starts with the three header lines, carrying the current print style,
        ' and the typed text follows them.
        Assert.Equal(";ProjectName=Tepros" & Environment.NewLine & ";FileVersion=5.03" & Environment.NewLine & ";PrintStyleName=" & Tepros.Tepro.PrintStyleName & Environment.NewLine & "保存する本文", ReadSjis(Licensed))
    End Sub

    <Fact>
    Public Sub NewTextAsksToSaveAChangedTextAndClearsTheEditor()
        Open(TeprosFile("new.txt", "", "古い本文"))
        TypeText(Editor.Text1, "追加")
        Shown.Clear()
        ' No answers the save prompt, so New clears the editor without writing the changed text.
        Click(F.MenuFile, F.mnuFileNew, Answer:=DialogResult.No)
        Assert.Equal({"テキストを保存しますか。"}, Shown)
        Assert.Equal("", Editor.Text1.Text)
    End Sub

    <Fact>
    Public Sub ReferenceShowsAnotherFileBesideTheText()
        Dim FullPath = TeprosFile("refer.txt", "", "参照する本文")
        Click(F.MenuFile, F.mnuReferFile, Choosing(FullPath))
        Assert.True(TForms.FormRefer.Visible)
        Assert.Equal("参照する本文", TForms.FormRefer.Text1.Text)
        ' The reference window's title is the marker 【参照】 followed by the full path.
        Assert.Equal("【参照】" & FullPath, TForms.FormRefer.Text)
    End Sub

    <Fact>
    Public Sub PrintTextPrintsThePlainText()
        Editor.Text1.Text = "平文の一行目" & vbCrLf & "平文の二行目"
        Editor.Activate()
        ' The file list taken before printing is passed to PrintedPdf, whose text the assertions
        ' read as the printed output.
        Dim Before = PdfFiles()
        Click(F.MenuFile, F.mnuPrint, Sub(D) CType(D, Tepros.FormSetPaper).btnPrint.PerformClick())
        Dim Printed = PrintedPdf(Before)
        Assert.Contains("平文の一行目", Printed.Text)
        Assert.Contains("平文の二行目", Printed.Text)
    End Sub

    <Fact>
    Public Sub SettingsAreWrittenToTeprosDatAndReadBackAtTheNextStart()
        ' SaveTepros and LoadTepros are not public, so they are reached through reflection as
        ' instance methods of the main form.
        Dim Save = GetType(Tepros.FormMain).GetMethod("SaveTepros", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim Load = GetType(Tepros.FormMain).GetMethod("LoadTepros", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        ' The size is saved at 13, changed to 11 and then loaded. Only a value read back from the
        ' saved file can make it 13 again.
        Tepros.DoriSub.PrinterFontSize = 13
        Save.Invoke(F, Nothing)
        Tepros.DoriSub.PrinterFontSize = 11
        Load.Invoke(F, Nothing)
        Assert.Equal(13.0!, Tepros.DoriSub.PrinterFontSize)
        Assert.True(File.Exists(Path.Combine(Tepros.VBAll.LocalAppDataPath, "Tepros.dat")))
    End Sub
End Class
