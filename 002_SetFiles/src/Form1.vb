' Lets the user pick a source folder and a destination folder, then copies the fixed "Tepros"
' subfolder from the source into the destination. The source defaults to the application's folder
' and the destination to the user's Personal folder. Both browse buttons share GetFolder, which
' hands back the chosen path through its ByRef argument and reports through the OkF field whether
' to use it. After a copy, the path of the copied "Problem" folder is saved as a per-user setting
' and read back to confirm.
Option Strict On
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Friend Class Form1
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set only by GetFolder and read by the browse handlers straight after each call; it is True
    ''' only when the dialog returned OK with a path different from the one passed in.
    ''' </summary>
    Dim OkF As Boolean

    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        txtFolderA.Text = My.Application.Info.DirectoryPath
        txtFolderB.Text = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
    End Sub


    ''' <summary>
    ''' End stops the whole program, so every Me.Close below also ends the application.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Dim FolderA As String = txtFolderA.Text
        Dim FolderB As String = txtFolderB.Text
        Dim SrcDir As String
        Dim DstDir As String
        ' The checks stop at the first failure and focus the box that needs fixing.
        If Not My.Computer.FileSystem.DirectoryExists(FolderA) Then
            MsgBox("複写元フォルダー " & FolderA + " が存在しません。" + ControlChars.CrLf + "複写元フォルダーを正しく設定してください。")
            txtFolderA.Select()
            Return
        End If
        SrcDir = IO.Path.Combine(FolderA, "Tepros")
        If Not My.Computer.FileSystem.DirectoryExists(SrcDir) Then
            MsgBox("複写元フォルダー内に Tepros フォルダーが存在しません。" + ControlChars.CrLf + "複写元を正しく設定してください。")
            txtFolderA.Select()
            Return
        End If
        If Not My.Computer.FileSystem.DirectoryExists(FolderB) Then
            MsgBox("複写先フォルダー " & FolderB + " が存在しません。" + ControlChars.CrLf + "複写先フォルダーを正しく設定してください。")
            txtFolderB.Select()
            Return
        End If
        ' This target is not checked first, since CopyDirectory creates it when it is missing.
        DstDir = IO.Path.Combine(FolderB, "Tepros")

        Try
            ' With ThrowException, cancelling in the copy dialogs raises
            ' OperationCanceledException, which is caught below.
            My.Computer.FileSystem.CopyDirectory(SrcDir, DstDir, UIOption.AllDialogs, UICancelOption.ThrowException)
            Dim ProbPath As String = IO.Path.Combine(DstDir, "Problem")

            ' The success message appears only when reading the setting back returns the same
            ' path; otherwise no message is shown.
            SaveSetting("ZalvoLix", "Tepros5", "ProbPath", ProbPath)
            Dim ProbPath2 As String = GetSetting("ZalvoLix", "Tepros5", "ProbPath", "")
            If ProbPath = ProbPath2 Then
                MsgBox("ファイルのセットアップは正常に終了しました。")
            End If
        Catch ex As OperationCanceledException
            MsgBox("ファイルのセットアップはキャンセルされました。")
        Catch ex As Exception
            MsgBox(ex.Message + ControlChars.CrLf + "ファイルのセットアップを中止します。")
        End Try

        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnFolderA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFolderA.Click
        Dim strFolder As String = txtFolderA.Text
        GetFolder(strFolder)
        If OkF Then
            txtFolderA.Text = strFolder
        End If
    End Sub
    Private Sub btnFolderB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFolderB.Click
        Dim strFolder As String = txtFolderB.Text
        GetFolder(strFolder)
        If OkF Then
            txtFolderB.Text = strFolder
        End If
    End Sub

    ''' <summary>
    ''' If the selection equals the starting path, for example choosing "C:\A" again when "C:\A" was
    ''' passed in, OkF is False and the caller leaves its text box as it was.
    ''' </summary>
    Public Sub GetFolder(ByRef FPath As String)
        Dim strPath As String

        strPath = FPath
        FolderBrowserDialog1.SelectedPath = FPath

        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            FPath = FolderBrowserDialog1.SelectedPath
            If strPath <> FPath Then
                OkF = True
            Else
                OkF = False
            End If
        Else
            OkF = False
        End If
    End Sub
End Class
