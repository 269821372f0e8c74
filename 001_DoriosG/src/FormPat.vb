''' <summary>
''' Edits the question pattern of one chapter and section as text, with one row per line written as
''' a three-character label, a colon and the row's content, for rows 0 to 43. GetPat parses the box
''' into the shared Pat array, and DispList writes Pat back into the box. The block, search, replace
''' and save commands therefore parse first, change Pat and then redisplay, and PP carries the parse
''' result between them: 0 for success and -1 for an error. Pattern changes are recorded through
''' SetDo in a shared ring history that UnDo and ReDo replay by flipping the sign of the stored
''' operation number. WriteF tracks unsaved edits, and closing the form offers to save them through
''' WritePat.
''' </summary>
Friend Class FormPat
	Inherits System.Windows.Forms.Form
	Public LoadF As Boolean
	
#Region "基本ルーチン"
	Sub New()
		MyBase.New()
        InitializeComponent()
        ' Makes this editor a child window inside the main form, which must be visible to host it.
        MdiParent = FormMain
        FormMain.Show()
    End Sub
	
	Private Sub FormPat_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		LoadForm(Me, Nothing)
		' While this editor is open, the forms it was opened from are disabled. That is the
		' chapter and section lists, or the search-result form if that form is loaded.
		If Not FormFound.LoadF Then
			FormChap.Enabled=False
			FormSec.Enabled=False
		Else
			FormFound.Enabled=False
		End If
		SetTextFont(Text1)
		Text1.ContextMenuStrip=FormMain.ContextMenuStrip1
		' CX and SX start at the section being edited. The reference command later moves them to
		' whichever section is being viewed.
		CX=ChapNo
		SX=SecNo
		Text=  "第" & Mid(Str(ChapNo),2) & "章" & "  " & Chapter(ChapNo).Name & ChrW(&H3000)  & " 第" & Mid(Str(SecNo),2) & "節" & "  " & SecName
		' A section with no name is new, so it starts with an empty pattern instead of being read
		' from a file.
		If Section(ChapNo,SecNo).Name= "" Then
			Array.Clear(Pat,0,Pat.Length)
		Else
			LoadPat(ChapNo,SecNo)
		End If
		' DispList sets Text1.Text, which raises TextChanged and sets WriteF. Clearing WriteF
		' afterwards keeps a freshly loaded pattern from counting as an unsaved edit.
		DispList
		DataNo=0
		DoIndex(DataNo)=0
		WriteF=False
		' Counts open editors so that the last one to close can also close the replace form.
		FormEditShowN=FormEditShowN+1
		LoadF=True
	End Sub
	
	Private Sub FormPat_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' Points the shared editing routines at this box and at history slot 0 whenever this
		' window gains focus.
		ActiveTextBox= Text1
		DataNo=0
		DoInF=False
	End Sub

	Private Sub FormPat_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Keys = eventArgs.KeyCode
		Select Case KeyCode
		Case System.Windows.Forms.Keys.F1
			Call System.Windows.Forms.Help.ShowHelp(Me, HelpFile, System.Windows.Forms.HelpNavigator.Topic,"問題パターンの作成.htm")
		End Select
	End Sub
	
	Private Sub FormPat_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' FormPatEnd leaves its choice in PP. A value of 2 keeps the form open, and 0 saves first.
		' If the text cannot be parsed, the close is cancelled so that the error list can be
		' fixed. Any other value closes without saving.
		If WriteF Then
			Dim F1 As New FormPatEnd
			F1.ShowDialog
			If PP=2 Then
				eventArgs.Cancel = True
				Exit Sub
			ElseIf PP=0  Then
				GetPat
				If PP<0 Then
					eventArgs.Cancel = True
					Exit Sub
				Else
					WritePat
				End If
			End If
			WriteF=False
		End If	
		VBAll.SaveForm(Me, Nothing)
		If Not FormFound.LoadF Then
			FormChap.Enabled=True
			FormSec.Enabled=True
		Else
			FormFound.Enabled=True
		End If
	End Sub
	
	Private Sub FormPat_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		FormEditShowN=FormEditShowN-1
		If FormEditShowN=0 And FormReplace.LoadF Then FormReplace.Close
		LoadF=False
	End Sub

    Private Sub Text1_MouseDown(sender As Object, eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseDown
        ' Activates this child window on a click, so that ActiveTextBox and DataNo are reset by
        ' the Activated handler.
        Activate()
        Me.Text1.Select()
    End Sub

    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        ' Clears the text box's own undo buffer on every change, so that only this form's history
        ' serves undo and redo.
        Text1.ClearUndo() '元に戻す攻撃を無効にするおまじない
        WriteF = True
    End Sub

	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		TextKeyDown(eventArgs)
	End Sub
	
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii=Keys.Escape Then
			Close
		Else
			TextKeyPress(KeyAscii)
		End If
		' A key code of zero after TextKeyPress means the key has been dealt with, so the text box
		' does not insert it.
		If KeyAscii =0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub Text1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Click
        DoInF = False
    End Sub

    ''' <summary>
    ''' Chapter and section that the reference command last viewed.
    ''' </summary>
    Dim CX As Integer
	Dim SX As Integer
	''' <summary>
	''' Rows of the referenced section's pattern, filled by MergePat.
	''' </summary>
	Dim Pat1(43) As String
	''' <summary>
	''' Text of the row being listed; DispPat reads it, so callers must set it before each call.
	''' </summary>
	Dim PT As String
	''' <summary>
	''' True while the box holds changes that have not been written.
	''' </summary>
	Dim WriteF As Boolean
#End Region

#Region "ファイルメニュー処理"
	Public Sub MenuFile(ByRef Index As Integer)
		' Menu indices start at 1, so Index-1 selects the case: 0 saves, 1 views another section,
		' 2 prints, 3 closes and 4 previews.
		Select Case Index-1
		Case 0 'Save
			Dim F1 As New FormInputSecName
			F1.Text= "ファイルの保存"
			F1.ShowDialog()
			If Not OkF Then Exit Sub
			GetPat
			If PP<0 Then Exit Sub
			WritePat
			WriteF=False
		Case 1　'参照
			' PP passes the current chapter into the selection dialog and brings the chosen one
			' back.
			PP=CX
			SelectChap(Chapter,Nothing)
			If Not OkF Then Exit Sub
			CX=PP
			' ChapNo is swapped with the chosen chapter while its section names are loaded and a
			' section is picked, and then swapped back. This keeps the chapter being edited
			' unchanged.
			Swap(ChapNo,CX)
			LoadSecName(ChapNo)
			PP=SX
			SelectSec(ChapNo,Chapter(ChapNo).Name,Section,Nothing)
			Swap(ChapNo,CX)
			If Not OkF Then Exit Sub
			SX=PP
            Dim WP As String
            MergePat(CX, SX)
            WP = ""
            For PP = 0 To 43
                ' PP is reused here as the row index. PT must hold the row before DispPat appends
                ' it.
                PT = Pat1(PP)
                If PT > "" Then DispPat(WP, PP)
			Next
			With FormPatAux
				.Text= "【参照】 第" & Mid(Str(CX),2) & "章" & "  " & Chapter(CX).Name & "  " & "第" & Mid(Str(SX),2) & "節" & "  " & Section(CX,SX).Name
				.Text1.Text= WP
				.Text1.SelectionStart = 0
				.Show
			End With
		Case 2 '印刷
			MenuNo=3
			Dim F1 As New FormSetPaper
			F1.ShowDialog
		Case 4 '問題プレビュー
			FormFormula.SepaFormula()
			FormPicLib.SepaPicLib()
			GetPat
			If PP<0 Then Exit Sub
			MenuNo=4
			Dim F1 As New FormSetPaper
			F1.ShowDialog
		Case 3 '終了
			Call Close()
		End Select
	End Sub
#End Region

#Region "編集メニュー処理"
	Public Sub DoPat(ByRef Index As Integer)
		Select Case Index
		Case 1 'Undo
			UnDo()
		Case 2 'ReDo
			ReDo()
		' Cases 1 and 2 are matched first, so this branch takes indices 3 to 8, 12 and any index
		' above 14.
		Case Is < 9, 12, Is > 14 '切り取り、貼り付け
			DoEdit(Index)
		Case 9 '繰り下げ
			GetPat
			If PP<0 Then Exit Sub
			PW=1
			Dim F1 As New FormSelectPNo
			F1.Text= "繰り下げ"
			F1.ShowDialog
			If Not OkF Then Exit Sub
			' Question numbers map to four-row blocks starting at row 4n-2. For example, question
			' 3 occupies rows 10 to 13, and the last block, question 10, occupies rows 38 to 41.
			Dim P0 As Integer = PNo1*4-2
			Dim PT As String = ""
			' The last block would be pushed off the end, so its four rows are saved,
			' separated by vbLf, for undo.
			For P1 As Integer = 38 To 41
				PT=PT & Pat(P1) & vbLf
			Next P1
			' Copies from the end backwards so that no row is overwritten before it has been moved
			' four places down.
			For P1 As Integer = 37 To P0 Step -1
				Pat(P1+4)=Pat(P1)
			Next P1
			For P1 As Integer = P0 To P0+3
				Pat(P1)=""
			Next P1
			' Records operation 4 with the start row and the saved rows. Undo reads the rows back
			' with GetWord.
			SetDo(4,P0,PT,"")
			DispList
		Case 10 '繰り上げ
			GetPat
			If PP<0 Then Exit Sub
			PW=1
			Dim F1 As New FormSelectPNo
			F1.Text= "繰り上げ"
			F1.ShowDialog
			If Not OkF Then Exit Sub
			Dim P0 As Integer = PNo1*4-2
			Dim PT As String = ""
			' The removed block is saved so that undo can restore it.
			For P1 As Integer = P0 To P0+3
				PT=PT & Pat(P1) & vbLf
			Next P1
			' Moves every later block up by four rows, which leaves the last block empty.
			For P1 As Integer = P0 To 37
				Pat(P1)=Pat(P1+4)
			Next P1
			For P1 As Integer = 38 To 41
				Pat(P1)=""
			Next P1
			SetDo(5,P0,PT,"")
			DispList
		Case 11 '交換
			GetPat
			If PP<0 Then Exit Sub
			PW=2
			Dim F1 As New FormSelectPNo
			F1.Text= "交換"
			F1.ShowDialog
			If Not OkF Then Exit Sub
			Dim P1 As Integer = PNo1*4-2
			Dim P2 As Integer = PNo2*4-2
			For P0 As Integer = 0 To 3
				Swap(Pat(P1+P0),Pat(P2+P0))
			Next P0
			' Only the second block's start row is stored, as text; swapping again is its own
			' inverse.
			SetDo(6,P1,Mid(Str(P2),2),"")
			DispList
		Case 13  '検索
			GetPat
			If PP<0 Then Exit Sub
			PW=1
			Dim F1 As New FormFindCond
			F1.ShowDialog
			If Not OkF Then Exit Sub
			Dim FW As String = FWord
			If FW = "" Then Exit Sub
            Dim WP As String = ""
            For P As Integer = 0 To 43
                ' PatF chooses which rows the search covers, and every matching row is listed with
                ' its label.
                If PatF(P) Then
                    PT = Pat(P)
                    Dim C1 As Integer = InStr(PT, FW)
                    If C1 > 0 Then WP = WP & LB(P) & ":" & PT & vbNewLine
                End If
            Next P
            With FormPatAux
                .Text = "検索：" & FW
                .Text1.Text = WP
                .Text1.SelectionStart = 0
                .Show()
            End With
        Case 14 '置換 -------
            GetPat()
            If PP < 0 Then Exit Sub
            PW = 2
            Dim F1 As New FormFindCond
            F1.ShowDialog()
            If Not OkF Then Exit Sub
            Dim FW As String = FWord
            If FW = "" Then Exit Sub
            Dim RW As String = RWord
            Dim Lf, Lr As Integer
            Lf = Len(FW)
            Lr = Len(RW)
            ' The history text starts with the search word and the replacement, each ending in
            ' vbLf. For each changed row it then holds the row index, the match count and each
            ' match position.
            Dim LT As String = FW & vbLf & RW & vbLf
            Dim PN As String = ""
            Dim CT As Integer = 0 'Count
            For P As Integer = 0 To 43
                If PatF(P) Then
                    PT = Pat(P)
                    Dim N As Integer = 1
                    Dim Q As Integer = 0
                    Dim LineN As String = ""
                    Do
                        N = InStr(N, PT, FW)
                        If N = 0 Then Exit Do
                        ' Positions are taken in the row as it is after the earlier replacements.
                        ' For example, replacing "a" with "bb" in "xaxa" records 2 and then 5 and
                        ' gives "xbbxbb".
                        PT = Microsoft.VisualBasic.Left(PT, N - 1) & RW & Mid(PT, N + Lf)
                        LineN = LineN & Mid(Str(N),2) & vbLf
                        ' Continuing after the inserted text keeps a replacement that contains the
                        ' search word from being matched again. For example, with "a" replaced by
                        ' "aa", the row "ab" becomes "aab" and the search resumes at position 3.
                        N = N + Lr 'ここがポイント！！
                        Q = Q + 1
                    Loop
                    If Q > 0 Then 'パターンP行に置換文字を含む
                        CT = CT + 1 '置換する行の数を計算
                        PN = PN & LB(P) & ":" & Pat(P) & vbNewLine '置換する行のアドレスを記録
                        Pat(P) = PT 'パターンに置換する
                        LT = LT & Mid(Str(P), 2) & vbLf & Mid(Str(Q), 2) & vbLf & LineN
                    End If
                End If
            Next P
            If CT > 0 Then 'Undo用データを保存 CT:何行置換するか LT:折り返し文字列，行数，位置
                ' Records operation 3, passing the number of changed rows as the position.
                SetDo(3, CT, LT, "")
                DispList()
            End If
        End Select
    End Sub

    Private Sub UnDo()
        Dim TW As String = ""
        ' DoIndex points at the most recent entry of the slot's history. A non-positive operation
        ' number means there is nothing to undo.
        Dim IX As Integer = DoIndex(DataNo)
        With Text1
            PW = DoNo(DataNo, IX)
            If PW <= 0 Then Exit Sub
            Dim P0 As Integer = DoPos(DataNo, IX)
            Dim AW As String = DoA(DataNo, IX)
            Dim BW As String = DoB(DataNo, IX)
            Dim ST As String = .Text
            Select Case PW
			Case 1
				.SelectionStart= P0
				' The removed text goes back in without replacing any of the text after it.
				.SelectionLength = 0
				.Paste(AW)
			Case 2
				.SelectionStart= P0
				' Operation 2 replaced text AW with BW at P0, so BW is selected and AW is pasted
				' back in its place.
				.SelectionLength = Len(BW)
				.Paste(AW)
            Case 3 '置換Undo
                Dim Po As Integer = P0
                Dim LT As String = AW
                GetWord(LT, AW) '文字列：Undo時の置換後文字，数字：行数
                Dim LW As Integer = Len(AW) 'Undoする文字列の長さ：置換後の長さ
                GetWord(LT, BW) '文字列：Undoにより消される文字，数字：行数
                ' LB here is a local length and hides the label function inside this method.
                Dim LB As Integer = Len(BW) 'Undoにより消される文字列の長さ
                Dim Pm As Integer = 0
                ' P0 rows were changed. Each has its row index, its match count and the match
                ' positions in the changed row, which are put back from the first on.
                GetPat()
                If PP < 0 Then Exit Sub
                For P As Integer = 1 To Po
                    GetWord(LT, TW) : Dim R As Integer = Val(TW)
                    GetWord(LT, TW) : Dim Q As Integer = Val(TW)
                    ST = Pat(R) : Pm = 0
                    For K As Integer = 1 To Q
                        GetWord(LT, TW) 'TW に Undoする折り返し文字を読み込む
                        ' Pm shifts each recorded position by the length change of the matches
                        ' already restored in this row. For example, "xbbxbb" becomes "xaxbb" with
                        ' Pm -1, so the next recorded position, 5, becomes 4 and the row becomes
                        ' "xaxa".
                        P0 = Val(TW) + Pm 'Undoする文字の位置を再計算
                        ST = Microsoft.VisualBasic.Left(ST, P0 - 1) & AW & Mid(ST, P0 + LB) 'Undoを実行する
                        Pm = Pm + LW - LB
                    Next K
                    Pat(R) = ST
                Next P
                DispList()
            Case 4 '繰り下げ　Undo
                GetPat
                If PP < 0 Then Exit Sub
                Dim PO As Integer = P0
                ' Reverses a move down by shifting the later rows back up and then refilling the
                ' last block from the saved rows.
                For P1 As Integer = PO To 37
                    Pat(P1) = Pat(P1 + 4)
                Next P1
                For P1 As Integer = 38 To 41
                    GetWord(AW, Pat(P1))
                Next P1
                DispList
            Case 5 '繰り上げUndo
                GetPat
                If PP < 0 Then Exit Sub
                Dim PO As Integer = P0
                ' Reverses a move up by shifting rows down again from the end, then putting the
                ' saved block back at its start row.
                For P1 As Integer = 37 To PO Step -1
                    Pat(P1 + 4) = Pat(P1)
                Next P1
                For P1 As Integer = PO To PO + 3
                    GetWord(AW, Pat(P1))
                Next P1
                DispList
            Case 6 '交換Undo
                GetPat
                If PP < 0 Then Exit Sub
                Dim P1 As Integer = P0
                Dim P2 As Integer = Val(AW)
                For P0 = 0 To 3
                    Swap(Pat(P1 + P0), Pat(P2 + P0))
                Next P0
                DispList
            End Select
            ' A negated operation number marks the entry as undone, which is what ReDo looks for
            ' at the next index.
            DoNo(DataNo, IX) = -DoNo(DataNo, IX) 'Undo済みの印 -> Redo認可　
            IX = IX - 1
            ' The history is a ring; stepping back below 0 wraps to DoMax.
            If IX < 0 Then IX = DoMax
            DoIndex(DataNo) = IX
        End With
    End Sub

    Private Sub ReDo()
        Dim TW As String = ""
        Dim IX As Integer = DoIndex(DataNo)
        With Text1
            ' Redo replays the entry just after the current index, and only if that entry has been
            ' marked undone.
            Dim ID As Integer = IX + 1 'Redoは ID をインクリメントすればよい
            ' Stepping forward past DoMax wraps to 0, as undo steps back from 0 to DoMax.
            If ID > DoMax Then ID = 0
            PW = -DoNo(DataNo, ID) '一番おしまいに操作番号の正負を消去する
            If PW <= 0 Then Exit Sub
            IX = ID
            Dim P0 As Integer = DoPos(DataNo, IX)
            Dim AW As String = DoA(DataNo, ID)
            Dim BW As String = DoB(DataNo, ID)
            Dim ST As String = .Text
            Select Case PW
			Case 1
				.SelectionStart= P0
				.SelectionLength = Len(AW)
				.Cut
			Case 2
                .SelectionStart = P0
                .SelectionLength = Len(AW)
                ' Reapplies operation 2 by replacing AW at P0 with BW.
                .Paste(BW)
            Case 3 '置換Redo
                Dim Po As Integer = P0
                Dim LT As String = AW
                GetWord(LT, AW) '文字列：Undo時の置換後文字，数字：行数
                Dim LW As Integer = Len(AW) 'Undoする文字列の長さ：置換後の長さ
                GetWord(LT, BW) '文字列：Undoにより消される文字，数字：行数
                Dim LB As Integer = Len(BW) 'Undoにより消される文字列の長さ
                GetPat()
                If PP < 0 Then Exit Sub
                For P1 As Integer = 1 To Po
                    GetWord(LT, TW) : Dim R As Integer = Val(TW)
                    GetWord(LT, TW) : Dim Q As Integer = Val(TW)
                    ST = Pat(R)
                    For K As Integer = 1 To Q
                        GetWord(LT, TW) 'TW に Undoする折り返し文字を読み込む
                        ' No offset is needed here, because the recorded positions were taken in
                        ' the partly replaced row. Applying them in order from the original row
                        ' rebuilds the same result.
                        P0 = Val(TW) 'Redoする文字の位置を読み込み
                        ST = Microsoft.VisualBasic.Left(ST, P0 - 1) & BW & Mid(ST, P0 + LW)
                    Next K
                    Pat(R) = ST
                Next P1
                DispList()
            Case 4 '繰り下げRedo
                GetPat
                If PP < 0 Then Exit Sub
                Dim PO As Integer = P0
                For P1 As Integer = 37 To PO Step -1
                    Pat(P1 + 4) = Pat(P1)
                Next P1
                For P1 As Integer = PO To PO + 3
                    Pat(P1) = ""
                Next P1
                DispList
            Case 5 '繰り上げRedo
                GetPat
                If PP < 0 Then Exit Sub
                Dim PO As Integer = P0
                For P1 As Integer = PO To 37
                    Pat(P1) = Pat(P1 + 4)
                Next P1
                For P1 As Integer = 38 To 41
                    Pat(P1) = ""
                Next P1
                DispList
            Case 6 '交換Redo
                GetPat
                If PP < 0 Then Exit Sub
                Dim P1 As Integer = P0
                Dim P2 As Integer = Val(AW)
                For P0 = 0 To 3
                    Swap(Pat(P1 + P0), Pat(P2 + P0))
                Next P0
                DispList
            End Select
            ' Restores the positive operation number so that the entry can be undone again.
            DoNo(DataNo, IX) = -DoNo(DataNo, IX) 'Redoしたというしるしを消す
            DoIndex(DataNo) = IX
        End With
    End Sub
#End Region

#Region "印刷メニュー処理"
    Public Sub MenuPrint() 'Print
        FormFormula.SepaFormula()
        FormPicLib.SepaPicLib()
        GetPat()
        If PP < 0 Then Exit Sub
        ' When PW is 0, the questions are laid out straight away and shown in a preview window.
        ' Otherwise the paper setup dialog starts a preview run.
        If PW = 0 Then
            PrintDoc = ""
            PrintPro(ChapNo, SecNo)
            Try
                PrintDo(PrintDoc)
            Catch ex As Exception
                ' If layout fails, PrintDoc is emptied, so the preview shows whatever pages are
                ' already drawn.
                PrintDoc = ""
            End Try
            Dim F1 As New FormDisp
            F1.SetPicture()
            F1.ShowDialog()
        Else
            MenuNo = 4
            Dim F1 As New FormSetPaper
            F1.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Called once per printed page. On each page, more pages are requested while PrintDoc still
    ''' holds text after printing.
    ''' </summary>
    Public Sub MenuPrintDo() 'PrintDo
        Select Case MenuNo
            Case 3
                If PrintDoc.Length > 0 Then
                    PrintText(PrintDoc)
                Else
                    ' On the first page, the header is built from the chapter and section,
                    ' followed by the selection or, if nothing is selected, the whole text.
                    PrintDoc = "第" & Mid(Str(ChapNo), 2) & "章 " & Chapter(ChapNo).Name & "  " & "第" & Mid(Str(SecNo), 2) & "節 " & Section(ChapNo, SecNo).Name & vbCrLf
                    If Text1.SelectionLength = 0 Then
                        PrintDoc = PrintDoc & Text1.Text
                    Else
                        PrintDoc = PrintDoc & Text1.SelectedText
                    End If
                    ArrangeText(PrintDoc)
                    PrintText(PrintDoc)
                End If
                If PrintDoc.Length > 0 Then
                    PrinterObject.HasMorePages = True
                Else
                    PrinterObject.HasMorePages = False
                End If
            Case 4
                PW = 1
                If PrintDoc.Length > 0 Then
                    PrintDo(PrintDoc)
                Else
                    ' On the first page, the section's name and grade are loaded before its
                    ' questions are laid out.
                    SecName = Section(ChapNo, SecNo).Name
                    SecGrade = Section(ChapNo, SecNo).Grade
                    PrintPro(ChapNo, SecNo)
                    PrintDo(PrintDoc)
                End If
                If PrintDoc.Length > 0 Then
                    PrinterObject.HasMorePages = True
                Else
                    PrinterObject.HasMorePages = False
                End If
        End Select
    End Sub
#End Region

#Region "ファイル処理"
    Private Sub DispList()
        Dim WP As String = ""
        For P As Integer = 0 To 43 '行位置
            PT = Pat(P)
            ' Empty rows are left out of the listing.
            If PT > "" Then DispPat(WP, P)
        Next P
        With Text1
            .Text = WP
            .SelectionStart = 0
        End With
    End Sub

    Private Sub DispPat(ByRef WP As String, ByRef P As Integer)
        WP = WP & LB(P) & ":" & PT & vbNewLine
    End Sub

    Private Sub GetPat()
        Array.Clear(Pat, 0, Pat.Length)
        Dim TX As String = Text1.Text
        Dim TW As String
        Dim P As Integer = 1
        Dim ERM As String = "" '行属性の誤り
        ' Each line is split off at CR-LF. The content starts at the fifth character, after the
        ' label and colon. A later line with the same label overwrites an earlier one.
        Do While TX > "" 'データから
            P = InStr(TX, vbNewLine)
            If P > 0 Then
                TW = Microsoft.VisualBasic.Left(TX, P - 1) : TX = Mid(TX, P + 2)
            Else
                TW = TX : TX = ""
            End If
            GetLineNo(TW, P)
            If P >= 0 Then
                Pat(P) = Mid(TW, 5)
            Else
                ' Lines without a known label are collected and shown, and that includes blank
                ' lines. A single such line fails the whole parse with PP = -1.
                ERM = ERM & TW & vbNewLine
            End If
        Loop
        If ERM > "" Then
            With FormPatAux
                .Text = "行属性の誤り"
                .Text1.Text = ERM
                .Text1.SelectionStart = 0
                .Show()
            End With
            PP = -1
        Else
            PP = 0
        End If
    End Sub

    Private Sub GetLineNo(ByRef W As String, ByRef P As Integer) '行属性から行番号
        ' A label is three characters followed by a colon. When it matches, the loop exits with P
        ' at that row's index.
        If Mid(W, 4, 1) = ":" Then
            Dim S As String = Microsoft.VisualBasic.Left(W, 3)
            For P = 0 To 43
                If S = LB(P) Then Exit Sub
            Next P
        End If
        P = -1
    End Sub
	
	Private Sub MergePat( byref CX As integer, byref SX As integer)
        Dim PTFName As String
        PTFName = IO.Path.Combine(ProbPath, FNFP(CX, SX))
        Dim TW As String
        TW = ""
        srOpen(PTFName)
        ' The first line of the file is read and skipped. The next 44 lines become rows 0 to 43.
        srReadLine(TW)
        For P As Integer = 0 To 43
            Pat1(P) = srReadLine()
        Next P
        srClose()
    End Sub
Private Sub WritePat()
	Dim P, SecN As Integer
	' A new section receives the first file number whose SF flag is 0, searching up to MS, and
	' that number is then marked as used.
	If Section(ChapNo, SecNo).Name = ""  Then
		SecN=1
		Do
			If SF(ChapNo,SecN)=0 Then Exit Do
			SecN=SecN+1
		Loop Until SecN> MS
		Section(ChapNo, SecNo).FileNo =SecN
		SF(ChapNo,SecN)=1
	End If
	P= 1
	' Counts the questions as the leading blocks whose first row is filled. For example, with
	' blocks 1 and 2 filled and block 3 empty, the loop stops at 3 and the count is 2.
	Do		
		If Pat(P*4-2)= "" Then Exit Do
		P=P+1
	Loop Until P>MPro
	P=P-1
	SavePat(ChapNo, SecNo)
	' The section list is rewritten only when the name, grade or question count has changed.
	If Not(Section(ChapNo, SecNo).Name = SecName And Section(ChapNo, SecNo).Grade=SecGrade And section(ChapNo, SecNo).ProN= P) Then
		Section(ChapNo, SecNo).Name= SecName
		Section(ChapNo, SecNo).Grade=SecGrade
		Section(ChapNo, SecNo).ProN=P
		SaveSecName(ChapNo)
		FormSec.SetSecName1(SecNo)
	End If
End Sub
#End Region
End Class
