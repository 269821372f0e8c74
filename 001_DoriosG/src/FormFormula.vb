' An MDI child editor for the shared formula text, held in FormulaText. On load, LoadFormula fills
' FormulaText and it is copied into Text1. Every edit sets WriteF, which drives the save prompt on
' closing, and ChangedF, which lets SepaFormula call GetFormula only after new edits.
' FormEditShowN counts open editors across forms, and the last one to close also closes
' FormReplace. Load and Activated reset the shared DataNo, DoInF and ActiveTextBox state.
Option Strict Off
Option Explicit On
Friend Class FormFormula
	Inherits System.Windows.Forms.Form
	
    Public LoadF As Boolean
    Dim ChangedF, WriteF As Boolean

	Public Sub New()
		
		MyBase.New()
		
		'この呼び出しは、Windows フォーム デザイナに必要です。
        InitializeComponent()
		
		'ADD:V2.1.3
		Me.MdiParent = FormMain
		' Shows the MDI container so this child has a visible parent.
		FormMain.Show()
	End Sub
	
    Private Sub FormFormula_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		LoadForm(Me, Nothing)
		
		SetTextFont(Text1)
		
		'MODIFY:V2.1.1
		Text1.ContextMenuStrip = FormMain.ContextMenuStrip1
		
		LoadFormula()
		
		' FormulaText is the buffer that LoadFormula fills and that SaveFormula and GetFormula
		' read, so it is copied from Text1 before each of those calls.
		Text1.Text = FormulaText
		Text1.SelectionStart = 0 'MODIFY:V2.1.1
		
		'ADD:V2.1.1
		DataNo = 1
		DoIndex(DataNo) = 0
        ' Setting Text1.Text above raises TextChanged, which sets both flags, so they are reset
        ' here to mark the loaded text as unedited.
        ChangedF = False
		WriteF = False
	    FormEditShowN = FormEditShowN + 1
		LoadF = True
	End Sub
	
	Private Sub FormFormula_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		ActiveTextBox = Text1
		
		'ADD:V2.1.1
		DataNo = 1
		DoInF = False
	End Sub
	
    Private Sub FormFormula_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Select Case eventArgs.KeyCode
			Case System.Windows.Forms.Keys.F1
                System.Windows.Forms.Help.ShowHelp(Me, HelpFile, System.Windows.Forms.HelpNavigator.Topic, "公式.htm")
		End Select
	End Sub
	
    Private Sub FormFormula_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim ans As Integer
		Dim MeString As String
		
		' Prompts only when there are unsaved edits; otherwise the form closes silently.
		If WriteF = True Then
			MeString = "公式を保存しますか。"
			' Only a user close offers Cancel. For other close reasons the form is activated so
			' the prompt is visible, and only Yes or No is offered. WriteF is then cleared
			' whatever the answer.
			If eventArgs.CloseReason = System.Windows.Forms.CloseReason.UserClosing Then
				ans = MsgYesNoCancel(MeString)
				
				Select Case ans
					Case vbYes
						FormulaText = Text1.Text
						SaveFormula()
						' If OkF is not True after saving, WriteF stays set and the next close
						' prompts again.
						If OkF = True Then WriteF = False
					Case vbNo
					Case vbCancel
						eventArgs.Cancel = True
				End Select
			Else
				Activate()
				ans = MsgYesNo(MeString)
				If ans = vbYes Then
					FormulaText = Text1.Text
					SaveFormula()
				End If
				WriteF = False
				Close()
			End If
		End If
	End Sub
	
    Private Sub FormFormula_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        FormEditShowN = FormEditShowN - 1
        ' FormReplace is closed only when no editor remains open and it is loaded.
        If FormEditShowN = 0 And FormReplace.LoadF Then
            FormReplace.Close()
        End If
        SaveForm(Me, Nothing)
		LoadF = False
	End Sub
	
    Private Sub Text1_MouseDown(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseDown
		Activate()
		Text1.Select()
	End Sub
	
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		' Undo history is cleared on every change, so Text1's own undo has nothing to restore.
		Text1.ClearUndo()
		ChangedF = True
		WriteF = True
	End Sub
	
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		TextKeyDown(eventArgs)
	End Sub
	
    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		' Keys.Escape is 27, the Escape character code, so it can be compared with KeyAscii.
		If KeyAscii = Keys.Escape Then 'MODIFY:V2.1.3
			Close()
		Else
			TextKeyPress(KeyAscii)
		End If
		' A KeyAscii of 0 keeps the character out of Text1.
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
    Private Sub Text1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Click
		DoInF = False
	End Sub
	
    Public Sub MenuFile(ByRef Index As Integer)
        Dim FormSetPaper As FormSetPaper

        ' Only items 5 (save) and 10 (print setup) act; any other index is ignored.
        Select Case Index
            Case 5
                '保存(&S) MODIFY:V2.0.0
                FormulaText = Text1.Text
                SaveFormula()
                If OkF = True Then WriteF = False
            Case 10
                'A4サイズ印刷(&P)...
                FormSetPaper = New FormSetPaper
                FormSetPaper.ShowDialog()
        End Select
    End Sub
	
	Public Sub SepaFormula()
		' GetFormula runs only if the text changed since the last call, so repeated calls do no
		' extra work.
		If ChangedF = True Then
			FormulaText = Text1.Text
			GetFormula()
			ChangedF = False
		End If
	End Sub
End Class
