''' <summary>
''' Help > latest version and the startup notice, against the stand-in update server.
''' </summary>
<Collection("One user")>
Public Class UpdateCheckTests
    ''' <summary>
    ''' The port comes from the http_proxy URL, and each test starts its server on that port.
    ''' </summary>
    Private ReadOnly Port As Integer = New Uri(Environment.GetEnvironmentVariable("http_proxy")).Port
    ''' <summary>
    ''' Served is a fresh temporary folder ending in VerUp/Tepros5, and the server's root is two
    ''' folders above it, so files written here are served under VerUp/Tepros5.
    ''' </summary>
    Private ReadOnly Served As String = Path.Combine(NewFolder(), "VerUp", "Tepros5")

    ''' <summary>
    ''' Shown is cleared first, so the returned list holds only the boxes raised by this one
    ''' VerUp(False) call, each answered with Answer.
    ''' </summary>
    Private Function Check(ByVal Answer As DialogResult) As List(Of String)
        Shown.Clear()
        Answering(Sub() Tepros.VBAll.VerUp(False), Answer)
        Return New List(Of String)(Shown)
    End Function

    <Fact>
    Public Sub LatestVersionComparesTheServedRevisionAndReportsAnUnreachableServer()
        TeprosApp.Main()
        Directory.CreateDirectory(Served)
        Dim Running As Version = GetType(Tepros.FormMain).Assembly.GetName().Version
        ' Newer differs only in Revision + 1, so it is reported as newer only if the comparison
        ' reaches the fourth part of the version.
        Dim Newer As New Version(Running.Major, Running.Minor, Running.Build, Running.Revision + 1)
        Dim Server = UpdateServer.UpdateServer.Start(Port, Path.GetDirectoryName(Path.GetDirectoryName(Served)))
        Try
            File.WriteAllText(Path.Combine(Served, "File.dat"), "Tepros5" & vbCrLf & Running.ToString() & vbCrLf)
            Assert.Equal({"この製品は最新版です。"}, Check(DialogResult.OK))
            File.WriteAllText(Path.Combine(Served, "File.dat"), "Tepros5" & vbCrLf & Newer.ToString() & vbCrLf)
            ' The offer is taken. The updater is served here over plain HTTP only, which is not
            ' trusted to run elevated, so the download fails and the failure is caught.
            File.WriteAllText(Path.Combine(Path.GetDirectoryName(Served), "VerUp.exe"), "MZ")
            Dim Said = Check(DialogResult.OK)
            Assert.Contains("新しいバージョンは " & Newer.ToString() & " です。", Said(0))
            Assert.Equal("更新プログラムをダウンロードできません。", Said(1))
        Finally
            Server.Stop()
        End Try
        ' The server is stopped by now, so the same check reaches nothing and reports the file as
        ' unreachable.
        Assert.Equal({"更新ファイルにアクセスできません。"}, Check(DialogResult.OK))
    End Sub

    <Fact>
    Public Sub StartupShowsTheNoticesForTheTrialUserOnceTheIntervalHasPassed()
        TeprosApp.Main()
        Directory.CreateDirectory(Served)
        ' With DisplayedNo at 1 and LastDay long past, only notice 2 is expected; notice 1 counts
        ' as shown, and notice 3 is for registered users.
        File.WriteAllText(Path.Combine(Served, "Info.dat"), "3,1,登録ユーザー様へのお知らせ" & vbCrLf & "2,8,体験版のお知らせ" & vbCrLf & "1,8,既に表示したお知らせ" & vbCrLf)
        SaveSetting(Tepros.VBAll.ProjectSubFolder, "Info", "DisplayedNo", "1")
        SaveSetting(Tepros.VBAll.ProjectSubFolder, "Info", "LastDay", "2000/01/01")
        Dim Server = UpdateServer.UpdateServer.Start(Port, Path.GetDirectoryName(Path.GetDirectoryName(Served)))
        Try
            Shown.Clear()
            Answering(Sub() Tepros.VBAll.StartVerUp())
            ' Only texts containing "お知らせ" are compared, so other startup boxes don't affect the
            ' result.
            Assert.Equal({"体験版のお知らせ" & vbCrLf}, Shown.Where(Function(M) M.Contains("お知らせ")))
        Finally
            Server.Stop()
        End Try
    End Sub
End Class
