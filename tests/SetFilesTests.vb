''' <summary>
''' Drives the setup form the way a user would. Each test opens the form with the source and
''' destination folders typed in and clicks its OK button. One test then checks the copied file, the
''' stored ProbPath setting and the message shown. The other checks that a source without a Tepros
''' folder is refused and the form stays visible.
''' </summary>
<Collection("One user")>
Public Class SetFilesTests
    Private Function OpenForm(ByVal Source As String, ByVal Destination As String) As SetFiles.Form1
        Dim F As New SetFiles.Form1
        ' Form1 ends the process when it closes: the test keeps it open to look at it.
        AddHandler F.FormClosing, Sub(s, e) e.Cancel = True
        F.Show()
        F.txtFolderA.Text = Source
        F.txtFolderB.Text = Destination
        Return F
    End Function

    <Fact>
    Public Sub CopiesTheTeprosFolderAndRecordsTheProblemPath()
        Dim Source As String = NewFolder(), Destination As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(Source, "Tepros", "Problem"))
        File.WriteAllText(Path.Combine(Source, "Tepros", "Problem", "CHAP.NAM"), "x")
        Dim F = OpenForm(Source, Destination)
        ' Shown is emptied just before the click, so the equality check below sees only the one
        ' message that this click raised.
        Shown.Clear()
        Answering(Sub() F.btnOK.PerformClick())
        Assert.True(File.Exists(Path.Combine(Destination, "Tepros", "Problem", "CHAP.NAM")))
        Assert.Equal(Path.Combine(Destination, "Tepros", "Problem"), GetSetting("ZalvoLix", "Tepros5", "ProbPath", ""))
        Assert.Equal({"ファイルのセットアップは正常に終了しました。"}, Shown)
    End Sub

    <Fact>
    Public Sub RefusesASourceWithoutTeprosAndStaysOpen()
        Dim F = OpenForm(NewFolder(), NewFolder())
        Shown.Clear()
        Answering(Sub() F.btnOK.PerformClick())
        Assert.StartsWith("複写元フォルダー内に Tepros フォルダーが存在しません。", Shown.Single())
        Assert.True(F.Visible)
        F.Dispose()
    End Sub
End Class
