''' <summary>
''' Help > version: the program's name, its version and the registered or trial user.
''' </summary>
Friend Class FormVersion
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label1 As New Label With {.AutoSize = True, .Location = New Point(20, 20)}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Location = New Point(150, 110), .Size = New Size(75, 30)}

    Public Sub New()
        Text = "バージョン情報"
        ClientSize = New Size(380, 160)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Controls.Add(Label1)
        Controls.Add(btnOK)
        AcceptButton = btnOK
        ' OK is both the accept and the cancel button, so Enter and Esc both close the dialog.
        CancelButton = btnOK
    End Sub

    Private Sub FormVersion_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The text is built at Load rather than in the constructor, so AppName and UserName are
        ' read when the dialog is shown. The version comes from the assembly's information.
        Label1.Text = AppName & vbCrLf & "Version " & My.Application.Info.Version.ToString & vbCrLf & vbCrLf & UserName & " 様"
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Close()
    End Sub
End Class
