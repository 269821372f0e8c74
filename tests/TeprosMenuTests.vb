''' <summary>Tepros's Run, Formula, Picture, Tool, Window and Help menus.</summary>
<Collection("One user")>
Public Class TeprosMenuTests
    Private ReadOnly F As Tepros.FormMain = TeprosApp.Main()

    <Fact>
    Public Sub PrintNumbersProblemsAndPrintsTheChosenPartsWithHeaderAndFooterInRatioMode()
        TForms.FormTepros.Activate()
        ' The hint is in the text but left unticked below, so ヒントA must be absent from the print
        ' while both problems and both answers appear.
        TForms.FormTepros.Text1.Text = ";T 小テスト" & vbCrLf & ";P ■問題A" & vbCrLf & ";A 【答え】答えA" & vbCrLf & ";H 【ヒント】ヒントA" & vbCrLf & ";R 1" & vbCrLf & ";P ■問題B" & vbCrLf & ";A 【答え】答えB" & vbCrLf & ";R 2" & vbCrLf & ";B 終わり"
        Dim Printed = PrintText(Sub(Cond)
                                    Cond.chkPro.Checked = True
                                    Cond.chkAns.Checked = True
                                    Cond.chkHint.Checked = False
                                    Cond.chkRatio.Checked = True
                                    ' With problem numbers ticked, the ■ marks print as 1． and 2．,
                                    ' as the expected words show.
                                    Cond.chkProNo.Checked = True
                                End Sub).Text
        ' Each expected piece is looked up by position. None may be missing (-1), and the
        ' positions must already be ascending, so the pieces print in the text's order.
        Dim Order = {"小テスト", "1．問題A", "【答え】答えA", "2．問題B", "【答え】答えB", "終わり"}.Select(Function(W) Printed.IndexOf(W)).ToArray()
        Assert.DoesNotContain(-1, Order)
        Assert.Equal(Order.OrderBy(Function(I) I), Order)
        Assert.DoesNotContain("ヒントA", Printed)
    End Sub

    <Fact>
    Public Sub SortingPrintsAnswersBeforeSolutionsAndNumberingStartsWhereSet()
        TForms.FormTepros.Activate()
        ' ■=5 starts the numbering at 5, so the next problem prints as 6. Problem C's solution
        ' line comes before its answer line in the text.
        TForms.FormTepros.Text1.Text = ";P ■=5 問題C" & vbCrLf & ";S 【解答】解答C" & vbCrLf & ";A 【答え】答えC" & vbCrLf & ";P ■問題E" & vbCrLf & ";S 【解答】解答E"
        Dim Printed = PrintText(Sub(Cond)
                                    For Each Box In {Cond.chkPro, Cond.chkAns, Cond.chkSol, Cond.chkProNo, Cond.chkSort}
                                        Box.Checked = True
                                    Next
                                End Sub).Text
        ' With sorting ticked, the answer must print before the solution for problem C, reversing
        ' the order in the text.
        Dim Order = {"5．問題C", "【答え】答えC", "【解答】解答C", "6．問題E", "【解答】解答E"}.Select(Function(W) Printed.IndexOf(W)).ToArray()
        Assert.DoesNotContain(-1, Order)
        Assert.Equal(Order.OrderBy(Function(I) I), Order)
    End Sub

    <Fact>
    Public Sub ADefTextGetsNewProblemsOnlyWhenChangedOrAsked()
        TForms.FormTepros.Activate()
        ' A text of DEF, PRO, Pnn and Ann lines is printed as made problems, so the {a=# source of
        ' a pattern line must not reach the print.
        TForms.FormTepros.Text1.Text = "DEF:#=123456789" & vbCrLf & "PRO:&次の計算をしなさい。&" & vbCrLf &
            "P01:{a=#:b=#:c=#}a+b+c" & vbCrLf & "A01:[a+b+c]" & vbCrLf & "P02:{a=#:b=#:c=#}a*b+c" & vbCrLf & "A02:[a*b+c]"
        Dim Ticked As New List(Of Boolean)
        Dim Printed As New List(Of String)
        ' There are three prints: the first after the text was set, the second with nothing
        ' changed, and the third with new problems asked for.
        For Each Ask In {False, False, True}
            Printed.Add(PrintText(Sub(Cond)
                                      Ticked.Add(Cond.chkNewPro.Checked)
                                      Cond.chkPro.Checked = True
                                      Cond.chkAns.Checked = True
                                      ' A click sets CheckState; under Mono, setting Checked raises no CheckStateChanged.
                                      If Ask Then Cond.chkNewPro.CheckState = CheckState.Checked
                                  End Sub).Text)
        Next
        ' New problems are offered for the changed text only.
        Assert.Equal({True, False, False}, Ticked)
        ' Printed(1) equals Printed(0), so an unchanged text reuses the problems already made. The
        ' third print differs because new ones were made when asked for.
        Assert.Contains("次の計算をしなさい。", Printed(0))
        Assert.DoesNotContain("{a=#", Printed(0))
        Assert.Equal(Printed(0), Printed(1))
        Assert.NotEqual(Printed(0), Printed(2))
    End Sub

    <Fact>
    Public Sub PrintIsDisabledInTheTrialWhileThePreviewRuns()
        TForms.FormTepros.Activate()
        TForms.FormTepros.Text1.Text = String.Join(vbCrLf, Enumerable.Range(1, 200).Select(Function(I) "行" & I))
        Dim PrintEnabled As Boolean = True
        Dim Preview As PrintPreviewDialog = Nothing
        Shown.Clear()
        Click(F.MenuExe, F.MenuPrint2, Sub(D)
                                           ' Two dialogs reach this handler. The first is the
                                           ' print conditions form, whose Print button state is
                                           ' read before Preview is clicked. The second is the
                                           ' preview dialog, which is refreshed so that it draws
                                           ' before it is closed.
                                           If TypeOf D Is Tepros.FormPrintCond Then
                                               PrintEnabled = CType(D, Tepros.FormPrintCond).btnPrint.Enabled
                                               CType(D, Tepros.FormPrintCond).btnPreview.PerformClick()
                                               D.Close()
                                           Else
                                               Preview = CType(D, PrintPreviewDialog)
                                               D.Refresh()
                                               D.Close()
                                           End If
                                       End Sub)
        ' In the trial, Print was disabled, the preview still opened, and no message was shown
        ' along the way.
        Assert.False(PrintEnabled)
        Assert.NotNull(Preview)
        Assert.Empty(Shown)
    End Sub

    <Fact>
    Public Sub PrintStyleChangesAreSavedToPrintStyleDat()
        Click(F.MenuExe, F.MenuPrint2, Sub(D)
                                           Dim Cond = CType(D, Tepros.FormPrintCond)
                                           ' Index 3 is the fourth entry in the list, which the
                                           ' test later reads as PStyle(4), since PStyle is read
                                           ' 1-based.
                                           Cond.cmbStyleName.SelectedIndex = 3
                                           Cond.txtColN.Text = "3"
                                           Cond.btnSave.PerformClick()
                                           D.Close()
                                       End Sub)
        Assert.Equal("Ｂ５縦２段", Tepros.Tepro.PStyle(4).PrintStyleName)
        Assert.Equal(3, Tepros.Tepro.PStyle(4).ColN)
        Dim Saved = ReadSjis(Path.Combine(Tepros.VBAll.LocalAppDataPath, "PrintStyle.dat"))
        ' The saved file has the style name on one line and its settings on the next. The column
        ' count of 3 set above appears among those settings.
        Assert.Contains("Ｂ５縦２段" & Environment.NewLine & "B5,False,15,15,15,15,3,", Saved)
    End Sub

    <Fact>
    Public Sub PrintStylesAreReorderedRenamedDeletedAndAddedThenSaved()
        Click(F.MenuExe, F.MenuPrint2, Sub(D)
                                           If TypeOf D Is Tepros.FormPrintCond Then
                                               ' The conditions form opens the style-name list.
                                               ' Once that list has closed, the conditions form
                                               ' saves and closes itself; the list form itself does
                                               ' the edits that follow.
                                               CType(D, Tepros.FormPrintCond).btnStyleName.PerformClick()
                                               CType(D, Tepros.FormPrintCond).btnSave.PerformClick()
                                               D.Close()
                                               Return
                                           End If
                                           Dim Names = CType(D, Tepros.FormPrintStyleName)
                                           Dim Grid = Names.DataGridView1
                                           ' Rename selects a row, presses Enter to start editing,
                                           ' types into Text1 and confirms with Enter.
                                           Dim Rename = Sub(Row As Integer, Name As String)
                                                            SelectRow(Grid, Row)
                                                            PressOn(Grid, Keys.Enter)
                                                            Names.Text1.Text = Name
                                                            PressOn(Names.Text1, Keys.Enter)
                                                        End Sub
                                           ' Style 5 moves below style 6, is renamed, and style 6 is
                                           ' deleted; a new style is named in the first empty row.
                                           SelectRow(Grid, 5)
                                           ' After the paste, row 6 holds the cut style and row 5
                                           ' holds the old style 6. Deleting row 5 moves the
                                           ' renamed style up to 5, so row 6 is then the first
                                           ' empty row and takes the new name.
                                           Names.pumCut.PerformClick()
                                           SelectRow(Grid, 6)
                                           Names.pumPaste.PerformClick()
                                           Rename(6, "Ａ４縦１段改")
                                           SelectRow(Grid, 5)
                                           Names.pumDelete.PerformClick()
                                           Rename(6, "自作スタイル")
                                           ' Three styles pasted at row 9 fill rows 9 and 10 only.
                                           SelectRow(Grid, 1)
                                           Grid.Rows(1).Cells(0).Selected = True
                                           Grid.Rows(2).Cells(0).Selected = True
                                           Names.pumCopy.PerformClick()
                                           SelectRow(Grid, 9)
                                           Names.pumPaste.PerformClick()
                                           Assert.Equal({"Ｂ４縦１段", "Ｂ４縦２段"}, {Grid.Rows(8).Cells(0).Value, Grid.Rows(9).Cells(0).Value})
                                           Grid.Rows(9).Cells(0).Selected = True
                                           ' This delete must remove both pasted rows, since only
                                           ' six styles remain afterwards.
                                           Names.pumDelete.PerformClick()
                                           D.Close()
                                       End Sub)
        Dim Expected = {"Ｂ４縦１段", "Ｂ４縦２段", "Ｂ５縦１段", "Ｂ５縦２段", "Ａ４縦１段改", "自作スタイル"}
        Assert.Equal(6, Tepros.Tepro.NPaperStyle)
        Assert.Equal(Expected, Enumerable.Range(1, 6).Select(Function(I) Tepros.Tepro.PStyle(I).PrintStyleName))
        Dim Saved = ReadSjis(Path.Combine(Tepros.VBAll.LocalAppDataPath, "PrintStyle.dat"))
        ' Each name is looked for between a comma and a line end. Their positions must all be
        ' found and must ascend, so the file keeps the new order.
        Dim Positions = Expected.Select(Function(N) Saved.IndexOf("," & N & Environment.NewLine)).ToArray()
        Assert.DoesNotContain(-1, Positions)
        Assert.Equal(Positions.OrderBy(Function(P) P), Positions)
        ' The first style, shown after the list changed, keeps its own single column.
        Assert.Contains("Ｂ４縦１段" & Environment.NewLine & "B4,False,15,15,15,15,1,", Saved)
    End Sub

    <Fact>
    Public Sub FormulaAndPictureLibrariesAreEditedSavedAndTheirNamesListed()
        ' The File menu was last opened over the text editor.
        TForms.FormTepros.Activate()
        F.MenuFile.ShowDropDown()
        F.MenuFile.HideDropDown()
        Click(F.MenuFormula, F.mnuEditFormula)
        Dim Formula = TForms.FormFormula
        Assert.Contains("解の公式", Formula.Text1.Text)
        Formula.Activate()
        ' The caret goes to the end, so the typed formula is added after the existing ones.
        Formula.Text1.Select(Formula.Text1.TextLength, 0)
        TypeText(Formula.Text1, "三平方の定理" & vbCr & "a^2+b^2=c^2" & vbCr)
        ' Ctrl+S in the formula window saves the formulas, as File > save does there.
        Answering(Sub() PressKey(Formula.Text1, Keys.Control Or Keys.S))
        ' The formulas are saved to Formula.txt in the Bank folder, and the typed vbCr keys come
        ' back as vbCrLf line ends.
        Assert.Contains("三平方の定理" & vbCrLf & "a^2+b^2=c^2" & vbCrLf, ReadSjis(Path.Combine(Bank, "Formula.txt")))
        Click(F.MenuFormula, F.mnuUsedFormula)
        Assert.Contains("三平方の定理", TForms.FormNameList.List1.Items.Cast(Of Object).Select(Function(O) O.ToString()))
        Assert.True(RowsFitFont(TForms.FormNameList.List1))
        ' When the save asked for on closing fails, the window stays open with its edits.
        Dim Saved As String = Path.Combine(Bank, "Formula.txt")
        ' Moving the file away and putting a directory of the same name in its place makes the
        ' save on closing fail.
        File.Move(Saved, Saved & ".keep")
        Directory.CreateDirectory(Saved)
        Formula.Activate()
        TypeText(Formula.Text1, "余弦定理")
        ' Yes to the closing prompt starts the save. Because the write fails, the window must stay
        ' visible with the typed word still in it.
        Answering(Sub() Formula.Close(), DialogResult.Yes)
        Assert.True(Formula.Visible)
        ' Once the file is back, closing again with Yes saves the typed word.
        Directory.Delete(Saved)
        File.Move(Saved & ".keep", Saved)
        Answering(Sub() Formula.Close(), DialogResult.Yes)
        Assert.Contains("余弦定理", ReadSjis(Saved))
        Click(F.MenuPicture, F.mnuEditPicture)
        Assert.Contains("Sub Box(", TForms.FormPicLib.Text1.Text)
        TForms.FormPicLib.Activate()
        ' The picture library is active when File save is clicked. The name list then shows Box,
        ' from the Sub Box( line in the library text.
        Click(F.MenuFile, F.mnuSaveFile)
        Click(F.MenuPicture, F.mnuUsedPicture)
        Assert.Contains("Box", TForms.FormNameList.List1.Items.Cast(Of Object).Select(Function(O) O.ToString()))
    End Sub

    <Fact>
    Public Sub WindowMenuSwitchesBetweenTheEditorFormulaAndPictureWindows()
        Click(F.MenuFormula, F.mnuEditFormula)
        Click(F.MenuPicture, F.mnuEditPicture)
        Click(F.MenuWindow, F.MenuWindowMain)
        ' Each Window item must make its own form the main form's active MDI child, and
        ' Assert.Same checks that by instance.
        Assert.Same(TForms.FormTepros, F.ActiveMdiChild)
        Click(F.MenuWindow, F.MenuWindowFormula)
        Assert.Same(TForms.FormFormula, F.ActiveMdiChild)
        Click(F.MenuWindow, F.MenuWindowPicture)
        Assert.Same(TForms.FormPicLib, F.ActiveMdiChild)
    End Sub

    <Fact>
    Public Sub TextSettingsApplyTheFontToTheOpenEditors()
        ' The size is typed key by key into the emptied box.
        Click(F.MenuTool, F.MenuTool1, Sub(D)
                                           ' The box is emptied before typing, so the keys give
                                           ' "16" rather than being added to the old size.
                                           CType(D, Tepros.FormSetText).txtTextFontSize.Text = ""
                                           TypeText(CType(D, Tepros.FormSetText).txtTextFontSize, "16")
                                           CType(D, Tepros.FormSetText).btnOk.PerformClick()
                                       End Sub)
        ' CInt rounds the font's Single size for the comparison with 16.
        Assert.Equal(16, CInt(TForms.FormTepros.Text1.Font.Size))
    End Sub

    <Fact>
    Public Sub ProblemEditingIsRefusedInTheTrial()
        Shown.Clear()
        Click(F.MenuTool, F.MenuToolPro)
        ' In the trial, clicking the item shows only this refusal message.
        Assert.Equal({"体験版のため編集できません。"}, Shown)
    End Sub

    <Fact>
    Public Sub RegisteringAWrongProductIsRefusedAndTheTrialStays()
        Shown.Clear()
        Click(F.MenuHelp, F.mnuHelpResist, Sub(D)
                                               CType(D, Tepros.FormProduct).txtUserName.Text = "山田太郎"
                                               CType(D, Tepros.FormProduct).txtProductNo.Text = "0000-0000-0000-0000"
                                               CType(D, Tepros.FormProduct).btnOK.PerformClick()
                                           End Sub)
        ' A rejected registration must leave RightUserF false, keep the trial title at the start
        ' of the main window's text, and keep the register item available.
        Assert.Contains("ユーザー名または製品番号が違います。", Shown)
        Assert.False(Tepros.VBAll.RightUserF)
        Assert.StartsWith("テプロス【体験ユーザー様】", F.Text)
        Assert.True(F.mnuHelpResist.Available)
    End Sub

    <Fact>
    Public Sub ProblemEditingStartsDoriosGAndReloadsTheChaptersWhenItEnds()
        Dim ChapFile As String = Path.Combine(Bank, "CHAP.NAM")
        Dim Before As String = ReadSjis(ChapFile)
        Dim Started As String = Nothing
        ' While Tepros waits, DoriosG adds chapter 3 as its user would; then it ends.
        Dim Editor = Threading.Tasks.Task.Run(Sub()
                                                  For I As Integer = 1 To 600
                                                      For Each Pid In Directory.GetDirectories("/proc").Select(Function(D) Path.GetFileName(D)).Where(Function(D) D.All(AddressOf Char.IsDigit))
                                                          Dim CommandLine As String = ""
                                                          Try
                                                              CommandLine = File.ReadAllText("/proc/" & Pid & "/cmdline").Replace(ChrW(0), " ")
                                                          Catch ex As IOException
                                                          End Try
                                                          If CommandLine.Contains("DoriosG.exe") Then
                                                              Started = CommandLine
                                                              ' The chapter file is rewritten before the process
                                                              ' is killed, so the new chapter is already there
                                                              ' when Tepros reloads after the process ends.
                                                              WriteSjis(ChapFile, Before.Replace(vbCrLf & "2," & vbCrLf & "0,", vbCrLf & "2,方程式" & vbCrLf & "3,"))
                                                              Process.GetProcessById(CInt(Pid)).Kill()
                                                              Exit Sub
                                                          End If
                                                      Next
                                                      Threading.Thread.Sleep(100)
                                                  Next
                                              End Sub)
        ' The test's own call makes the user a licensed one.
        Tepros.VBAll.UsableA = True
        Try
            Click(F.MenuTool, F.MenuToolPro)
        Finally
            ' Finally clears the licence, waits for the task and restores CHAP.NAM, so later tests
            ' see the original bank even if the click fails.
            Tepros.VBAll.UsableA = False
            Editor.Wait()
            WriteSjis(ChapFile, Before)
        End Try
        Assert.Contains(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DoriosG.exe"), Started)
        ' Chapter 3 carries the name the task wrote, and chapter 1 is still read correctly, so the
        ' whole file was read again.
        Assert.Equal("方程式", Tepros.DoriSub.Chapter(3).Name)
        Assert.Equal("正負の数", Tepros.DoriSub.Chapter(1).Name)
    End Sub

    <Fact>
    Public Sub RemovingTheRegistrationNeedsTheNumberAndMakesATrialUser()
        ' Behind the licence check: the test's own calls make a registered user.
        Tepros.VBAll.RightUserF = True
        Tepros.VBAll.UsableA = True
        Tepros.VBAll.UserName = "山田太郎"
        SaveSetting("ZalvoLix\Tepros5", "FormProduct", "UN", "山田太郎")
        ' Typing builds a handler that fills the dialog's first text box and clicks its accept
        ' button.
        Dim Typing = Function(Answer As String) As Action(Of Form)
                         Return Sub(D)
                                    D.Controls.OfType(Of TextBox)().First().Text = Answer
                                    CType(D.AcceptButton, Button).PerformClick()
                                End Sub
                     End Function
        Shown.Clear()
        ' The first answer leaves the registration in place and shows no message. The second
        ' answer removes it and shows one message.
        Click(F.MenuHelp, F.mnuHelpRemove, Typing("1234"))
        Assert.True(Tepros.VBAll.UsableA)
        Assert.Empty(Shown)
        Click(F.MenuHelp, F.mnuHelpRemove, Typing("9999"))
        Assert.Equal({"製品の登録を取り消しました。"}, Shown)
        Assert.False(Tepros.VBAll.UsableA)
        Assert.False(Tepros.VBAll.RightUserF)
        ' Removal also empties the stored user name, and the title and menu items return to their
        ' trial state.
        Assert.Equal("", GetSetting("ZalvoLix\Tepros5", "FormProduct", "UN"))
        Assert.StartsWith("テプロス【体験ユーザー様】", F.Text)
        Assert.True(F.mnuHelpResist.Available)
        Assert.False(F.mnuHelpRemove.Available)
    End Sub

    <Fact>
    Public Sub TheUpdateCheckAtStartIsToggledAndRemembered()
        ' Two clicks move the check away from its starting value and back, so the test leaves the
        ' setting as it found it. After each click the stored value is the Boolean as text.
        Dim Was As Boolean = F.mnuHelpStartVerUp.Checked
        For Each Expected In {Not Was, Was}
            Click(F.MenuHelp, F.mnuHelpStartVerUp)
            Assert.Equal(Expected, F.mnuHelpStartVerUp.Checked)
            Assert.Equal(CStr(Expected), GetSetting(Tepros.VBAll.ProjectSubFolder, "VerUp", "StartVerUpF"))
        Next
    End Sub
End Class
