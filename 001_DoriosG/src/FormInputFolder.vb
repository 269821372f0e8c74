''' <summary>
''' Dialog asking for a source and a destination folder for a copy or a move. Load seeds the two
''' boxes from the shared FA and FB, and OK writes them back. Each browse button hands its box's
''' text to GetFolder through DirPath. OkF is shared state: closing clears it and OK sets it
''' afterwards.
''' </summary>
Friend Class FormInputFolder
	Inherits System.Windows.Forms.Form
	
	
    Private Sub FormInputFolder_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadForm(Me, Nothing)
        Dim MM As String
        ' PP = 1 labels the folders for copying (複写); any other value labels them for moving (移動),
        ' giving for example 複写元： and 複写先：.
        If PP = 1 Then
            MM = "複写"
        Else
            MM = "移動"
        End If
        lblFolderA.Text = MM & "元："
        lblFolderB.Text = MM & "先："
        txtFolderA.Text = FA
        txtFolderB.Text = FB
    End Sub

    Private Sub FormInputFolder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        OkF = False
    End Sub

    Private Sub FormInputFolder_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        SaveForm(Me, Nothing)
    End Sub

	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        FA = txtFolderA.Text
        FB = txtFolderB.Text
		Me.Close()
		' This is set after Close, whose FormClosing handler has just reset OkF to False.
		OkF = True
	End Sub

    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
	End Sub

    Private Sub btnFolderA_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFolderA.Click
        DirPath = txtFolderA.Text
        GetFolder(DirPath)
        ' The box is overwritten only when OkF is True after GetFolder returns, so a browse that
        ' leaves OkF False keeps the typed path.
        If OkF Then txtFolderA.Text = DirPath
    End Sub

    Private Sub btnFolderB_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnFolderB.Click
        DirPath = txtFolderB.Text
        GetFolder(DirPath)
        If OkF Then txtFolderB.Text = DirPath
    End Sub

End Class
