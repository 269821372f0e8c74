Imports System.Reflection
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal message boxes and dialogs that a job opens, as a user would.
''' </summary>
Module Ui
    ''' <summary>The texts of the message boxes answered so far.</summary>
    Public Shown As New List(Of String)

    ''' <summary>
    ''' Runs Job while a timer answers each modal window that opens: message boxes get Answer,
    ''' and any other modal form is handed to OnDialog (which closes it when it is Nothing).
    ''' </summary>
    Public Sub Answering(ByVal Job As Action, Optional ByVal Answer As DialogResult = DialogResult.OK, Optional ByVal OnDialog As Action(Of Form) = Nothing)
        Dim T As New Timer With {.Interval = 150}
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not F.Modal OrElse Not F.Visible Then Continue For
                                   If F.GetType().Name = "MessageBoxForm" Then
                                       Shown.Add(CStr(F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)))
                                       F.DialogResult = Answer
                                       F.Close()
                                   ElseIf OnDialog IsNot Nothing Then
                                       T.Stop()
                                       OnDialog(F)
                                       T.Start()
                                   Else
                                       F.Close()
                                   End If
                               Next
                           End Sub
        T.Start()
        Try
            Job()
        Finally
            T.Stop()
            T.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A copy of the shipped problem bank, recorded as the problem folder the way SetFiles does.
    ''' </summary>
    Public Bank As String

    Public Sub UseBank()
        If Bank Is Nothing Then
            Bank = Path.Combine(NewFolder(), "Problem")
            My.Computer.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Problem"), Bank)
        End If
        SaveSetting("ZalvoLix", "Tepros5", "ProbPath", Bank)
    End Sub

    ''' <summary>A fresh empty folder under the temporary folder.</summary>
    Public Function NewFolder() As String
        Dim D As String = Path.Combine(Path.GetTempPath(), "dori-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(D)
        Return D
    End Function
End Module
