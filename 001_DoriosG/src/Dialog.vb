''' <summary>
''' Shows the main form's folder browser starting at FPath, writes the choice back through the ByRef
''' argument, and sets the shared OkF flag to say whether it changed.
''' </summary>
Module Dialog
    Public Sub GetFolder(ByRef FPath As String)
        Dim FPath0 As String
        FPath0 = FPath

        With FormMain.FolderBrowserDialog1
            .SelectedPath = FPath
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                FPath = .SelectedPath
                If FPath0 <> FPath Then
                    OkF = True
                Else
                    OkF = False
                End If
            Else
                OkF = False
            End If
        End With

    End Sub

End Module
