''' <summary>
''' Dialog that takes a user name and product number, checks them with CheckRightUser, and then
''' registers either a school-wide server licence or a licence for this computer, setting the shared
''' licence flags. The 19th character of the product number chooses the path: "3" takes the
''' school-wide path, which also needs SchoolF. DoriSub.OkF reports the dialog's outcome: it ends
''' True after OK and False after Cancel or the close box.
''' </summary>
Public Class FormProduct

  Private Sub FormProduct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    txtUserName.Text = ""
    txtProductNo.Text = ""
    txtUserName.Select()
  End Sub

  Private Sub FormProduct_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    DoriSub.OkF = False
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    Dim UserName As String = txtUserName.Text
    Dim ProductNo As String = txtProductNo.Text

    If UserName = "" Then
      MsgOkI("ユーザー名を入力してください。")
      Exit Sub
    End If
    If ProductNo = "" Then
      MsgOkI("製品番号を入力してください。")
      Exit Sub
    End If

    VBAll.UserName = UserName
    VBAll.ProductNo = ProductNo

    Dim ExF As Boolean
    ' Mid is 1-based, so this reads the 19th character; a shorter number yields "" and takes the
    ' single-computer path.
    If Mid(ProductNo, 19, 1) = "3" Then
      ExF = True '学校用すべて
    Else
      ExF = False
    End If

    ' RightUserF and SchoolF are read after this call to choose the branch.
    CheckRightUser()

    If RightUserF = True Then
      If ExF = True Then
        If SchoolF = True Then
          SaveServerID()

          ' OkF is read here as the outcome of SaveServerID; when it is False, every licence flag
          ' is cleared and the user reverts to the trial name.
          If DoriSub.OkF = True Then
            LimitDate = ""
            ServerF = True
            UsableA = True
            UsableB = True
            MsgOkI("製品として一括登録しました。")
          Else
            ServerF = False
            SchoolF = False
            SchoolAllUserF = False
            RightUserF = False
            VBAll.UserName = "体験ユーザー"
            VBAll.ProductNo = ""
          End If

        Else
          ServerF = False
          SchoolF = False
          SchoolAllUserF = False
          RightUserF = False
          VBAll.UserName = "体験ユーザー"
          VBAll.ProductNo = ""
          MsgOkE("ユーザー名または製品番号が違います。")
        End If
      Else
        If SchoolF = True Then
          SaveComID()
          ' The name and number are stored in the registry only when OkF is False after SaveComID.
          If DoriSub.OkF = False Then
            SaveSetting(ProjectSubFolder, "FormProduct", "UN", VBAll.UserName) 'レジストリへの書き込み
            SaveSetting(ProjectSubFolder, "FormProduct", "PN", VBAll.ProductNo) 'レジストリへの書き込み
          End If
        Else
          SaveSetting(ProjectSubFolder, "FormProduct", "UN", VBAll.UserName) 'レジストリへの書き込み
          SaveSetting(ProjectSubFolder, "FormProduct", "PN", VBAll.ProductNo) 'レジストリへの書き込み
        End If

        LimitDate = ""
        UsableA = True
        UsableB = True
        MsgOkI(MessRightUser(True) & vbNewLine & vbNewLine & "《お願い》" & vbNewLine & "このパソコンにおいて当製品を使わなくなった場合は、［ヘルプ］－［製品の取消］を行ってください。")
      End If

    Else
      MsgOkE("ユーザー名または製品番号が違います。")
    End If

    ' Close raises FormClosing, which clears OkF, so setting it to True must come after this.
    Close()
    DoriSub.OkF = True
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Close()
  End Sub

End Class
