' Lets the user edit the text screen's font sizes and colours with a live preview. Load copies the
' shared settings into working fields, and the editing handlers change only those fields and
' redraw the sample. OK writes them back to the shared settings and sets OkF; Cancel and F1 leave
' the settings unchanged. The sample is drawn into an off-screen bitmap, which Picture1's Paint
' handler copies to the screen.
Option Strict Off
Option Explicit On
Friend Class FormSetText
    Inherits System.Windows.Forms.Form

    Dim TextFontSize1 As Single
    Dim TextBackColor1 As Integer
    Dim TextForeColor1 As Integer

    ''' <summary>
    ''' A 1x1 placeholder that Load replaces with a bitmap the size of Picture1.
    ''' </summary>
    Dim Bitmap1 As Bitmap = New System.Drawing.Bitmap(1, 1)
    Dim Graphics1 As Graphics = System.Drawing.Graphics.FromImage(Bitmap1)
    Private Sub FormSetText_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        LoadForm(Me, Nothing)

        ' These working copies let Cancel discard edits, because only btnOk_Click copies them
        ' back.
        TextFontSize1 = TextFontSize
        TextBackColor1 = TextBackColor
        TextForeColor1 = TextForeColor


        txtNameFontSize.Text = CStr(ScreenFontSize)
        txtTextFontSize.Text = CStr(TextFontSize)

        ' This must come before DisplaySample, because the sample is drawn through Graphics1 onto
        ' this bitmap.
        Bitmap1 = New System.Drawing.Bitmap(Picture1.Width, Picture1.Height)
        Graphics1 = System.Drawing.Graphics.FromImage(Bitmap1)


        DisplaySample()

    End Sub


    Private Sub FormSetText_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            System.Windows.Forms.Help.ShowHelp(Me, HelpFile, System.Windows.Forms.HelpNavigator.Topic, "ツール.htm#テキスト画面の設定")
        End If

    End Sub

    Private Sub FormSetText_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        SaveForm(Me, Nothing)

    End Sub
    Private Sub txtNameFontSize_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNameFontSize.Leave
        Dim RetInt As Integer
        Dim RetStr As String

        With txtNameFontSize
            RetStr = .Text
            ' The entry is checked against the range 1 to 72, and the box gets back whatever text
            ' CheckTextLeave returns.
            CheckTextLeave(RetStr, 1, 72, RetInt)
            .Text = RetStr
        End With

    End Sub

    Private Sub txtTextFontSize_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTextFontSize.TextChanged

        Dim RetInt As Integer
        Dim RetStr As String

        With txtTextFontSize
            RetStr = .Text
            CheckTextLeave(RetStr, 1, 72, RetInt)
            ' An emptied box is left empty, so the user can type the new size into it.
            If .Text > "" Then .Text = RetStr
        End With
        ' The value from the check, not the raw text, sets the preview size.
        TextFontSize1 = RetInt
        DisplaySample()
    End Sub

    Private Sub btnTextBackColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnTextBackColor.Click
        With FormMain.ColorDialog1
            ' Colours are held as OLE integers, so they are converted to a Color for the dialog
            ' and back again afterwards.
            .Color = ColorTranslator.FromOle(TextBackColor1)
            .ShowDialog()
            TextBackColor1 = ColorTranslator.ToOle(.Color)
        End With

        DisplaySample()

    End Sub

    Private Sub btnTextForeColor_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnTextForeColor.Click

        With FormMain.ColorDialog1
            .Color = ColorTranslator.FromOle(TextForeColor1)
            .ShowDialog()
            TextForeColor1 = ColorTranslator.ToOle(.Color)
        End With
        DisplaySample()

    End Sub

    Private Sub btnOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOk.Click

        ' Val takes the leading number from the box, which has already been checked on Leave.
        ScreenFontSize = Val(txtNameFontSize.Text)
        TextFontSize = TextFontSize1
        TextBackColor = TextBackColor1
        TextForeColor = TextForeColor1
        Me.Close()
        ' OkF is set only here, so a close by Cancel or the window frame leaves it as it was.
        OkF = True
    End Sub
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub DisplaySample()
        Dim TextFont As New Font(TextFontName, TextFontSize1, GetFontStyle(TextFontBold, TextFontItalic))
        Dim TextBrush As New SolidBrush(ColorTranslator.FromOle(TextForeColor1))
        ' GraphicsA is pointed at this form's bitmap before the fill and DrawString, so the sample
        ' is drawn off-screen.
        GraphicsA = Graphics1
        FillBox(0, 0, Picture1.Width, Picture1.Height, TextBackColor1)
        GraphicsA.DrawString("表示サンプル", TextFont, TextBrush, 0, 0)
        TextFont.Dispose() : TextBrush.Dispose()
        ' Refresh raises Paint, which shows the redrawn bitmap.
        Picture1.Refresh()
    End Sub

    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        If Not Bitmap1 Is Nothing Then
            e.Graphics.DrawImage(Bitmap1, 0, 0)
        End If
    End Sub
End Class
