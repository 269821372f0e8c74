' Dialog that edits the shared ChapName: it shows the current name, writes the edited text back on
' OK and sets OkF True there. FormClosing clears OkF, so closing with Cancel or the window's close
' button leaves it False.
Option Strict Off
Option Explicit On
Partial Friend Class FormInputChapName
	Inherits System.Windows.Forms.Form
	
	'章名の入力フォーム

	Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要
		InitializeComponent()
	End Sub
	
	Private Sub FormInputChapName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		LoadForm(Me)
		Me.Text1.Text = ChapName '章名を表示
	End Sub
	
	Private Sub FormInputChapName_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		OkF = False
	End Sub
	
	Private Sub FormInputChapName_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		SaveForm(Me)
	End Sub
	
	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
		' The text is copied back only on OK, so cancelling leaves ChapName unchanged.
		ChapName = Me.Text1.Text
		Me.Close()
		OkF = True
	End Sub
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		Me.Close()
	End Sub
	
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		' OK stays disabled while the box is empty, so a blank chapter name cannot be accepted
		' through OK.
		If Not (Text1.Text = "") Then
			btnOK.Enabled = True
		Else
			btnOK.Enabled = False
		End If
	End Sub
	
End Class
