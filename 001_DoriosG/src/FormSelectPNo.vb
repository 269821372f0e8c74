' Lets the user tick exactly PW of ten numbered boxes, tracking each box's state in CF by its Tag
' and the count in CN. OK becomes usable only when CN reaches PW. It then writes the ticked
' numbers, in ascending order, to PNo1 and, when two are ticked, PNo2. OkF ends True only after
' OK.
Option Explicit On
Friend Class FormSelectPNo
    Inherits System.Windows.Forms.Form
    Private CN As Integer
    Private CF(10) As Integer
    Private Sub FormSelectPNo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        VBAll.LoadForm(Me)
        CN = 0
        Array.Clear(CF, 0, CF.Length)
    End Sub
    Private Sub FormSelectPNo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        OkF = False
    End Sub
    Private Sub FormSelectPNo_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        VBAll.SaveForm(Me)
    End Sub
    Private Sub chkP_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkP01.CheckStateChanged, chkP02.CheckStateChanged, chkP03.CheckStateChanged, chkP04.CheckStateChanged, chkP05.CheckStateChanged, chkP06.CheckStateChanged, chkP07.CheckStateChanged, chkP08.CheckStateChanged, chkP09.CheckStateChanged, chkP10.CheckStateChanged
        Dim Index As Integer = CInt(CType(eventSender, System.Windows.Forms.CheckBox).Tag)

        If CF(Index) = 0 Then
            If CN < PW Then
                CF(Index) = 1
                CN = CN + 1
                If CN = PW Then btnOK.Enabled = True
            Else
                ' Rejects a tick beyond PW. The event this raises finds CF still 0 and the box
                ' already unchecked, so it changes nothing.
                CType(eventSender, System.Windows.Forms.CheckBox).Checked = False
            End If
        Else
            CF(Index) = 0
            CN = CN - 1
            ' Any untick drops CN below PW, so OK is disabled again.
            btnOK.Enabled = False
        End If
    End Sub
    Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
        Dim I As Integer
        I = 0
        ' Scans upward from index 1. With the boxes tagged 3 and 7 ticked, PNo1 becomes 3 and the
        ' second scan gives PNo2 7.
        Do 
            I = I + 1
        Loop While CF(I) = 0
        PNo1 = I
        If CN = 2 Then
            Do 
                I = I + 1
            Loop While CF(I) = 0
            PNo2 = I
        End If
        Me.Close()

        OkF = True
    End Sub
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
