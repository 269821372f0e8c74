' Keeps a separate undo/redo history for each of three edited texts (rows 0 to 2, picked by
' DataNo) and routes editing on DoriSub.ActiveTextBox through it. Menu commands enter at DoEdit
' and keystrokes at TextKeyDown and TextKeyPress. Each change is applied to the TextBox first and
' then stored by SetDo as a record of kind, position, old text and new text. UnDo and ReDo replay
' those records backwards or forwards, and SetMenuEdit and SetPopUpMenuEdit enable menu items by
' reading the same slots. DoInF merges consecutive typed characters into one record, so keys that
' move the caret or end the run clear it.
Option Strict Off
Option Explicit On

Module DoriEdit
	'Undo Redo N処理
	Public DoIndex(2) As Integer    '各データの現在のカウンタ
    ''' <summary>
    ''' Slots run from 0 to DoMax, so each ring has 101 entries; SetDo keeps a 0 end marker after
    ''' the newest record, so at most 100 steps can be undone.
    ''' </summary>
    Public Const DoMax As Integer = 100
	''' <summary>
	''' Record kind: 1 is a removal, 2 is DoA replaced by DoB, and 3 is a word replaced at several
	''' positions. A positive kind is applied (undoable), a negative one is undone (redoable), and 0
	''' ends the chain.
	''' </summary>
	Public DoNo(2, DoMax) As Integer    'データナンバー
    ''' <summary>
    ''' For kinds 1 and 2, the 0-based SelectionStart of the change; for kind 3, the number of
    ''' positions listed in DoA.
    ''' </summary>
    Public DoPos(2, DoMax) As Integer   'データ位置（スタート）
    ''' <summary>
    ''' Text the change removed; for kind 3, LF-terminated fields instead: the old word, the new
    ''' word, then one 1-based position per replacement.
    ''' </summary>
    Public DoA(2, DoMax) As String  '編集前データ
    ''' <summary>
    ''' Text the change inserted; while DoInF is set, each typed character is appended here.
    ''' </summary>
    Public DoB(2, DoMax) As String  '編集後データ
    Public DoInF As Boolean         '入力中か？
    ''' <summary>
    ''' Selects which of the three histories every routine here reads and writes.
    ''' </summary>
    Public DataNo As Integer        '編集中データ
	Public FormEditShowN As Integer
	
	''' <summary>
	''' Lists each character with its 1-based index and character code, e.g. "AB" gives 【1.A 65】【2.B
	''' 66】; Mid(Str(I), 2) drops the space Str puts before a positive number, while the code keeps
	''' its space.
	''' </summary>
	Public Function Debug1(ByVal W1 As String) As String
		
		Dim I As Integer
		Dim N As Integer
		Dim W2 As String
		
		N = Len(W1)
		W2 = ""
		For I = 1 To N
			W2 = W2 & "【" & Mid(Str(I), 2) & "." & Mid(W1, I, 1) & Str(Asc(Mid(W1, I, 1))) & "】"
		Next 
		Debug1 = W2
	End Function
	
	'//**********************************************************
	'//       UnDo/ReDo　Edit処理
	'//**********************************************************
    Public Sub DoEdit(ByRef Index As Integer)
        Dim W1 As String
        Dim W2 As String
        Dim WP As Integer
        Dim DT1 As System.Windows.Forms.TextBox
        DT1 = DoriSub.ActiveTextBox

        ' Index is a menu command number, and any value not listed does nothing; Copy is not
        ' recorded because it leaves the text unchanged.
        Select Case Index

            Case 1      'UnDo
                Call UnDo()

            Case 2      'ReDo
                Call ReDo()

            Case 4      'Cut
                ' The selection and its start are read before Cut removes them, so the record
                ' holds what undo must put back.
                W1 = DT1.SelectedText
                WP = DT1.SelectionStart
                DT1.Cut()
                Call SetDo(1, WP, W1, "")

            Case 5      'Copy
                DT1.Copy()

            Case 6      'Paste
                ' Both the replaced selection and the clipboard text are kept, so undo can select
                ' Len(W2) characters at WP and put W1 back.
                W1 = DT1.SelectedText
                W2 = My.Computer.Clipboard.GetText
                WP = DT1.SelectionStart
                DT1.Paste(W2)
                Call SetDo(2, WP, W1, W2)

            Case 7      '削除
                Call TextKeyDelete()

            Case 13     '置換
                FormReplace.FormReplaceF = False    '一致と置換
                FormReplace.Owner = FormMain
                FormReplace.Show()
                FormReplace.Activate()

            Case 14     '置換
                FormReplace.FormReplaceF = True
                FormReplace.Owner = FormMain
                FormReplace.Show()
                FormReplace.Activate()

        End Select

    End Sub

	'//**********************************************************
	'//       UNDO処理
	'//**********************************************************
    Private Sub UnDo()
        Dim W1 As String
        Dim W2 As String
        Dim W3 As String
        Dim WP As Integer
        Dim Off As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim T1 As String
        Dim T2 As String
        Dim I As Integer
        Dim P As Integer
        Dim N As Integer
        Dim DT1 As System.Windows.Forms.TextBox
        DT1 = DoriSub.ActiveTextBox

        W3 = ""
        ' P is the newest applied record; a kind of 0 (end marker) or a negative kind (already
        ' undone) leaves nothing to undo, so nothing changes.
        P = DoIndex(DataNo)
        DoriSub.PW = DoNo(DataNo, P)
        If DoriSub.PW > 0 Then
            N = DoPos(DataNo, P)
            W1 = DoA(DataNo, P)
            W2 = DoB(DataNo, P)
            T1 = DT1.Text

            Select Case DoriSub.PW

                Case 1
                    DT1.SelectionStart = N
                    ' The removed text goes back in without replacing any of the text after it.
                    DT1.SelectionLength = 0
                    DT1.Paste(W1)

                Case 2
                    ' Undoing a replacement selects the inserted text, Len(W2) characters long,
                    ' and pastes the old text over it.
                    DT1.SelectionStart = N
                    DT1.SelectionLength = Len(W2)
                    DT1.Paste(W1)

                Case 3
                    ' DoPos holds the replacement count; GetWord consumes T2 field by field,
                    ' giving the old word, then the new word, then each position.
                    WP = N
                    T2 = W1
                    Call GetWord(T2, W1)
                    L1 = Len(W1)
                    Call GetWord(T2, W2)
                    L2 = Len(W2)
                    Off = 0
                    ' Each recorded position is where the new word sits with the earlier
                    ' replacements applied, and each restored one shifts later text by L1-L2,
                    ' which Off adds. E.g. for old "ab", new "xyz" and text "xyz-xyz" at 1 and 5:
                    ' the first step gives "ab-xyz" with Off -1, and the second uses 4 and gives
                    ' "ab-ab".
                    For I = 1 To WP
                        Call GetWord(T2, W3)
                        N = Val(W3) + Off
                        T1 = Left(T1, N - 1) & W1 & Mid(T1, N + L2)
                        Off = Off + L1 - L2
                    Next

                    DT1.Text = T1
                    ' The caret goes after the last restored word: 4+2-1 = 5 in that example.
                    DT1.SelectionStart = N + L1 - 1

            End Select

            DT1.ScrollToCaret()

            ' Negating marks the record undone so ReDo finds it in the next slot; the index then
            ' steps back, wrapping from 0 to DoMax.
            DoNo(DataNo, P) = -DoNo(DataNo, P)
            P = P - 1
            If P < 0 Then P = DoMax
            DoIndex(DataNo) = P

        End If  '0ならエラーだからね

    End Sub

	'//**********************************************************
	'//       Re DO処理
	'//**********************************************************
    Private Sub ReDo()
        Dim W1 As String
        Dim W2 As String
        Dim W3 As String
        Dim WP As Integer
        Dim T2 As String
        Dim I As Integer
        Dim N As Integer
        Dim P As Integer
        Dim P2 As Integer
        Dim L1 As Integer
        Dim L2 As Integer
        Dim T1 As String
        Dim DT1 As System.Windows.Forms.TextBox
        DT1 = DoriSub.ActiveTextBox

        W3 = ""
        P = DoIndex(DataNo)
        P2 = P + 1
        ' Stepping forward past DoMax wraps to slot 0, as undo steps back from 0 to DoMax.
        If P2 > DoMax Then P2 = 0
        ' Redo is possible only when the slot after the current one holds a negated record; the 0
        ' marker SetDo writes there after a new record blocks it.
        DoriSub.PW = -DoNo(DataNo, P2)
        If DoriSub.PW > 0 Then
            P = P2
            N = DoPos(DataNo, P)
            W1 = DoA(DataNo, P2)
            W2 = DoB(DataNo, P2)
            T1 = DT1.Text

            Select Case DoriSub.PW

                Case 1
                    DT1.SelectionStart = N
                    DT1.SelectionLength = Len(W1)
                    DT1.Paste("")

                Case 2
                    DT1.SelectionStart = N
                    DT1.SelectionLength = Len(W1)
                    DT1.Paste(W2)

                Case 3
                    WP = N
                    T2 = W1
                    Call GetWord(T2, W1)
                    L1 = Len(W1)
                    Call GetWord(T2, W2)
                    L2 = Len(W2)
                    ' Positions are used as recorded, with no offset: working forwards, each
                    ' earlier replacement is already redone, so the text matches the layout the
                    ' positions describe.
                    For I = 1 To WP
                        Call GetWord(T2, W3)
                        N = Val(W3)
                        T1 = Left(T1, N - 1) & W2 & Mid(T1, N + L1)
                    Next

                    DT1.Text = T1
                    DT1.SelectionStart = N + L2 - 1

            End Select

            DT1.ScrollToCaret()

            ' The record turns positive again and becomes the current slot, so the next UnDo
            ' reverses it first.
            DoNo(DataNo, P) = -DoNo(DataNo, P)
            DoIndex(DataNo) = P

        End If  '0ならエラーだからね

    End Sub

	'//**********************************************************
	'//       Word入力
	'//**********************************************************
	Public Sub GetWord(ByRef A As String, ByRef B As String)
        Dim I As Integer

        ' B receives the text before the first LF of A, and that text and the LF are removed from
        ' A; A must contain an LF.
        I = InStr(A, vbLf)
        B = Left(A, I - 1)
        A = Mid(A, I + 1)
    End Sub

    '基本のUndo/ReDo操作処理

    '//**********************************************************
    '//  KEY処理
    '//**********************************************************
    Public Sub TextKeyDown(ByRef eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Integer = eventArgs.KeyCode


        ' With Ctrl held, only the menu enable states are refreshed here; the key itself is not
        ' handled.
        If eventArgs.Control Then   '18/6/2
            Call SetMenuEdit()

        Else

            Select Case KeyCode

                Case System.Windows.Forms.Keys.Delete

                    ' Delete and Backspace are carried out here so they get recorded;
                    ' SuppressKeyPress stops the TextBox from deleting again, and clearing DoInF
                    ' makes the next typed character start a new record.
                    Call TextKeyDelete()
                    eventArgs.SuppressKeyPress = True
                    DoInF = False

                Case System.Windows.Forms.Keys.Back

                    Call TextKeyBack()
                    eventArgs.SuppressKeyPress = True
                    DoInF = False

                Case System.Windows.Forms.Keys.Up, System.Windows.Forms.Keys.Down, System.Windows.Forms.Keys.Left, System.Windows.Forms.Keys.Right

                    ' Moving the caret ends the typed run, because appending to DoB assumes each
                    ' character follows the previous one.
                    If DoInF Then DoInF = False

            End Select

        End If

    End Sub

    '//**********************************************************
    '//  KEY処理 Delete
    '//**********************************************************
    Private Sub TextKeyDelete()
        Dim W2 As String
        Dim WP As Integer
        Dim WL As Integer
        Dim CngF As Integer
        Dim DT1 As System.Windows.Forms.TextBox
        DT1 = DoriSub.ActiveTextBox

        ' A selection is removed as a whole and stored as a kind-1 record at its start.
        If DT1.SelectionLength > 0 Then

            W2 = DT1.SelectedText
            WP = DT1.SelectionStart
            DT1.Paste("")
            CngF = 1
            Call SetDo(CngF, WP, W2, "")

        Else

            WP = DT1.SelectionStart
            WL = Len(DT1.Text)

            If WP < WL Then

                ' Mid is 1-based, so WP+1 is the character after the caret; a CR is taken together
                ' with its LF so a line break goes in one step.
                If Mid(DT1.Text, WP + 1, 1) = vbCr Then
                    DT1.SelectionLength = 2
                Else
                    DT1.SelectionLength = 1
                End If

                W2 = DT1.SelectedText
                DT1.Paste("")
                CngF = 1
                Call SetDo(CngF, WP, W2, "")

            End If

        End If

    End Sub

    '//**********************************************************
    '//  KEY処理 BackSpace
    '//**********************************************************
    Private Sub TextKeyBack()
        Dim W2 As String
        Dim WP As Integer
        Dim CngF As Integer
        Dim DT1 As System.Windows.Forms.TextBox
        DT1 = DoriSub.ActiveTextBox

        If DT1.SelectionLength > 0 Then

            W2 = DT1.SelectedText
            WP = DT1.SelectionStart
            DT1.Paste("")
            CngF = 1
            Call SetDo(CngF, WP, W2, "")

        Else

            WP = DT1.SelectionStart
            If WP > 0 Then

                ' Mid(Text, WP, 1) is the character before the caret; an LF is removed together
                ' with the CR before it.
                If Mid(DT1.Text, WP, 1) = vbLf Then
                    DT1.SelectionStart = WP - 2
                    DT1.SelectionLength = 2
                Else
                    DT1.SelectionStart = WP - 1
                    DT1.SelectionLength = 1
                End If

                W2 = DT1.SelectedText
                ' The start is read again after the selection moves back, so the record points at
                ' where the removed text began.
                WP = DT1.SelectionStart
                DT1.Paste("")
                CngF = 1
                Call SetDo(CngF, WP, W2, "")

            End If

        End If

    End Sub

    '//**********************************************************
    '//  KEY処理
    '//**********************************************************
    Public Sub TextKeyPress(ByRef KeyAscii As Integer)
        Dim P As Integer
        Dim WK1 As String
        Dim WK2 As String
        Dim Index As Integer
        Dim CnfF As Integer
        Dim WP As Integer
        Dim T1 As String
        Dim W3 As String
        Dim DT1 As System.Windows.Forms.TextBox
        DT1 = DoriSub.ActiveTextBox

        ' During a run, DoIndex still points at the record opened by the run's first character, so
        ' P is the record to extend.
        P = DoIndex(DataNo)

        Select Case KeyAscii

            'その他文字（コントロールコード以外）
            Case Is < 0, Is > 31
                ' Negative codes and codes above 31 are treated as text; the character replaces
                ' the selection, whose old text is kept for undo.
                WK1 = DT1.SelectedText
                WK2 = Chr(KeyAscii)
                Index = DT1.SelectionStart
                DT1.Paste(WK2)
                ' The first character of a run opens a kind-2 record and later ones only lengthen
                ' DoB, so one undo removes the whole run by selecting Len(DoB) characters from its
                ' start.
                If Not DoInF Then
                    CnfF = 2
                    Call SetDo(CnfF, Index, WK1, WK2)
                    DoInF = True
                Else
                    DoB(DataNo, P) = DoB(DataNo, P) & Chr(KeyAscii)
                End If

                KeyAscii = 0

            Case Keys.Enter    '改行
                If Not DoInF Then        'データセット
                    CnfF = 2
                    With DT1
                        WP = .SelectionStart
                        T1 = .SelectedText
                        W3 = vbCrLf
                        Call SetDo(CnfF, WP, T1, W3)
                        ' Writing the selected text back over itself and reselecting it leaves the
                        ' same range selected for the line break below to replace.
                        .SelectedText = T1
                        .Select(WP, Len(T1))
                    End With
                Else
                    DoB(DataNo, P) = DoB(DataNo, P) & vbCrLf
                End If
                ' The line break is put in here as vbCrLf, as the undo record has it; a TextBox
                ' left to insert it itself may put in a bare LF.
                DT1.SelectedText = vbCrLf
                KeyAscii = 0
                ' Enter ends the run, so text typed on the new line is a separate undo step.
                DoInF = False

            Case Else       '他のキー
                If DoInF Then
                    DoInF = False
                End If
        End Select

    End Sub

    '//**********************************************************
    '//  初期化
    '//**********************************************************
    Public Sub ResetDo()

        ' Zeroed kinds leave nothing to undo or redo in any history, and each index restarts at
        ' slot 0, so the first record goes to slot 1.
        Array.Clear(DoIndex, 0, DoIndex.Length)
        Array.Clear(DoNo, 0, DoNo.Length)
        Array.Clear(DoPos, 0, DoPos.Length)
        Array.Clear(DoA, 0, DoA.Length)
        Array.Clear(DoB, 0, DoB.Length)

    End Sub

    '//**********************************************************
    '//       UnDo/ReDo　データセット
    '//**********************************************************
    Public Sub SetDo(ByRef P As Integer, ByRef I As Integer, ByRef A As String, ByRef B As String)
        Dim DoP As Integer

        ' The record goes in the slot after the current one, wrapping to 0 after DoMax and
        ' overwriting the oldest record once the ring is full.
        DoP = DoIndex(DataNo) + 1
        If DoP > DoMax Then DoP = 0
        DoIndex(DataNo) = DoP
        DoNo(DataNo, DoP) = P
        DoPos(DataNo, DoP) = I
        DoA(DataNo, DoP) = A
        DoB(DataNo, DoP) = B
        ' The 0 written to the next slot cuts off any redo chain left by earlier undos and, after
        ' wrap-around, stops UnDo before records more than 100 steps old.
        DoP = DoP + 1
        If DoP > DoMax Then DoP = 0
        DoNo(DataNo, DoP) = 0

    End Sub

    '//**********************************************************
    '//       メニューのEdit操作
    '//**********************************************************
    Public Sub SetMenuEdit()
        Dim DoP As Integer

        DoP = DoIndex(DataNo)

        With FormMain

            'Undo項目
            DoP = DoNo(DataNo, DoP)
            ' Undo is enabled by the same test UnDo uses: a positive kind in the current slot.
            If DoP > 0 Then .mnuUnDo.Enabled = True Else .mnuUnDo.Enabled = False

            'Redo項目
            DoP = DoIndex(DataNo) + 1
            ' Redo is enabled when the next slot, wrapped as ReDo does it, holds a negative kind.
            If DoP > DoMax Then DoP = 0
            DoP = DoNo(DataNo, DoP)
            If DoP < 0 Then .mnuReDo.Enabled = True Else .mnuReDo.Enabled = False

            '選択文字がある
            If DoriSub.ActiveTextBox.SelectionLength > 0 Then
                .mnuCut.Enabled = True
                .mnuCopy.Enabled = True
                .mnuErase.Enabled = True
            Else
                .mnuCut.Enabled = False
                .mnuCopy.Enabled = False
                .mnuErase.Enabled = False
            End If

            'クリップボードチェック
            If My.Computer.Clipboard.GetText > "" Then
                .mnuPaste.Enabled = True
            Else
                .mnuPaste.Enabled = False
            End If

        End With

    End Sub

    '//**********************************************************
    '//       ポップアップメニューのEdit操作
    '//**********************************************************
    Public Sub SetPopUpMenuEdit()
        Dim TD As Integer
        Dim DoP As Integer

        ' The items read the history of the editor in front.
        TD = DataNo
        DoP = DoIndex(TD)

        ' The undo, redo, selection and clipboard tests are those of SetMenuEdit, applied to the
        ' pum items.
        With FormMain

            'Undo項目
            DoP = DoNo(TD, DoP)
            If DoP > 0 Then .pumUnDo.Enabled = True Else .pumUnDo.Enabled = False

            'Redo項目
            DoP = DoIndex(TD) + 1
            If DoP > DoMax Then DoP = 0
            DoP = DoNo(TD, DoP)
            If DoP < 0 Then .pumReDo.Enabled = True Else .pumReDo.Enabled = False

            '選択文字がある
            If DoriSub.ActiveTextBox.SelectionLength > 0 Then
                .pumCut.Enabled = True
                .pumCopy.Enabled = True
                .pumErase.Enabled = True
            Else
                .pumCut.Enabled = False
                .pumCopy.Enabled = False
                .pumErase.Enabled = False
            End If

            'クリップボードチェック
            If My.Computer.Clipboard.GetText > "" Then
                .pumPaste.Enabled = True
            Else
                .pumPaste.Enabled = False
            End If

        End With

    End Sub

End Module
