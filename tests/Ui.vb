Imports System.Reflection
'' All test classes share one collection, "One user": they drive the same windows in one
' process, one after another, in a fixed order.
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
        Dim Handled As New HashSet(Of Form)
        AddHandler T.Tick, Sub()
                               For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If Not F.Modal OrElse Not F.Visible Then Continue For
                                   ' Mono's Form finalizer lays out the dialog's owner from the
                                   ' finalizer thread, which fails once the owner's fonts are gone.
                                   GC.SuppressFinalize(F)
                                   If F.GetType().Name = "MessageBoxForm" Then
                                       Shown.Add(CStr(F.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(F)))
                                       F.DialogResult = Answer
                                       F.Close()
                                   ElseIf Handled.Add(F) Then
                                       ' A form shown again later is answered again.
                                       Dim Shown1 As Form = F
                                       AddHandler F.VisibleChanged, Sub() If Not Shown1.Visible Then Handled.Remove(Shown1)
                                       ' The dialog is handled from its own message loop, so that
                                       ' the boxes it opens are answered too.
                                       If OnDialog Is Nothing Then F.Close() Else F.BeginInvoke(OnDialog, F)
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
    Public Function CopyBank() As String
        Dim D As String = Path.Combine(NewFolder(), "Problem")
        My.Computer.FileSystem.CopyDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Problem"), D)
        SaveSetting("ZalvoLix", "Tepros5", "ProbPath", D)
        Return D
    End Function

    ''' <summary>
    ''' Waits for the PDF printer to write a file that was not there before, and gives its text in
    ''' the order it was drawn, and its page count.
    ''' </summary>
    Public Function PrintedPdf(ByVal Before As String()) As (Text As String, Pages As Integer)
        Dim Dir As String = Environment.GetEnvironmentVariable("PDF_OUT")
        For I As Integer = 1 To 120
            Dim NewFiles = If(Directory.Exists(Dir), Directory.GetFiles(Dir, "*.pdf").Except(Before).ToArray(), {})
            If NewFiles.Length > 0 Then
                Threading.Thread.Sleep(1000)
                Dim Info As String = Run("pdfinfo", NewFiles(0))
                Dim Pages As Integer = CInt(Info.Split({vbLf}, StringSplitOptions.None).First(Function(L) L.StartsWith("Pages:")).Substring(6).Trim())
                Return (Run("pdftotext", "-raw " & NewFiles(0) & " -"), Pages)
            End If
            Threading.Thread.Sleep(500)
        Next
        Throw New TimeoutException("no PDF printed; messages: " & String.Join(" | ", Shown))
    End Function

    Public Function PdfFiles() As String()
        Dim Dir As String = Environment.GetEnvironmentVariable("PDF_OUT")
        Return If(Directory.Exists(Dir), Directory.GetFiles(Dir, "*.pdf"), {})
    End Function

    Private Function Run(ByVal Program As String, ByVal Args As String) As String
        Dim P = Process.Start(New ProcessStartInfo(Program, Args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim Output As String = P.StandardOutput.ReadToEnd()
        P.WaitForExit()
        Return Output
    End Function

    ''' <summary>Answers a file dialog with the file at FullPath.</summary>
    Public Function Choosing(ByVal FullPath As String) As Action(Of Form)
        Return Sub(D)
                   D.Controls.OfType(Of ComboBox)().Where(Function(C) C.GetType() Is GetType(ComboBox)).OrderBy(Function(C) C.Top).First().Text = FullPath
                   CType(D.AcceptButton, Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Answers a folder dialog with the folder FullPath.</summary>
    Public Function ChoosingFolder(ByVal Dialog As FolderBrowserDialog, ByVal FullPath As String) As Action(Of Form)
        Return Sub(D)
                   Dialog.SelectedPath = FullPath
                   D.DialogResult = DialogResult.OK
               End Sub
    End Function

    ''' <summary>Opens a menu as the mouse does, then clicks one of its items.</summary>
    Public Sub Click(ByVal Menu As ToolStripMenuItem, ByVal Item As ToolStripMenuItem, Optional ByVal OnDialog As Action(Of Form) = Nothing, Optional ByVal Answer As DialogResult = DialogResult.OK)
        Menu.ShowDropDown()
        Answering(Sub() Item.PerformClick(), Answer, OnDialog)
        Menu.HideDropDown()
    End Sub

    ''' <summary>
    ''' Types S into Box, key by key, as the box's window receives each character (vbCr is Enter).
    ''' </summary>
    Public Sub TypeText(ByVal Box As TextBox, ByVal S As String)
        For Each C As Char In S
            BoxWindow(Box, &H102, AscW(C))
        Next
    End Sub

    ''' <summary>Presses a key such as an arrow or Home in Box, as the box's window receives it.</summary>
    Public Sub TypeKey(ByVal Box As TextBox, ByVal Key As Keys)
        BoxWindow(Box, &H100, Key)
    End Sub

    Private Sub BoxWindow(ByVal Box As TextBox, ByVal Msg As Integer, ByVal WParam As Integer)
        Dim WndProc = GetType(TextBox).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        WndProc.Invoke(Box, {Message.Create(Box.Handle, Msg, New IntPtr(WParam), IntPtr.Zero)})
    End Sub

    ''' <summary>Makes row Row (from 1) of a grid the current and only selected one.</summary>
    Public Sub SelectRow(ByVal Grid As DataGridView, ByVal Row As Integer)
        Grid.CurrentCell = Grid.Rows(Row - 1).Cells(0)
        Grid.ClearSelection()
        Grid.Rows(Row - 1).Cells(0).Selected = True
    End Sub

    ''' <summary>Presses a key on a control, as its KeyDown handlers receive it.</summary>
    Public Sub PressOn(ByVal C As Control, ByVal Key As Keys)
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {New KeyEventArgs(Key)})
    End Sub

    ''' <summary>
    ''' Presses Down and Right on Picture, as its PreviewKeyDown handlers receive them, until the
    ''' bars can go no further. Gives each bar's value and the last value it can reach (V, its
    ''' end, H, its end), or Nothing when a key sets a value past Maximum, which throws.
    ''' </summary>
    Public Function ArrowsToTheEnd(ByVal Picture As Control, ByVal V As ScrollBar, ByVal H As ScrollBar) As Integer()
        Dim OnPreviewKeyDown = GetType(Control).GetMethod("OnPreviewKeyDown", BindingFlags.NonPublic Or BindingFlags.Instance)
        Try
            For I As Integer = 1 To 300
                OnPreviewKeyDown.Invoke(Picture, {New PreviewKeyDownEventArgs(Keys.Down)})
                OnPreviewKeyDown.Invoke(Picture, {New PreviewKeyDownEventArgs(Keys.Right)})
            Next
        Catch ex As TargetInvocationException
            Return Nothing
        End Try
        Return {V.Value, V.Maximum - V.LargeChange + 1, H.Value, H.Maximum - H.LargeChange + 1}
    End Function

    ''' <summary>
    ''' Presses a shortcut key in control C as a user does: Ctrl goes down first, then the key
    ''' reaches C's ProcessCmdKey.
    ''' </summary>
    Public Function PressKey(ByVal C As Control, ByVal Key As Keys) As Boolean
        If (Key And Keys.Control) <> 0 Then PressOn(C, Keys.ControlKey Or Keys.Control)
        Dim Msg As Message = Message.Create(C.Handle, &H100, CType(Key And Keys.KeyCode, IntPtr), IntPtr.Zero)
        Dim Args As Object() = {Msg, Key}
        Return CBool(C.GetType().GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, Args))
    End Function

    ''' <summary>Whether the rows of List are as tall as its font, so that they don't overlap.</summary>
    Public Function RowsFitFont(ByVal List As ListBox) As Boolean
        Return List.GetItemRectangle(1).Top - List.GetItemRectangle(0).Top >= List.Font.Height
    End Function

    ''' <summary>Writes a file in the code's own encoding (Shift_JIS).</summary>
    Public Sub WriteSjis(ByVal FullPath As String, ByVal Text As String)
        File.WriteAllText(FullPath, Text, System.Text.Encoding.GetEncoding("shift_jis"))
    End Sub

    Public Function ReadSjis(ByVal FullPath As String) As String
        Return File.ReadAllText(FullPath, System.Text.Encoding.GetEncoding("shift_jis"))
    End Function

    ''' <summary>A fresh empty folder under the temporary folder.</summary>
    Public Function NewFolder() As String
        Dim D As String = Path.Combine(Path.GetTempPath(), "dori-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(D)
        Return D
    End Function
End Module
