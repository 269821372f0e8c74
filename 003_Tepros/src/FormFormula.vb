''' <summary>
''' Edits the formula text in one text box: on open it calls LoadFormula and shows FormulaText, and
''' saving copies the box back into FormulaText before SaveFormula. Two flags track edits. ChangedF
''' marks text that SepaFormula has not yet passed to GetFormula, and WriteF marks text not yet
''' saved and drives the prompt on closing. On load and on each activation the window claims DataNo
''' 1 and ActiveTextBox, and it shares the FormEditShowN window count with FormPicLib.
''' </summary>
Friend Class FormFormula
    Public LoadF As Boolean
    Private ChangedF, WriteF As Boolean
    Private Sub FormFormula_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadForm(Me)
        SetTextFont(Text1)
        Text1.ContextMenuStrip = FormMain.ContextMenuStrip1
        LoadFormula()
        Text1.Text = FormulaText
        Text1.SelectionStart = 0
        DataNo = 1
        DoIndex(DataNo) = 0
        ' Assigning Text1.Text above raises TextChanged and sets both flags, so they are cleared
        ' only after it; otherwise a freshly opened, unedited formula would ask to be saved.
        ChangedF = False : WriteF = False
        ' Open editor windows are counted together with FormPicLib; FormClosed lowers the count
        ' and closes FormReplace when it reaches zero.
        FormEditShowN = FormEditShowN + 1
        LoadF = True
    End Sub
    Private Sub FormFormula_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ActiveTextBox = Text1
        ' Restored on every activation because FormPicLib sets DataNo to 2 when it becomes active.
        DataNo = 1
        DoInF = False
    End Sub
    Private Sub FormFormula_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            System.Windows.Forms.Help.ShowHelp(Me, HelpFile, System.Windows.Forms.HelpNavigator.Topic, "公式.htm")
        End If
    End Sub
    Private Sub FormFormula_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Index As Integer, S As String
        If WriteF Then
            S = "公式を保存しますか。"
            If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
                Index = MsgYesNoCancel(S)
                Select Case Index
                    Case vbYes
                        FormulaText = Text1.Text
                        SaveFormula()
                        ' If the save does not succeed, WriteF stays set and the window stays open.
                        If OkF Then WriteF = False Else eventArgs.Cancel = True
                    Case vbCancel
                        eventArgs.Cancel = True
                    Case Else
                End Select
            Else
                ' When Windows or the application closes the form, no cancel is offered: the
                ' window is brought forward, a yes/no answer decides whether to save, and WriteF
                ' is cleared either way.
                Activate()
                Index = MsgYesNo(S)
                If Index = vbYes Then
                    FormulaText = Text1.Text
                    SaveFormula()
                End If
                WriteF = False
                Me.Close()
            End If
        End If
    End Sub
    Private Sub FormFormula_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        FormEditShowN = FormEditShowN - 1
        If FormEditShowN = 0 And FormReplace.LoadF Then FormReplace.Close()
        SaveForm(Me)
        LoadF = False
    End Sub
    Private Sub Text1_MouseDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseDown
        Activate()
        Text1.Select()
    End Sub
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        ' Clearing on each edit leaves the text box's built-in undo with nothing to revert.
        Text1.ClearUndo()
        ChangedF = True : WriteF = True
    End Sub
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        TextKeyDown(eventArgs)
    End Sub
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = System.Windows.Forms.Keys.Escape Then
            Close()
        Else
            TextKeyPress(KeyAscii)
        End If
        ' A zero KeyAscii marks the keystroke as consumed, and Handled stops the text box from
        ' inserting it.
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    Private Sub Text1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Click
        DoInF = False
    End Sub
    Public Sub MenuFile(ByRef Index As Integer)
        Dim FormSetPaper As FormSetPaper
        ' Index 5 saves the formula, 10 opens FormSetPaper as a modal dialog, and any other value
        ' does nothing.
        Select Case Index
            Case 5
                FormulaText = Text1.Text
                SaveFormula()
                If OkF Then WriteF = False
            Case 10
                FormSetPaper = New FormSetPaper
                FormSetPaper.ShowDialog()
        End Select
    End Sub
    Public Sub SepaFormula()
        If ChangedF Then
            FormulaText = Text1.Text
            GetFormula()
            ' Once ChangedF is cleared, later calls skip GetFormula until the text is edited
            ' again.
            ChangedF = False
        End If
    End Sub
End Class
