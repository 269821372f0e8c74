' Runs a find-and-replace dialog over DoriSub.ActiveTextBox, with a search mode and a replace mode
' switched from the menu. Each button click first calls GetData, which puts both words at the
' front of their history lists and reads the scope option, and then EditWord, which searches with
' InStr on 1-based positions. EditWord either selects the next match or rewrites every match at
' once. FoundF ties one click to the next: a match left selected is stepped over or replaced by
' the following click. The scope bounds TS and TT are kept in fields between clicks.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Friend Class FormReplace
    Inherits System.Windows.Forms.Form

    Public LoadF As Boolean
    ''' <summary>
    ''' True puts the dialog in replace mode; False leaves it search-only.
    ''' </summary>
    Public FormReplaceF As Boolean
    ''' <summary>
    ''' 1 finds the next match, 2 replaces the selected match and then finds the next, 3 replaces
    ''' all matches.
    ''' </summary>
    Dim ReplaceP As Integer
    ''' <summary>
    ''' Scope read from the options: 1 from the cursor, 2 from the top, 3 within the selection.
    ''' </summary>
    Dim SearchP As Integer
    ''' <summary>
    ''' True while a match found by EditWord is still selected in the text box.
    ''' </summary>
    Dim FoundF As Boolean
    ''' <summary>
    ''' Set while EditWord shows a message box, so that the focus coming back does not rerun the
    ''' Activated logic.
    ''' </summary>
    Dim MessF As Boolean
    ''' <summary>
    ''' Set when the selection scope is first offered, so that EditWord takes TS and TT from that
    ''' selection only once.
    ''' </summary>
    Dim SelectedF As Boolean
    ''' <summary>
    ''' TS is the 1-based start and TT the exclusive 1-based end of the searched range; a match at T
    ''' passes only while T + Len(FWord) &lt;= TT.
    ''' </summary>
    Dim TT, TS As Integer

    Private Sub FormReplace_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        LoadForm(Me)
        DoriSub.SetObject(cmbBefore.Font)
        DoriSub.SetObject(cmbAfter.Font)
        Call SetCom()
        For i = 1 To NFind
            cmbBefore.Items.Add(WFind(i))
        Next i
        For i = 1 To NReplace
            cmbAfter.Items.Add(WReplace(i))
        Next i
        cmbBefore.Text = FWord
        cmbAfter.Text = RWord
        FoundF = False
        LoadF = True
    End Sub
    ''' <summary>
    ''' Offers the selection scope only when the active text box has text selected.
    ''' </summary>
    Private Sub FormReplace_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated


        If MessF Then Exit Sub
        With DoriSub.ActiveTextBox
            If .SelectionLength = 0 Then
                optCurrent.Checked = True
                optSelect.Enabled = False
            Else
                optSelect.Enabled = True
                optSelect.Checked = True
                SelectedF = True
            End If
        End With
    End Sub

    Private Sub FormReplace_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
            System.Windows.Forms.Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "補足.htm#テキスト検索設定")
        End If
    End Sub
    Private Sub FormReplace_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        SaveForm(Me)
        LoadF = False
    End Sub
    Private Sub mnuSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSearch.Click
        FormReplaceF = False
        SetCom()
    End Sub
    Private Sub mnuReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReplace.Click
        FormReplaceF = True
        SetCom()
    End Sub
    Private Sub cmbBefore_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBefore.TextChanged
        If cmbBefore.Text > "" Then
            btnNext.Enabled = True
            If FormReplaceF Then btnAllReplace.Enabled = True
        Else
            btnNext.Enabled = False
            btnAllReplace.Enabled = False
        End If
        ' A new search word makes any selected match stale, so Replace stays off until the next
        ' find.
        btnReplace.Enabled = False
        FoundF = False
    End Sub
    Private Sub cmbAfter_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbAfter.TextChanged
        ' A new replacement word leaves the found match as it is, so it can still be replaced.
        btnReplace.Enabled = FormReplaceF And FoundF
    End Sub
    Private Sub btnNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnNext.Click
        Call GetData()
        ReplaceP = 1
        Call EditWord()
        If FormReplaceF And FoundF Then
            btnReplace.Enabled = True
        Else
            btnReplace.Enabled = False
        End If
    End Sub
    Private Sub btnReplace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnReplace.Click
        Call GetData()
        ReplaceP = 2
        Call EditWord()
        If FormReplaceF And FoundF Then
            btnReplace.Enabled = True
        Else
            btnReplace.Enabled = False
        End If
    End Sub
    Private Sub btnAllReplace_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAllReplace.Click
        Call GetData()
        ' Clearing FoundF makes EditWord start at the cursor instead of replacing or skipping a
        ' selected match.
        FoundF = False
        ReplaceP = 3
        Call EditWord()
    End Sub
    Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    Private Sub SetCom()
        If FormReplaceF = False Then
            mnuSearch.Text = "▼検索"
            mnuReplace.Text = "▽置換"
            lblAfter.Enabled = False
            cmbAfter.Enabled = False
            btnReplace.Enabled = False
            btnAllReplace.Enabled = False
        Else
            mnuSearch.Text = "▽検索"
            mnuReplace.Text = "▼置換"
            lblAfter.Enabled = True
            cmbAfter.Enabled = True
            If FoundF Then
                btnReplace.Enabled = True
            Else
                btnReplace.Enabled = False
            End If
            btnAllReplace.Enabled = True
        End If
    End Sub
    Private Sub GetData()
        FWord = cmbBefore.Text
        RWord = cmbAfter.Text
        Call SetWord(FWord, NFind, WFind)
        Call SetWord(RWord, NReplace, WReplace)
        If optCurrent.Checked Then
            SearchP = 1
        ElseIf optTop.Checked Then
            SearchP = 2
        Else
            SearchP = 3
        End If
        ' Resetting the options means later activations only offer the selection scope again if
        ' text is selected.
        optCurrent.Checked = True
        optSelect.Enabled = False
    End Sub
    ''' <summary>
    ''' Moves A to the front of history W of length N. For example, with [a,b,c] and A=b, b is
    ''' removed, the rest shift up and b goes first, giving [b,a,c]. When the list is full, the last
    ''' entry is dropped. W needs room up to index MReplace.
    ''' </summary>
    Private Sub SetWord(ByRef A As String, ByRef N As Integer, ByRef W() As String)
        Dim i, j As Integer
        For i = 1 To N
            If A = W(i) Then
                For j = i + 1 To N
                    W(j - 1) = W(j)
                Next j
                N = N - 1
                Exit For
            End If
        Next i
        ' There is room for one more entry, so the list grows; otherwise the shift below
        ' overwrites the last entry.
        If N < MReplace Then
            j = N : N = N + 1
        Else
            j = MReplace - 1
        End If
        For i = j To 1 Step -1
            W(i + 1) = W(i)
        Next i
        W(1) = A
    End Sub

    Private Sub EditWord()
        Dim nF, nR As Integer
        Dim AD As String
        Dim wF As Integer
        Dim nD, nF1, nF2 As Integer
        Dim nS As Integer
        Dim TN As Integer
        Dim T As Integer
        Dim TX As String = ""
        nF = Len(FWord)
        nR = Len(RWord)
        nD = nR - nF
        With DoriSub.ActiveTextBox
            ' A match is still selected from the previous click, so replace it or step past it
            ' before searching again.
            If FoundF Then
                If ReplaceP = 2 Then
                    nS = .SelectionStart
                    TN = 1
                    ' The undo record holds both words and the 1-based position; Mid(Str(...), 2)
                    ' strips the leading space that Str adds.
                    AD = FWord & vbLf & RWord & vbLf & Mid(Str(nS + 1), 2) & vbLf
                    .Paste(RWord)
                    nF1 = nS : nF2 = nR : Call SetDo(3, TN, AD, "")
                    T = nS + nR + 1
                    ' TT moves by the length change so the range end still marks the same text.
                    TT = TT + nD
                Else
                    ' Without a replacement, searching resumes just past the start plus length of
                    ' the current match, so the same match is not found again.
                    nF1 = .SelectionStart : nF2 = nF
                    T = .SelectionStart + nF + 1
                End If
                FoundF = False
            Else
                ' T is 1-based for InStr while SelectionStart is 0-based, so T starts at the
                ' cursor. The selection is kept to be put back when nothing is found.
                T = .SelectionStart + 1
                ' T is 1-based for InStr while SelectionStart is 0-based, so T starts at the
                ' cursor. The selection is kept here so it can be put back if nothing is found.
                nF1 = .SelectionStart : nF2 = .SelectionLength
            End If
            If FWord = "" Then Exit Sub
            TX = .Text
            Select Case SearchP
                Case 1
                    TT = TX.Length + 1
                Case 2
                    T = 1
                    TT = TX.Length + 1
                Case 3
                    ' On later clicks, T continues from where the previous match left off, while
                    ' TS and TT keep the original range.
                    If SelectedF Then
                        T = .SelectionStart + 1
                        TS = T
                        TT = TS + .SelectionLength
                        SelectedF = False
                    End If
            End Select
            TN = 0
            AD = FWord & vbLf & RWord & vbLf
            Do
                T = InStr(T, TX, FWord)
                If T = 0 Or T + nF > TT Then Exit Do
                ' The check stops before any change is written, so the text box is left as it was.
                If Len(TX) + nD > 30000 Then MsgOkE("文字数が多過ぎます。") : Exit Sub
                If ReplaceP = 3 Then
                    TX = VB.Left(TX, T - 1) & RWord & Mid(TX, T + nF)
                    AD = AD & Mid(Str(T), 2) & vbLf
                    wF = T
                    ' Skipping past the inserted word stops a replacement that contains FWord from
                    ' being matched again.
                    T = T + nR
                    TT = TT + nD
                    TN = TN + 1
                Else
                    .SelectionStart = T - 1
                    .SelectionLength = nF
                    .ScrollToCaret()
                    FoundF = True
                    Exit Sub
                End If
            Loop
            ' MessF stays set while the message box is open, so Activated leaves the option
            ' buttons alone.
            MessF = True
            If ReplaceP <> 3 Then
                .SelectionStart = nF1
                .SelectionLength = nF2
                MsgOkE("検索が終了しました。")
            ElseIf TN > 0 Then
                .Text = TX
                ' Selects the last replaced word, at wF, and scrolls to it.
                .SelectionStart = nS + wF - 1
                .SelectionLength = nR
                .ScrollToCaret()
                ' One undo record holds all TN positions collected in AD.
                Call SetDo(3, TN, AD, "")
                MsgOkI(Mid(Str(TN), 2) & "個のデータを置換しました。")
            Else
                MsgOkE("検索文字が見つかりませんでした。")
            End If
            MessF = False
            ' Reselects the whole searched range, so the scope stays visible after the message.
            If SearchP = 3 Then
                .SelectionStart = TS - 1
                .SelectionLength = TT - TS
                .ScrollToCaret()
            End If
            FoundF = False
        End With
    End Sub
End Class
