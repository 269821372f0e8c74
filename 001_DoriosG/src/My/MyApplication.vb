Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Problem editing is refused in the trial, as Tepros refuses it, before any window opens.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            GetAppPath()
            GetID()
            If Not UsableA Then
                MsgOkI("体験版のため編集できません。")
                e.Cancel = True
            End If
        End Sub
    End Class
End Namespace
