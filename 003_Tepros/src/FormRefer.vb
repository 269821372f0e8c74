''' <summary>
''' A text window whose Text1 box uses the shared text font and which calls LoadForm and SaveForm
''' when it opens and closes. Escape closes it.
''' </summary>
Friend Class FormRefer

    ''' <summary>
    ''' Public so other code can tell whether the window is open: set in Load, cleared in
    ''' FormClosed.
    ''' </summary>
    Public LoadF As Boolean

    Private Sub FormRefer_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadForm(Me)
        SetTextFont(Text1)
        LoadF = True
    End Sub

    Private Sub FormRefer_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SaveForm(Me)
        LoadF = False
    End Sub

    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown

        Select Case eventArgs.KeyCode
            Case System.Windows.Forms.Keys.Escape
                Close()
        End Select
    End Sub
End Class
