''' <summary>
''' Asks whether to save the changed pattern before FormPat closes: PP = 0 save, 1 close without
''' saving, 2 stay open.
''' </summary>
Friend Class FormPatEnd
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label1 As New Label With {.AutoSize = True, .Location = New Point(20, 20), .Text = "パターンが変更されています。保存しますか？"}
    ''' <summary>
    ''' Each button's Tag is the PP value that Button_Click stores: 0, 1 or 2.
    ''' </summary>
    Friend WithEvents btnSave As New Button With {.Text = "保存する", .Tag = "0", .Location = New Point(20, 60), .Size = New Size(90, 30)}
    Friend WithEvents btnDiscard As New Button With {.Text = "保存しない", .Tag = "1", .Location = New Point(120, 60), .Size = New Size(90, 30)}
    Friend WithEvents btnCancel As New Button With {.Text = "キャンセル", .Tag = "2", .Location = New Point(220, 60), .Size = New Size(90, 30)}

    Public Sub New()
        Text = "パターンの保存"
        ClientSize = New Size(330, 105)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        Controls.AddRange(New Control() {Label1, btnSave, btnDiscard, btnCancel})
        ' Enter chooses saving and Esc chooses staying open.
        AcceptButton = btnSave
        CancelButton = btnCancel
        ' PP starts at 2, so closing the dialog by its title bar also counts as staying open.
        PP = 2
    End Sub

    Private Sub Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click, btnDiscard.Click, btnCancel.Click
        ' CInt turns the button's string Tag into PP before the dialog closes.
        PP = CInt(DirectCast(sender, Button).Tag)
        Close()
    End Sub
End Class
