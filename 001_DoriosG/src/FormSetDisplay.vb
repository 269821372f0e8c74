' A dialog for editing the shared display width, height, four margins and font size. Load copies
' the shared values into text boxes, and each Leave handler passes its box's text and allowed
' range to VBAll.CheckTextLeave. OK writes the values back and sets OkF to True, while any other
' way of closing leaves OkF False.
Option Strict Off
Option Explicit On
Friend Class FormSetDisplay
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Read only for cDoriosR: zero opens the settings help topic, any other value opens the
    ''' formula screen topic.
    ''' </summary>
    Public HelpNo As Integer
    Private Sub FormSetDisplay_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        VBAll.LoadForm(Me, Nothing)

        txtWidth.Text = DisplayWidth
        txtHeight.Text = DisplayHeight
        txtMarginTop.Text = DisplayMarginTop
        txtMarginBottom.Text = DisplayMarginBottom
        txtMarginLeft.Text = DisplayMarginLeft
        txtMarginRight.Text = DisplayMarginRight
        txtFontSize.Text = DisplayFontSize
    End Sub
    Private Sub FormSetDisplay_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            ' Any other DoriNo value shows no help.
            Select Case DoriNo
                Case cDoriosG
                    Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "ツール.htm#数式画面の設定")
                Case cDoriosR
                    If HelpNo = 0 Then
                        Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "ツール.htm#数式画面の設定")
                    Else
                        Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "数式画面.htm")
                    End If
                    Exit Sub
            End Select
        End If
    End Sub
    Private Sub FormSetDisplay_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This runs for every close, including the one inside btnOK_Click.
        OkF = False
    End Sub

    Private Sub FormSetDisplay_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call VBAll.SaveForm(Me, Nothing)
    End Sub
    Private Sub txtSize_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtHeight.Leave, txtWidth.Leave
        Dim o As TextBox = CType(eventSender, TextBox)
        ' Width and height are checked against 100 to 1000.
        VBAll.CheckTextLeave(o.Text, 100, 1000, 0)
    End Sub
    Private Sub txtMargin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMarginBottom.Leave, txtMarginLeft.Leave, txtMarginRight.Leave, txtMarginTop.Leave
        Dim o As TextBox = CType(eventSender, TextBox)
        ' Margins are checked against 0 to 100, and the font size below against 1 to 72.
        VBAll.CheckTextLeave(o.Text, 0, 100, 0)
    End Sub
    Private Sub txtFontSize_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFontSize.Leave
        VBAll.CheckTextLeave(txtFontSize.Text, 1, 72, 0)
    End Sub
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        ' Moving focus to the button makes the focused text box's Leave check run before its value
        ' is read.
        Me.ActiveControl = btnOK
        ' Val reads only the leading number, so "12abc" gives 12 and text with no leading number
        ' gives 0.
        DisplayWidth = Val(txtWidth.Text)
        DisplayHeight = Val(txtHeight.Text)
        DisplayMarginTop = Val(txtMarginTop.Text)
        DisplayMarginBottom = Val(txtMarginBottom.Text)
        DisplayMarginLeft = Val(txtMarginLeft.Text)
        DisplayMarginRight = Val(txtMarginRight.Text)
        DisplayFontSize = Val(txtFontSize.Text)
        Me.Close()
        ' This must follow Close, because FormClosing resets OkF to False during Close.
        OkF = True
    End Sub
End Class
