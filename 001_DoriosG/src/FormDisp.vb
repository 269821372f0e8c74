''' <summary>
''' Shows a drawing bitmap in a picture box that scrolls by its two bars, by left-button dragging,
''' or by arrow keys. Bar values count ScrollX/ScrollY-pixel steps, and every value change repaints
''' a window of Bitmap1 at that offset. Resize sets each bar's range from how far the bitmap
''' overhangs the view, kept in OutWidth and OutHeight, which dragging and keys use as clamps.
''' SetPicture crops the shared drawing and reruns the layout.
''' </summary>
Friend Class FormDisp
    Inherits System.Windows.Forms.Form


    Public FormNo As Integer

    ''' <summary>
    ''' Pixels per bar step: a bar value V shows the bitmap from pixel V * 2.
    ''' </summary>
    Const ScrollX As Single = 2
    Const ScrollY As Single = 2
    ''' <summary>
    ''' DragF holds while the left button is down on the picture; LoadingF stops Resize from laying
    ''' out while LoadForm applies the saved position and size.
    ''' </summary>
    Private DragF As Boolean, LoadingF As Boolean
    Private SX As Single, SY As Single

    ''' <summary>
    ''' Pixels the bitmap extends beyond the view in each direction, never below zero once Resize
    ''' has run.
    ''' </summary>
    Dim OutWidth As Single, OutHeight As Single
    ''' <summary>
    ''' Starts as the shared BitMapA; SetPicture later swaps in a copy cropped to the used area.
    ''' </summary>
    Dim Bitmap1 As Bitmap = BitMapA
    Dim Graphics1 As Graphics = Graphics.FromImage(Bitmap1)

    Private Sub FormDisp_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadingF = True
        LoadForm(Me)   'フォームの読込(位置、大きさを設定)
        LoadingF = False

        ' The Resize events raised during LoadForm were skipped, so the layout is done once here.
        FormDisp_Resize(eventSender, eventArgs)

    End Sub

    Private Sub FormDisp_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Dim W2 As Integer, H2 As Integer, HScrollH As Integer, KK As Integer, DW As Integer, DH As Integer
        If LoadingF Then Exit Sub

        HScrollH = HScroll1.Height

        H2 = ClientRectangle.Height - HScrollH
        W2 = ClientRectangle.Width - VScroll1.Width

        Me.Picture1.Height = H2
        Me.Picture1.Width = W2

        DW = Picture1.ClientRectangle.Width
        DH = Picture1.ClientRectangle.Height

        OutWidth = Bitmap1.Width - DW

        ' The whole width fits, so the horizontal bar's height goes back to the picture, which
        ' changes how much fits vertically below.
        If OutWidth <= 0 Then
            OutWidth = 0
            HScrollH = 0
            H2 = ClientRectangle.Height
            Me.Picture1.Height = H2
            DH = Picture1.ClientRectangle.Height
            HScroll1.Visible = False
            ' A hidden bar scrolls nothing, so the picture is shown from its left edge.
            HScroll1.Value = 0
        End If

        ' Measured after any height gained above; if it fits, the vertical bar's width goes back
        ' to the picture.
        OutHeight = Bitmap1.Height - DH
        If OutHeight <= 0 Then
            OutHeight = 0
            W2 = ClientRectangle.Width
            Me.Picture1.Width = W2
            DW = Picture1.ClientRectangle.Width
            VScroll1.Visible = False
            VScroll1.Value = 0
        End If

        If OutWidth > 0 Then
            HScroll1.Top = H2
            HScroll1.Width = W2
            ' A bar only reaches Maximum - LargeChange + 1, so this makes the top value OutWidth /
            ' ScrollX; when LargeChange then becomes KK, Maximum shifts by the same amount so the
            ' top stays put. OutWidth 300, LargeChange 10, DW 500 give Maximum 159, KK 200,
            ' Maximum 349, top value 150, which is pixel 300.
            HScroll1.Maximum = OutWidth / ScrollX + HScroll1.LargeChange - 1
            HScroll1.SmallChange = DW / 40
            KK = DW / 2 * 0.8
            HScroll1.Maximum = HScroll1.Maximum + KK - HScroll1.LargeChange
            HScroll1.LargeChange = KK
            HScroll1.Visible = True
        End If

        If OutHeight > 0 Then
            VScroll1.Left = W2
            VScroll1.Height = H2
            ' Same range setup as the horizontal bar, in ScrollY steps and with the view height.
            VScroll1.Maximum = OutHeight / ScrollY + VScroll1.LargeChange - 1
            VScroll1.SmallChange = DH / 40
            KK = DH / 2 * 0.8
            VScroll1.Maximum = VScroll1.Maximum + KK - VScroll1.LargeChange
            VScroll1.LargeChange = KK

            VScroll1.Visible = True
        End If

        Picture1.Refresh()

    End Sub

    Private Sub FormDisp_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub FormDisp_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        SaveForm(Me)   'フォームの状態を保存

    End Sub

    Private Sub HScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles HScroll1.ValueChanged
        Picture1.Refresh()
    End Sub

    Private Sub VScroll1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        Picture1.Refresh()
    End Sub

    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim Button As MouseButtons = eventArgs.Button
        Dim x As Single = eventArgs.X
        Dim y As Single = eventArgs.Y

        If Button = MouseButtons.Left Then
            '左クリック
            DragF = True
            SX = x
            SY = y
        End If
    End Sub

    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim x As Integer = eventArgs.X
        Dim y As Integer = eventArgs.Y
        Dim SSX As Integer, SSY As Integer


        If DragF Then
            ' Pixel offset plus the mouse's move since the last event, clamped to 0..OutWidth: at
            ' value 50, moving left 20 gives 120 and value 60, so the content follows the pointer.
            ' Resetting SX makes each move add only its own delta.
            SSX = HScroll1.Value * ScrollX + SX - x
            If SSX < 0 Then SSX = 0 Else If SSX > OutWidth Then SSX = OutWidth

            HScroll1.Value = SSX / ScrollX
            SX = x

            SSY = VScroll1.Value * ScrollY + SY - y
            If SSY < 0 Then SSY = 0 Else If SSY > OutHeight Then SSY = OutHeight
            VScroll1.Value = SSY / ScrollY
            SY = y
        End If

    End Sub

    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim Button As MouseButtons = eventArgs.Button

        If Button = MouseButtons.Left Then
            DragF = False
        End If

    End Sub

    Private Sub Picture1_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Picture1.PreviewKeyDown
        Dim X As Integer, Y As Integer

        Select Case e.KeyCode

            Case Keys.Up
                Y = VScroll1.Value - VScroll1.SmallChange
                If Y < 0 Then Y = 0
                VScroll1.Value = Y
                ' As input keys, the arrows scroll the picture instead of moving focus.
                e.IsInputKey = True

            Case Keys.Down
                Y = VScroll1.Value + VScroll1.SmallChange
                ' Values count ScrollY-pixel steps, so the last one is OutHeight / ScrollY.
                If Y > OutHeight / ScrollY Then Y = Int(OutHeight / ScrollY)
                VScroll1.Value = Y
                e.IsInputKey = True

            Case Keys.Left
                X = HScroll1.Value - HScroll1.SmallChange
                If X < 0 Then X = 0
                HScroll1.Value = X
                e.IsInputKey = True

            Case Keys.Right
                X = HScroll1.Value + HScroll1.SmallChange
                If X > OutWidth / ScrollX Then X = Int(OutWidth / ScrollX)
                HScroll1.Value = X
                e.IsInputKey = True

            Case Keys.Return, Keys.Escape

                e.IsInputKey = True

            Case Else

        End Select

    End Sub

    Private Sub Picture1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        Dim StartX As Integer, StartY As Integer

        If Bitmap1 Is Nothing Then Exit Sub

        ' Bar values back to pixels; a picture-box-sized window from that offset is drawn at the
        ' top-left.
        StartX = HScroll1.Value * ScrollX
        StartY = VScroll1.Value * ScrollY

        Dim SrcRect As Rectangle = New Rectangle(StartX, StartY, Picture1.Width, Picture1.Height)
        e.Graphics.DrawImage(Bitmap1, 0, 0, SrcRect, GraphicsUnit.Pixel)

    End Sub

    Public Sub ClearPicture()
        ' Fills the shared drawing with white and puts the drawing position back at the top-left
        ' margins, with nothing used yet.
        Call SetDoriScreen(RGB(&HFF, &HFF, &HFF))
        XB = 0
        XP = MarginLeft + XB
        YP = MarginTop
        UsedX = 0
        UsedY = 0

    End Sub

    Public Sub SetPicture()
        Dim W As Integer, H As Integer

        ' The shown bitmap is the used area plus right and end margins, copied from BitMapA's
        ' top-left, and the layout is rerun so the bars fit.
        W = UsedX + MarginRight
        H = UsedY + GetEndMargin()
        Bitmap1 = New Bitmap(W, H)
        Graphics1 = Graphics.FromImage(Bitmap1)
        Graphics1.DrawImage(BitMapA, 0, 0)
        FormDisp_Resize(Me, New System.EventArgs)

    End Sub

End Class
