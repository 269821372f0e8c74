' Shows chapter and section names in two labels (through DispName) while every top menu of
' FormMain is disabled. Load restores the saved layout and clears the shared CancelF flag. The
' Cancel button only sets CancelF and does not close the form. Closing saves the layout and turns
' the menus back on.
Option Strict Off
Option Explicit On
Friend Class FormFinding
	Inherits System.Windows.Forms.Form
	
    Private Sub FormFinding_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' AllEnabledOn in FormClosed is the only place the menus are re-enabled, so FormMain's
		' menus stay dead until this form closes.
		AllEnabledOff()
		LoadForm(Me, Nothing)
		
		' Cleared on each load so a cancel from an earlier showing does not carry over.
		CancelF = False
	End Sub
	
    Private Sub FormFinding_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		SaveForm(Me, Nothing)
        AllEnabledOn()
	End Sub
	
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		CancelF = True
	End Sub
	
	Public Sub DispName(ByRef ChapNo As Integer, ByRef SecNo As Integer)
		' Str puts a leading space before a non-negative number, which Mid(...,2) drops: ChapNo 3
		' gives " 3", then "3".
		LabelChap.Text = "第" & Mid(Str(ChapNo), 2) & "章  " & Chapter(ChapNo).Name
		LabelSec.Text = "第" & Mid(Str(SecNo), 2) & "節  " & Section(ChapNo, SecNo).Name
	End Sub
	
	Private Sub AllEnabledOff()
		With FormMain
			.MenuFile.Enabled = False
			.MenuEdit.Enabled = False
			.MenuExe.Enabled = False
			.MenuFormula.Enabled = False
			.MenuPicture.Enabled = False
			.MenuTool.Enabled = False
			.MenuWindow.Enabled = False
			.MenuHelp.Enabled = False
		End With
	End Sub
	
	Private Sub AllEnabledOn()
		With FormMain
			.MenuFile.Enabled = True
			.MenuEdit.Enabled = True
			.MenuExe.Enabled = True
			.MenuFormula.Enabled = True
			.MenuPicture.Enabled = True
			.MenuTool.Enabled = True
			.MenuWindow.Enabled = True
			.MenuHelp.Enabled = True
		End With
	End Sub
End Class
