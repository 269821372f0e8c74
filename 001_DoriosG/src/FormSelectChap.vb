' Shows a list for picking one entry and reports the choice through the shared PP and OkF. A
' double-click or Enter stores the 1-based position and sets OkF. Escape, or any other close,
' leaves OkF False because the closing handler clears it.
Option Explicit On
Friend Class FormSelectChap
    Inherits System.Windows.Forms.Form
    Private Sub FormSelectChap_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        VBAll.LoadForm(Me)
        DoriSub.SetObject(List1.Font)
    End Sub

    Private Sub FormSelectChap_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        OkF = False
    End Sub

    Private Sub FormSelectChap_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        VBAll.SaveForm(Me)
    End Sub
    Private Sub List1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.DoubleClick
        ' SelectedIndex is 0-based, so the first row gives PP 1; with no row selected it gives 0.
        PP = List1.SelectedIndex + 1
        Me.Close()
        ' This is set after Close() because the closing handler clears OkF.
        OkF = True
    End Sub
    Private Sub List1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyDown
        Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Enter
                PP = List1.SelectedIndex + 1
                Me.Close()
                OkF = True
            Case System.Windows.Forms.Keys.Escape
                Me.Close()
        End Select
    End Sub
End Class
