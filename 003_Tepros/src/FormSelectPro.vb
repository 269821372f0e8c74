' Lets the user pick a chapter and a section, previews that section's problems, and passes the
' choice to FormTepros. Choosing a chapter runs DisplaySec, which lists the chapter's sections and
' reselects the one last chosen there. Choosing a section runs DisplayPro, which draws the
' problems through module-level drawing routines; SetPicture then copies the used area of BitMapA
' into Bitmap1. The resize handler sizes the picture and scroll bars from Bitmap1, and Paint shows
' the part of Bitmap1 offset by the scroll values, which the bars, mouse drags and arrow keys all
' move.
Option Strict Off
Option Explicit On

Partial Friend Class FormSelectPro
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' True from the end of Load until the form has closed.
	''' </summary>
	Public LoadF As Boolean
	
	''' <summary>
	''' Pixels per scroll-bar value step. A Value of 50 shows the bitmap from pixel 100.
	''' </summary>
	Const ScrollX As Integer = 2
	Const ScrollY As Integer = 2
	''' <summary>
	''' True while the left button is held down on the picture.
	''' </summary>
	Dim DragF As Boolean
	''' <summary>
	''' Mouse position at the last drag step, so each move scrolls only by the change since then.
	''' </summary>
	Dim MouseX As Integer
	Dim MouseY As Integer
	''' <summary>
	''' Pixels by which Bitmap1 is wider than the picture's client area, or 0 when it fits. This is
	''' the largest horizontal offset in pixels.
	''' </summary>
	Dim OutWidth As Integer
	Dim OutHeight As Integer
	''' <summary>
	''' Starts as BitMapA and is replaced by a copy trimmed to the used area each time SetPicture
	''' runs.
	''' </summary>
	Dim Bitmap1 As System.Drawing.Bitmap = BitMapA
	Dim Graphics1 As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(Bitmap1)
	
    Private Sub FormSelectPro_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim LabelFont As Font

        LabelFont = New Font(ScreenFontName, ScreenFontSize)
        Call LoadForm(Me, Nothing)

        LabelChap.Font = LabelFont
        LabelSec.Font = LabelFont
        LabelPro.Font = LabelFont
        ListChap.Font = LabelFont
        ListSec.Font = LabelFont
        btnOK.Font = LabelFont

        ' Restores the splitter positions saved in FormClosing. When no setting exists, the
        ' designer's distance is the default.
        Me.SplitContainer1.SplitterDistance = CInt(GetSetting(ProjectSubFolder, Me.Name, "Splitter1", Me.SplitContainer1.SplitterDistance))
        Me.SplitContainer2.SplitterDistance = CInt(GetSetting(ProjectSubFolder, Me.Name, "Splitter2", Me.SplitContainer2.SplitterDistance))


        ' For any other PW value, the designer's title and button text stay.
        Select Case PW
            Case 0
                Me.Text = "問題の選択"
                btnOK.Text = "この問題を選択する"
            Case 1
                Me.Text = "問題パターンの選択"
                btnOK.Text = "このパターンを選択する"
        End Select
        DisplayWidth = 150

        ' DisplayChap sets ListChap's selection to the chapter that ChapNo already holds, so its
        ' change handler does not redisplay. DisplaySec must therefore be called here.
        Call DisplayChap()
        Call DisplaySec()

        LoadF = True
    End Sub
	
	Private Sub FormSelectPro_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode
		
		If KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 opens the help topic and Escape closes the form.
            System.Windows.Forms.Help.ShowHelp(Me, HelpFile, System.Windows.Forms.HelpNavigator.Topic, "ドリオス.htm")
        ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then
            Me.Close()
        End If
	End Sub
	
	Private Sub FormSelectPro_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Saves the splitter positions that Load reads back.
        Call SaveForm(Me, Nothing)

        SaveSetting(ProjectSubFolder, Me.Name, "Splitter1", Me.SplitContainer1.SplitterDistance)
        SaveSetting(ProjectSubFolder, Me.Name, "Splitter2", Me.SplitContainer2.SplitterDistance)

    End Sub
	
	Private Sub FormSelectPro_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		LoadF = False
	End Sub
	
	Private Sub DisplayChap()
		Dim I As Integer
		
		Me.ListChap.Items.Clear()
		' Chapters are numbered from 1 but list indexes from 0, so ChapNo 3 selects index 2.
		For I = 1 To MC
            Me.ListChap.Items.Add(FNListChap(I, Chapter(I)))
        Next 
		Me.ListChap.SelectedIndex = ChapNo - 1
	End Sub
	
    Private Sub ListChap_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListChap.SelectedIndexChanged
        ' The guard skips redrawing when the selection is set to the chapter that is already
        ' current.
        If ChapNo <> Me.ListChap.SelectedIndex + 1 Then
            ChapNo = Me.ListChap.SelectedIndex + 1
            Call DisplaySec()
        End If
    End Sub

    Private Sub DisplaySec()
        Dim I As Integer

        ' Str gives a positive number a leading space (Str(3) is " 3"), and Mid from 2 drops it,
        ' giving "3".
        Me.LabelSec.Text = "▼第" & Mid(Str(ChapNo), 2) & "章  " & Chapter(ChapNo).Name

        ' Runs before the list is filled from Section(ChapNo, I).
        Call LoadSecName(ChapNo)
        Me.ListSec.Items.Clear()
        For I = 1 To MS
            Me.ListSec.Items.Add(FNListSec(I, Section(ChapNo, I)))
        Next

        ' Reselects the section last chosen in this chapter, which Pro_Selected records. An
        ' Integer compared with Nothing is compared with 0, so an unset position falls back to
        ' section 1.
        SecNo = Chapter(ChapNo).SecPos
        If SecNo = Nothing Then
            SecNo = 1
        End If
        ' SecNo already matches this index, so ListSec's change handler does nothing and
        ' DisplayPro is called explicitly.
        Me.ListSec.SelectedIndex = SecNo - 1

        Call DisplayPro()
    End Sub

    Private Sub ListSec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListSec.Click
        ' Clicking redraws even when the clicked section is already selected, which the change
        ' handler would skip.
        SecNo = Me.ListSec.SelectedIndex + 1

        Call DisplayPro()
    End Sub
	
	Private Sub ListSec_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListSec.SelectedIndexChanged
		If SecNo <> Me.ListSec.SelectedIndex + 1 Then
			SecNo = Me.ListSec.SelectedIndex + 1
            Call DisplayPro()
        End If
	End Sub
	
    Private Sub ListSec_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles ListSec.KeyDown
        Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Enter redraws the current section's preview.
            Call DisplayPro()
        End If
    End Sub

    Private Sub DisplayPro()
        Dim I As Integer

        Me.LabelPro.Text = "▼第" & Mid(Str(ChapNo), 2) & "章  " & Chapter(ChapNo).Name & "  第" & Mid(Str(SecNo), 2) & "節  " & Section(ChapNo, SecNo).Name

        ' Resets the drawing position and the used extent, so SetPicture sizes the bitmap only to
        ' what this call draws.
        Call ClearPicture()

        ' Without UsableB, sections 1 to 5 are still shown. Section 6 and later show only the
        ' trial message.
        If UsableB = True Or SecNo < 6 Then
            ' A section with an empty name has no content: the preview stays blank and OK is
            ' disabled.
            If Section(ChapNo, SecNo).Name > "" Then
                Call LoadPat(ChapNo, SecNo)

                Call MakePro(Pro)
                ProLevel = 1
                Call InitExp()
                ' The heading Pro(0) is drawn at level 1 when it is not empty. Then each of the
                ' NPro items is drawn at level 2, prefixed by FnProNo(I).
                If Len(Pro(0)) > 0 Then
                    Call StartExp(Pro(0))
                End If
                For I = 1 To NPro
                    ProLevel = 2
                    Call StartExp(FnProNo(I) & " " & Pro(I))
                Next 

                Call PrintDo(PrintDoc)
                btnOK.Enabled = True
            Else
                btnOK.Enabled = False
            End If
        Else
            Call InitExp()
            Call PrintExp("試用期間を過ぎたため、第６節以降は表示できません。")
            Call PrintDo(PrintDoc)
            btnOK.Enabled = False
        End If

        ' Runs in every branch, so the bars and bitmap always match what was just drawn.
        Call SetPicture()
    End Sub
	
	Private Sub Pro_Selected(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click, Picture1.DoubleClick
		' Repeats DisplayPro's checks because a double-click on the picture still arrives when OK
		' is disabled.
		If UsableB = True Or SecNo < 6 Then
			If Section(ChapNo, SecNo).Name > "" Then
				' Remembering the section here lets DisplaySec reselect it when this chapter is
				' shown again.
				Chapter(ChapNo).SecPos = SecNo
				Select Case PW
					Case 0
						Call FormTepros.AddPro(0, "")
					Case 1
						Call FormTepros.AddPat()
				End Select
			End If
		End If
	End Sub
	
	Private Sub SplitContainer2_Panel2_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SplitContainer2.SplitterMoved, SplitContainer2.SizeChanged
		Dim W As Integer
		Dim H As Integer
		Dim W1 As Integer
		Dim H1 As Integer
		Dim W2 As Integer
		Dim H2 As Integer
		Dim DX As Integer
        Dim DY As Integer

        ' The space below the label and above the OK button, less the picture's left offset, is
        ' shared by the picture and its scroll bars.
        W = Me.SplitContainer2.Panel2.ClientRectangle.Width - Me.Picture1.Left
		H = Me.SplitContainer2.Panel2.ClientRectangle.Height - Me.LabelPro.Height - Me.btnOK.Height
		
		'X軸スクロールの幅(H)とY軸スクロールの幅(W)を計算しておく。
		W1 = W - Me.VScroll1.Width
		H1 = H - Me.HScroll1.Height
		
		Me.Picture1.Top = Me.LabelPro.Height
		Me.Picture1.Width = W1
		Me.Picture1.Height = H1
        W2 = Me.Picture1.ClientRectangle.Width
        H2 = Me.Picture1.ClientRectangle.Height
		
		' The horizontal check runs first. When that bar is not needed, its height goes back to
		' the picture and H2 is updated, so OutHeight below uses the taller area.
		OutWidth = Bitmap1.Width - W2
		If OutWidth <= 0 Then
			OutWidth = 0
			H1 = H
			Me.Picture1.Height = H1
			H2 = Me.Picture1.ClientRectangle.Height
			Me.HScroll1.Visible = False
			' A hidden bar scrolls nothing, so the picture is shown from its left edge.
			Me.HScroll1.Value = 0
		End If
		
		OutHeight = Bitmap1.Height - H2
		If OutHeight <= 0 Then
			OutHeight = 0
			W1 = W
			Me.Picture1.Width = W1
            W2 = Me.Picture1.ClientRectangle.Width
            Me.VScroll1.Visible = False
            Me.VScroll1.Value = 0
        End If
		
		If OutWidth > 0 Then
			' Places the horizontal bar just below the picture, at the picture's width.
			Me.HScroll1.Top = Me.Picture1.Top + H1
			Me.HScroll1.Width = W1
			' Scroll values are in ScrollX-pixel units (Paint multiplies by ScrollX). The highest
			' reachable Value is Maximum - LargeChange + 1, so this makes OutWidth / ScrollX
			' reachable.
			Me.HScroll1.Maximum = CInt(OutWidth / ScrollX + Me.HScroll1.LargeChange - 1)
			' Scroll units are used, so an arrow step is 1/40 of the visible width. For example,
			' W2 400 gives 10 units, or 20 px.
			Me.HScroll1.SmallChange = CInt(W2 / 40)
            DX = CInt(W2 / 2 * 0.8)
            ' Swapping LargeChange for DX keeps the reachable top at OutWidth / ScrollX. For
            ' example, OutWidth 300 and W2 400 give Max 150, DX 160, Max 309, and a reachable 309 -
            ' 160 + 1 = 150, which is 300 px.
            Me.HScroll1.Maximum = Me.HScroll1.Maximum + DX - Me.HScroll1.LargeChange
            Me.HScroll1.LargeChange = DX
            Me.HScroll1.Visible = True
        End If
		
		If OutHeight > 0 Then
			Me.VScroll1.Top = Me.Picture1.Top
			' Places the vertical bar just to the right of the picture.
			Me.VScroll1.Left = Me.Picture1.Left + W1
			Me.VScroll1.Height = H1
			' Same scaling, by ScrollY, as the horizontal bar, applied to OutHeight.
			Me.VScroll1.Maximum = CInt(OutHeight / ScrollY + Me.VScroll1.LargeChange - 1)
			Me.VScroll1.SmallChange = CInt(H2 / 40)
            DY = CInt(H2 / 2 * 0.8)
            Me.VScroll1.Maximum = Me.VScroll1.Maximum + DY - Me.VScroll1.LargeChange
            Me.VScroll1.LargeChange = DY
            Me.VScroll1.Visible = True
        End If
		
        ' Repaints with the new size and offsets.
        Me.Picture1.Refresh()
	End Sub
	
	Private Sub HScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScroll1.ValueChanged
        ' Paint reads the scroll value, so a repaint is all that a scroll needs.
        Me.Picture1.Refresh()
	End Sub
	
    Private Sub VScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged
        Me.Picture1.Refresh()
    End Sub
	
    Private Sub Picture1_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseDown
        Dim Button As System.Windows.Forms.MouseButtons = eventArgs.Button

        If Button = System.Windows.Forms.MouseButtons.Left Then
            ' Records where the drag starts. MouseMove scrolls only while DragF is set.
            DragF = True
            MouseX = eventArgs.X
            MouseY = eventArgs.Y
        End If
    End Sub
	
    Private Sub Picture1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseMove
        Dim X As Integer = eventArgs.X
        Dim NewX As Integer
        Dim Y As Integer = eventArgs.Y
        Dim NewY As Integer

        If DragF = True Then
            ' Dragging moves the view against the mouse. The offset is clamped in pixels, then
            ' divided into scroll units.
            NewX = Me.HScroll1.Value * ScrollX + MouseX - X
            If NewX < 0 Then
                NewX = 0
            ElseIf NewX > OutWidth Then
                NewX = OutWidth
            End If
            ' CInt rounds halves to even. For example, Value 10 and a 3 px move to the left give
            ' NewX 23, so 11.5 rounds to 12.
            Me.HScroll1.Value = CInt(NewX / ScrollX)
            ' Resetting the anchor makes the next move use only the new change in position.
            MouseX = X

            NewY = Me.VScroll1.Value * ScrollY + MouseY - Y
            If NewY < 0 Then
                NewY = 0
            ElseIf NewY > OutHeight Then
                NewY = OutHeight
            End If
            Me.VScroll1.Value = CInt(NewY / ScrollY)
            MouseY = Y
        End If
    End Sub
	
    Private Sub Picture1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Picture1.MouseUp
        Dim Button As System.Windows.Forms.MouseButtons = eventArgs.Button

        If Button = System.Windows.Forms.MouseButtons.Left Then
            DragF = False
        End If
    End Sub
	
    Private Sub Picture1_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles Picture1.PreviewKeyDown
        Select Case e.KeyCode
            Case Keys.Up
                Dim NewY As Integer = Me.VScroll1.Value - Me.VScroll1.SmallChange
                If NewY < 0 Then NewY = 0
                Me.VScroll1.Value = NewY
                ' Marking the key as an input key lets the picture handle it instead of the form
                ' using it to move focus.
                e.IsInputKey = True
            Case Keys.Down
                Dim NewY As Integer = Me.VScroll1.Value + Me.VScroll1.SmallChange
                ' Values count ScrollY-pixel steps, so the last one is OutHeight / ScrollY.
                If NewY > OutHeight \ ScrollY Then NewY = OutHeight \ ScrollY
                Me.VScroll1.Value = NewY
                e.IsInputKey = True
            Case Keys.Left
                Dim NewX As Integer = Me.HScroll1.Value - Me.HScroll1.SmallChange
                If NewX < 0 Then NewX = 0
                Me.HScroll1.Value = NewX
                e.IsInputKey = True
            Case Keys.Right
                Dim NewX As Integer = Me.HScroll1.Value + Me.HScroll1.SmallChange
                If NewX > OutWidth \ ScrollX Then NewX = OutWidth \ ScrollX
                Me.HScroll1.Value = NewX
                e.IsInputKey = True
            ' Enter and Escape are marked too, so the picture box receives them.
            Case Keys.Enter, Keys.Escape
                e.IsInputKey = True
        End Select
    End Sub
	
    Private Sub Picture1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Picture1.Paint
        If Bitmap1 Is Nothing = False Then
            ' Converts the scroll values to a pixel offset into Bitmap1.
            Dim nX As Integer = Me.HScroll1.Value * ScrollX
            Dim nY As Integer = Me.VScroll1.Value * ScrollY

            Dim GraphRect As Rectangle = New Rectangle(nX, nY, Me.Picture1.Width, Me.Picture1.Height)
            ' Draws the part of Bitmap1 at the offset, at the picture's size, into the picture's
            ' top-left corner.
            e.Graphics.DrawImage(Bitmap1, 0, 0, GraphRect, System.Drawing.GraphicsUnit.Pixel)
        End If
    End Sub
	
	Private Sub ClearPicture()
        Call SetDoriScreen(&HFFFFFF)
        ' Drawing starts at MarginLeft and MarginTop with nothing used, so UsedX and UsedY grow
        ' only with what is drawn next.
        XB = 0
        XP = MarginLeft + XB
        YP = MarginTop
        UsedX = 0
        UsedY = 0
    End Sub

	Private Sub SetPicture()
		Dim X As Integer
		Dim Y As Integer
		
        ' The new bitmap covers the drawn extent plus the right and end margins.
        X = (UsedX + MarginRight)
        Y = (UsedY + GetEndMargin)
        ' Resetting to 0 before the bounds change shows the new preview from its top-left corner.
        ' It also keeps an old offset from going past the new range.
        Me.HScroll1.Value = 0
        Me.VScroll1.Value = 0

        Bitmap1 = New System.Drawing.Bitmap(X, Y)
        Graphics1 = System.Drawing.Graphics.FromImage(Bitmap1)

        ' BitMapA is drawn at the origin into the smaller bitmap, so only its top-left used area
        ' is kept.
        Graphics1.DrawImage(BitMapA, 0, 0)

        ' Called directly so the picture and bars are resized for the new bitmap, even though no
        ' resize event fired.
        Call SplitContainer2_Panel2_Resize(Me, New System.EventArgs())
    End Sub
End Class
