' Collects the settings for a search or a replace. It fills two combo boxes from the WFind and
' WReplace histories and a list from LB. On OK it writes the text to FWord and RWord, builds the
' PatF mask and moves each entered word to the front of its history. When PW is 1 the replace box
' is disabled, and the replace history is then left unchanged. OkF tells the caller whether OK
' closed the form.
Option Strict Off
Option Explicit On
Friend Class FormFindCond
	Inherits System.Windows.Forms.Form
	
	Private Sub FormFindCond_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        LoadForm(Me)

        Dim i As Integer

		For i = 1 To NFind
			Combo1.Items.Add(WFind(i))
		Next 
		For i = 1 To NReplace
			Combo2.Items.Add(WReplace(i))
		Next 

		Combo1.Text = FWord
		Combo2.Text = RWord
		If PW = 1 Then
			Text = "検索"
			Label2.Enabled = False
			Combo2.Enabled = False
		Else
			Text = "置換"
			Label2.Enabled = True
			Combo2.Enabled = True
		End If

		optAll.Checked = True
		' Rows 0 to 43 of List1 line up with the PatF indices, so a selected row maps straight to
		' the same PatF index.
		For i = 0 To 43
            List1.Items.Add(LB(i))
		Next 

    End Sub
	
	Private Sub FormFindCond_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As System.Windows.Forms.Keys = eventArgs.KeyCode
		
		Select Case KeyCode
			Case System.Windows.Forms.Keys.F1
				System.Windows.Forms.Help.ShowHelp(Me, HelpFile, System.Windows.Forms.HelpNavigator.Topic, "補足.htm#検索設定")
			Case System.Windows.Forms.Keys.Escape
				Close()
		End Select
	End Sub
	
	Private Sub FormFindCond_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		' This runs on every close, including Escape and Cancel, so only the OK path, which sets
		' OkF after Close, reports acceptance.
		OkF = False
	End Sub
	
	Private Sub FormFindCond_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		SaveForm(Me)
	End Sub
	
	Private Sub Combo1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.TextChanged
		If Combo1.Text > "" Then
			btnOK.Enabled = True
		Else
			btnOK.Enabled = False
		End If
	End Sub
	
	''' <summary>
	''' Ticking any part box switches the scope to optPart, so the boxes take effect without a
	''' separate click.
	''' </summary>
	Private Sub chkPart_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkSol.CheckStateChanged, chkHnt.CheckStateChanged, chkAns.CheckStateChanged, chkPro.CheckStateChanged
		optPart.Checked = True
	End Sub
	
	Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged
		optOne.Checked = True
	End Sub
	
	Private Sub btnOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnOK.Click
		Dim N, I, J As Integer
		
		System.Array.Clear(PatF, 0, PatF.Length)
		FWord = Combo1.Text
		RWord = Combo2.Text
		
		If optAll.Checked = True Then
			For I = 0 To 43
				PatF(I) = True
			Next 
		ElseIf optPart.Checked = True Then 
			If chkPro.Checked Then
				PatF(1) = True
				' Each part takes every fourth index from its start. The first box marks 1 plus 2,
				' 6, …, 38, and the others start at 3, 4 and 5. Indices 0, 42 and 43 are reached
				' only by the all or single-row options.
				For I = 2 To 41 Step 4
					PatF(I) = True
				Next 
			End If
			If chkAns.Checked Then
				For I = 3 To 41 Step 4
					PatF(I) = True
				Next 
			End If
			If chkHnt.Checked Then
				For I = 4 To 41 Step 4
					PatF(I) = True
				Next 
			End If
			If chkSol.Checked Then
				For I = 5 To 41 Step 4
					PatF(I) = True
				Next 
			End If
		ElseIf optOne.Checked = True Then 
			For I = 0 To 43
				If List1.GetSelected(I) = True Then
					PatF(I) = True
				End If
			Next 
		End If
		
		' An existing copy of FWord is removed by shifting later entries left. The list is then
		' shifted right and FWord stored at 1, and a full list drops its last entry. Example: a,
		' b, c with FWord b becomes a, c, then b, a, c.
		N = NFind
		For I = 1 To N
			If FWord = WFind(I) Then
				For J = I + 1 To N
					WFind(J - 1) = WFind(J)
				Next 
				NFind = NFind - 1
				Exit For
			End If
		Next 
		If NFind < MReplace Then
			J = NFind
			NFind = NFind + 1
		Else
			J = MReplace - 1
		End If
		For I = J To 1 Step -1
			WFind(I + 1) = WFind(I)
		Next 
		WFind(1) = FWord
		
		If Combo2.Enabled = True Then
			N = NReplace
			For I = 1 To N
				If RWord = WReplace(I) Then
					For J = I + 1 To N
						WReplace(J - 1) = WReplace(J)
					Next 
					NReplace = NReplace - 1
					Exit For
				End If
			Next 
			If NReplace < MReplace Then
				J = NReplace
				NReplace = NReplace + 1
			Else
				J = MReplace - 1
			End If
			For I = J To 1 Step -1
				WReplace(I + 1) = WReplace(I)
			Next 
			WReplace(1) = RWord
		End If
		Close()
		' This must follow Close, because FormClosing resets OkF to False.
		OkF = True
	End Sub
	
	Private Sub btnCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCancel.Click
		Close()
	End Sub
End Class
