''' <summary>
''' Dialog editing the shared SecName and SecGrade. Load copies them into Text1 and Text2. OK copies
''' the boxes back and leaves OkF True, while FormClosing clears OkF on every close.
''' </summary>
Friend Class FormInputSecName
	Inherits System.Windows.Forms.Form

	Private Sub FormInputSecName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		LoadForm(Me, Nothing)
        Text1.Text = SecName
        Text2.Text = SecGrade
	End Sub

	Private Sub FormInputSecName_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		OkF = False
	End Sub

    Private Sub FormInputSecName_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		SaveForm(Me, Nothing)
	End Sub

    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        SecName = Text1.Text
        SecGrade = Text2.Text
		Me.Close()
		' This is set after Close because the FormClosing handler resets OkF when the form closes.
		OkF = True
	End Sub

	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        ' OK is enabled only while Text1 is non-empty, so an empty section name cannot be
        ' confirmed, while Text2 may be left empty.
        If Text1.Text > "" Then
            btnOK.Enabled = True
        Else
            btnOK.Enabled = False
        End If
    End Sub
End Class
