' A small text window whose font is set on load and that closes when Esc is pressed in its text
' box.
Option Strict Off
Option Explicit On
Friend Class FormPatAux
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set in Load and cleared in FormClosed, so it tells whether the window is open.
    ''' </summary>
    Public LoadF As Boolean
	Private Sub FormPatAux_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'------------------------------------
		LoadForm(Me)
		'------------------------------------
		SetTextFont(Text1)
		LoadF = True
	End Sub
	Private Sub FormPatAux_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		'-------------------------------------
		SaveForm(Me)
		'-------------------------------------
		LoadF = False
		
	End Sub
	
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode
		
		Select Case KeyCode
            ' Esc closes the form, which runs FormClosed and so SaveForm.
            Case System.Windows.Forms.Keys.Escape 'Esc
                Me.Close()
        End Select
	End Sub
	
End Class
