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
        Dim F = TeprosApp.Main()
        Dim Lines = Enumerable.Range(1, 150).Select(Function(I) "行" & I.ToString("000")).ToArray()
        TForms.FormTepros.Activate()
        TForms.FormTepros.Text1.Text = String.Join(vbCrLf, Lines)
        Dim Before = PdfFiles()
        ' The test's own call makes the user a licensed one, who may print; the print window is
        ' made anew, as at a new start, since it enables its buttons when it first loads.
        Tepros.VBAll.UsableA = True
        TForms.FormPrintCond = Nothing
        Try
            Answering(Sub() F.MenuPrint2.PerformClick(), OnDialog:=Sub(D)
                                                                      ' Style 2, "Ｂ４縦２段": B4 paper in two columns.
                                                                      CType(D, Tepros.FormPrintCond).cmbStyleName.SelectedIndex = 1
                                                                      CType(D, Tepros.FormPrintCond).chkRatio.Checked = False
                                                                      CType(D, Tepros.FormPrintCond).btnPrint.PerformClick()
                                                                  End Sub)
        Finally
            Tepros.VBAll.UsableA = False
        End Try
        Dim Printed = PrintedPdf(Before)
        Assert.Equal(Lines, Text.RegularExpressions.Regex.Matches(Printed.Text, "行\d{3}").Cast(Of Text.RegularExpressions.Match).Select(Function(M) M.Value))
        Assert.InRange(Printed.Pages, 2, 3)
    End Sub
End Class
