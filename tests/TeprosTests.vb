''' <summary>
''' Tepros as a new user starts it: FormMain is started once, on a copy of the problem bank that
''' is recorded as SetFiles records it.
''' </summary>
Module TeprosApp
    Public StartMessages As List(Of String)
    Public Bank As String

    Public ReadOnly Property TForms As Tepros.My.MyProject.MyForms
        Get
            Return Tepros.My.MyProject.Forms
        End Get
    End Property

    Public Function Main() As Tepros.FormMain
        If StartMessages Is Nothing Then
            Bank = CopyBank()
            Shown.Clear()
            Answering(Sub() TForms.FormMain.Show())
            StartMessages = New List(Of String)(Shown)
            ' Wide enough for every menu, as a user would make it.
            TForms.FormMain.Width = 1200
        End If
        Return TForms.FormMain
    End Function

    ''' <summary>
    ''' Prints the editor's text to the PDF printer with the options set by Choose. The test's own
    ''' call makes the user a licensed one, who may print; the print window is made anew, as at a
    ''' new start, since it enables its buttons when it first loads.
    ''' </summary>
    Public Function PrintText(ByVal Choose As Action(Of Tepros.FormPrintCond)) As (Text As String, Pages As Integer)
        Dim Before = PdfFiles()
        Tepros.VBAll.UsableA = True
        TForms.FormPrintCond = Nothing
        Try
            Click(TForms.FormMain.MenuExe, TForms.FormMain.MenuPrint2, Sub(D)
                                                                           Dim Cond = CType(D, Tepros.FormPrintCond)
                                                                           Cond.chkRatio.Checked = False
                                                                           Choose(Cond)
                                                                           Cond.btnPrint.PerformClick()
                                                                       End Sub)
        Finally
            Tepros.VBAll.UsableA = False
        End Try
        Return PrintedPdf(Before)
    End Function
End Module

<Collection("One user")>
Public Class TeprosTests
    <Fact>
    Public Sub StartsAsATrialUserWithTheEditorAndTheRecordedProblemFolder()
        Dim F = TeprosApp.Main()
        Assert.StartsWith("体験版です。", StartMessages(0))
        Assert.DoesNotContain(StartMessages, Function(M) M.Contains("問題フォルダーが見つかりません"))
        Assert.StartsWith("テプロス【体験ユーザー様】", F.Text)
        Assert.True(TForms.FormTepros.Visible)
        Assert.Equal(Bank, Tepros.DoriSub.ProbPath)
        Assert.Equal("正負の数", Tepros.DoriSub.Chapter(1).Name)
        Assert.Equal("文字式", Tepros.DoriSub.Chapter(2).Name)
    End Sub

    <Fact>
    Public Sub HelpVersionShowsTheProgramAndItsUser()
        Dim F = TeprosApp.Main()
        Dim Text As String = Nothing
        Answering(Sub() F.mnuHelpVersion.PerformClick(), OnDialog:=Sub(D)
                                                                       Text = D.Controls(0).Text
                                                                       D.Close()
                                                                   End Sub)
        Assert.Contains("テプロス", Text)
        Assert.Contains("体験ユーザー", Text)
    End Sub

    <Fact>
    Public Sub PrintsATextOfSeveralPagesInTwoColumnsWithEveryLineOnceAndInOrder()
        TeprosApp.Main()
        Dim Lines = Enumerable.Range(1, 1010).Select(Function(I) "行" & I.ToString("0000")).ToArray()
        ' Style 2, "Ｂ４縦２段": B4 paper in two columns.
        TForms.FormTepros.Activate()
        TForms.FormTepros.Text1.Text = String.Join(vbCrLf, Lines)
        Dim Printed = PrintText(Sub(C) C.cmbStyleName.SelectedIndex = 1)
        Assert.Equal(Lines, Text.RegularExpressions.Regex.Matches(Printed.Text, "行\d{4}").Cast(Of Text.RegularExpressions.Match).Select(Function(M) M.Value))
        Assert.InRange(Printed.Pages, 9, 10)
        ' Numbered and sorted: "■=12 " sets the number and the "●" after it is numbered too, and
        ' an untagged line after a ratio line that ends the column keeps its place.
        TForms.FormTepros.Text1.Text = String.Join(vbCrLf, {"■=12 ●甲", ";P 問一", ";S 解一", ";A 答一", ";R 1N", "見出し", ";S 解二", ";A 答二"})
        Try
            Printed = PrintText(Sub(C)
                                    C.chkPro.Checked = True
                                    C.chkAns.Checked = True
                                    C.chkSol.Checked = True
                                    C.chkProNo.Checked = True
                                    C.chkSort.Checked = True
                                End Sub)
        Finally
            Tepros.Tepro.PNum = False
            Tepros.Tepro.SortItemF = False
        End Try
        Assert.Contains("(1)", Printed.Text)
        Assert.DoesNotContain("●", Printed.Text)
        Assert.Equal({"問一", "答一", "解一", "見出し", "答二", "解二"}, Text.RegularExpressions.Regex.Matches(Printed.Text, "問一|答一|解一|見出し|答二|解二").Cast(Of Text.RegularExpressions.Match).Select(Function(M) M.Value))
    End Sub
End Class
