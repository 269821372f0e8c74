''' <summary>Tepros's Edit menu, its shortcut keys and its right-click menu on the text editor.</summary>
<Collection("One user")>
Public Class TeprosEditTests
    Private ReadOnly F As Tepros.FormMain = TeprosApp.Main()
    Private ReadOnly Box As TextBox = TForms.FormTepros.Text1

    ''' <summary>
    ''' Start activates the editor, replaces its text and puts the caret at the end, so typing
    ''' without a Select call appends to the text.
    ''' </summary>
    Private Sub Start(ByVal Text As String)
        TForms.FormTepros.Activate()
        Box.Text = Text
        Box.SelectionStart = Text.Length
    End Sub

    <Fact>
    Public Sub UndoAndRedoTakeBackAndRepeatTyping()
        Start("前。")
        Box.Select(1, 0)
        ' The vbCr key typed here ends up as vbCrLf in the text, as the assertion expects.
        TypeText(Box, "後ろ" & vbCr)
        Assert.Equal("前後ろ" & vbCrLf & "。", Box.Text)
        ' One undo removes both the typed word and the line break, putting back the text as it was
        ' before typing.
        Click(F.MenuEdit, F.mnuUnDo)
        Assert.Equal("前。", Box.Text)
        Click(F.MenuEdit, F.mnuReDo)
        Assert.Equal("前後ろ" & vbCrLf & "。", Box.Text)
        ' Past the hundred slots the history wraps, and the latest hundred edits are still undone
        ' and redone.
        Start("")
        ' One hundred and five line breaks are typed, five more than the history holds.
        TypeText(Box, New String(vbCr, 105))
        For I As Integer = 1 To 101
            Click(F.MenuEdit, F.mnuUnDo)
        Next
        ' Lines.Length - 1 counts line breaks: text with 5 breaks has 6 lines. Going from 105 to 5
        ' takes 100 undos, so the 101st undo changed nothing.
        Assert.Equal(5, Box.Lines.Length - 1)
        For I As Integer = 1 To 100
            Click(F.MenuEdit, F.mnuReDo)
        Next
        Assert.Equal(105, Box.Lines.Length - 1)
    End Sub

    <Fact>
    Public Sub ShortcutKeysAndTheRightClickMenuRunTheSameEdits()
        Start("")
        TypeText(Box, "abc")
        ' Ctrl+Z takes back all three typed letters in one step and leaves the box empty.
        Assert.True(PressKey(Box, Keys.Control Or Keys.Z))
        Assert.Equal("", Box.Text)
        ' The right-click menu is shown over the box before its redo item is clicked, and closed
        ' afterwards.
        F.ContextMenuStrip1.Show(Box, New Point(5, 5))
        F.pumReDo.PerformClick()
        F.ContextMenuStrip1.Close()
        Assert.Equal("abc", Box.Text)
    End Sub

    <Fact>
    Public Sub UndoPutsBackExactlyWhatACutRemoved()
        Start("alpha beta gamma" & vbCrLf & "delta alpha epsilon")
        ' Select(11, 5) takes "gamma" from the first line. Undo must put those five characters
        ' back at offset 11 so the two lines read as before.
        Box.Select(11, 5)
        Click(F.MenuEdit, F.mnuCut)
        Click(F.MenuEdit, F.mnuUnDo)
        Assert.Equal("alpha beta gamma" & vbCrLf & "delta alpha epsilon", Box.Text)
    End Sub

    <Fact>
    Public Sub CutCopyPasteAndDeleteWorkOnTheSelection()
        Start("abc")
        ' Trace: cutting "b" leaves "ac"; pasting at 2 gives "acb"; copying "a" and pasting at 3
        ' gives "acba"; erasing the two characters from 1 ("cb") gives "aa".
        Box.Select(1, 1)
        Click(F.MenuEdit, F.mnuCut)
        Assert.Equal("ac", Box.Text)
        Box.Select(2, 0)
        Click(F.MenuEdit, F.mnuPaste)
        Assert.Equal("acb", Box.Text)
        Box.Select(0, 1)
        Click(F.MenuEdit, F.mnuCopy)
        Box.Select(3, 0)
        Click(F.MenuEdit, F.mnuPaste)
        Assert.Equal("acba", Box.Text)
        Box.Select(1, 2)
        Click(F.MenuEdit, F.mnuErase)
        Assert.Equal("aa", Box.Text)
    End Sub

    <Fact>
    Public Sub FindSelectsTheWordAndReplaceAllChangesEveryOne()
        ' The last match ends the text.
        Start("x1 x2 3x")
        ' The find starts at the top of the text, so the first "2" it reaches is the one in "x2".
        Box.Select(0, 0)
        Click(F.MenuEdit, F.mnuFind)
        Dim R = TForms.FormReplace
        R.cmbBefore.Text = "2"
        Shown.Clear()
        Answering(Sub() R.btnNext.PerformClick())
        Assert.Equal("2", Box.SelectedText)
        R.Close()
        Box.Select(0, 0)
        Click(F.MenuEdit, F.mnuReplace)
        R = TForms.FormReplace
        R.cmbBefore.Text = "x"
        R.cmbAfter.Text = "y"
        ' Replace all changes each of the three x's, including the one at the very end of the
        ' text.
        Answering(Sub() R.btnAllReplace.PerformClick())
        R.Close()
        Assert.Equal("y1 y2 3y", Box.Text)
        ' A replacement word typed once the match is found still replaces that match.
        Box.Select(0, 0)
        Click(F.MenuEdit, F.mnuReplace)
        R = TForms.FormReplace
        R.cmbBefore.Text = "y2"
        Answering(Sub() R.btnNext.PerformClick())
        R.cmbAfter.Text = "z2"
        Answering(Sub() R.btnReplace.PerformClick())
        R.Close()
        Assert.Equal("y1 z2 3y", Box.Text)
    End Sub

    <Fact>
    Public Sub EnterAfterAFindBreaksTheLineAndTakesNoText()
        Start("x1 x2 3x")
        Box.Select(0, 0)
        Click(F.MenuEdit, F.mnuFind)
        TForms.FormReplace.cmbBefore.Text = "x2"
        Answering(Sub() TForms.FormReplace.btnNext.PerformClick())
        TForms.FormReplace.Close()
        ' Home moves the caret to the start of the line, so Enter adds a break before the text.
        ' The "x2" the find selected stays, and one undo takes the break back.
        TypeKey(Box, Keys.Home)
        TypeText(Box, vbCr)
        Assert.Equal(vbCrLf & "x1 x2 3x", Box.Text)
        Click(F.MenuEdit, F.mnuUnDo)
        Assert.Equal("x1 x2 3x", Box.Text)
    End Sub
End Class
