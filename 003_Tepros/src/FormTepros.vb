' An MDI child editor for one text document: it opens and saves text files that carry three header
' lines, turns pattern (.pat) files into profile text, keeps a recent-files list in
' Tepro.UserFileName, and enables the main window's editing menus while it is open. Menu actions
' in MenuFile and MenuFileName go through QuerySaveText, the open/save dialogs, and
' LoadText/SaveText. Each of these reports success in the shared flag OkF, which the caller checks
' right after the call. WriteF tracks unsaved edits, and ChangePatToPro, AddPro and AddPat convert
' between the shared Pat and Pro arrays and text.
Option Strict Off
Option Explicit On

Class FormTepros
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set True at the end of Load and False in FormClosed; the open actions only offer to save the
	''' current text while it is True.
	''' </summary>
	Public LoadF As Boolean 'フォームのロード指定
	
	''' <summary>
	''' Set by every TextChanged, including programmatic loads, and cleared after a load, save or
	''' new text; QuerySaveText only prompts while it is True.
	''' </summary>
	Private WriteF As Boolean 'テキスト修正指定
	
	''' <summary>
	''' Empty until the text is opened or saved, which makes a plain save fall back to the Save As
	''' dialog; also used as the form title.
	''' </summary>
	Private TeprosFileName As String 'テキストファイル名
	
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		InitializeComponent()
		' FormMain is shown so this child window has a visible container.
		Me.MdiParent = FormMain
		FormMain.Show()
	End Sub
	
	'フォームのロード
	Private Sub FormTepros_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		LoadForm(Me)
		
		'テキストボックスの表示設定
		SetTextFont(Text1)
		
		'ポップアップメニュー
		Text1.ContextMenuStrip = FormMain.ContextMenuStrip1
		
		'メニューの設定
		MenuSet()
		
		DataNo = 0
		DoIndex(DataNo) = 0
		' Counts open editor windows; FormClosed decrements it and closes FormReplace when it
		' reaches zero.
		FormEditShowN = FormEditShowN + 1
		LoadF = True
	End Sub
	
	Private Sub FormTepros_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		'テキストボックスの設定
		ActiveTextBox = Text1
		
		'個別問題の指定解除
		DataNo = 0
		DoInF = False
	End Sub
	
	'ファンクションキーを押したとき
	Private Sub FormTepros_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Keys = eventArgs.KeyCode
		If KeyCode = System.Windows.Forms.Keys.F1 Then
			Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "テキストの作成.htm")
		End If
	End Sub
	
	Private Sub FormTepros_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		'テキストの保存
		QuerySaveText(TeprosFileName, Text1.Text)
		' OkF is False when the user cancelled the prompt or dialog or the save failed, so the
		' close is cancelled and the edits stay.
		If OkF = True Then
			WriteF = False
		Else
			eventArgs.Cancel = True
		End If
	End Sub
	
	Private Sub FormTepros_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		FormEditShowN = FormEditShowN - 1
		' Example: with two editors open, closing one leaves the count at 1 and FormReplace stays;
		' closing the last gives 0 and closes it.
		If FormEditShowN = 0 And FormReplace.LoadF = True Then
			FormReplace.Close()
		End If
		SaveForm(Me)
		
		'メニューの設定
		MenuReset()
		
		LoadF = False
	End Sub
	
	'Fileメニュー
	Public Sub MenuFile(ByVal Index As Integer)
		' Index 1 is new, 2 open text, 3 open pattern, 5 save, 6 save as, 8 reference file and 10
		' paper setup; other values only reset the title. A branch that exits early on a False OkF
		' leaves the title unchanged.
		Dim FFile, T1 As String
		Dim PatFilterNo As Integer
		
		FFile = ""
		T1 = ""
		Select Case Index
			Case 1
				'新しい問題
				QuerySaveText(TeprosFileName, Text1.Text)
				If OkF = False Then Exit Sub
				Text1.Text = ""
				Text1.SelectionStart = 0
				TeprosFileName = ""
				' Reset after the text change, because setting Text1.Text has just set WriteF
				' through TextChanged.
				WriteF = False
				ShowForm(Me)
				
			Case 2 'テキストを開く
				
				If LoadF = True Then
					QuerySaveText(TeprosFileName, Text1.Text)
					If OkF = False Then Exit Sub
				End If
				' A file that cannot be read leaves the text and its file name as they were.
				FFile = TeprosFileName
				' Tepro.FilterNo is passed ByRef, so the filter the user picks is used again next
				' time.
				InputOpenFileName(TeprosFileName, Tepro.FilterNo)
				If OkF = False Then Exit Sub
				LoadText(TeprosFileName, T1)
				If OkF = True Then SetFileName() Else TeprosFileName = FFile : Exit Sub
				
				Text1.Text = T1
				Text1.SelectionStart = 0
				
				WriteF = False
				ShowForm(Me)
				
			Case 3 '拡張子が.patのファイルを開く場合
				
				If LoadF = True Then
					QuerySaveText(TeprosFileName, Text1.Text)
					If OkF = False Then Exit Sub
				End If
				PatFilterNo = 2
				FFile = TeprosFileName
				InputOpenFileName(TeprosFileName, PatFilterNo)
				If OkF = False Then Exit Sub
				LoadText(TeprosFileName, T1)
				If OkF = True Then
					SetFileName()
					' The name is changed to .txt so a later save doesn't write over the pattern
					' file. PatFilterNo is a local so Tepro.FilterNo keeps its value.
					TeprosFileName = System.IO.Path.ChangeExtension(TeprosFileName, "txt")
				Else
					TeprosFileName = FFile
					Exit Sub
				End If
				' Rewrites T1 in place, replacing each DEF: block with profile lines.
				ChangePatToPro(T1)
				Text1.Text = T1
				Text1.SelectionStart = 0 '先頭にカーソル
				
				WriteF = False
				ShowForm(Me)
				
			Case 5 '上書き保存(Ctrl+S)
				' SaveText also moves the name to the top of the recent list and clears WriteF on
				' success.
				If TeprosFileName = "" Then
					InputSaveFileName(TeprosFileName, Text1.Text)
					If OkF = False Then Exit Sub
				End If
				SaveText(TeprosFileName, Text1.Text)
				
			Case 6 '名前を付けて保存(Ctrl+W)
				InputSaveFileName(TeprosFileName, Text1.Text)
				If OkF = False Then Exit Sub
				SaveText(TeprosFileName, Text1.Text)
				
			Case 8
				'参照ファイル
				InputOpenFileName(FFile, Tepro.FilterNo)
				If OkF = False Then Exit Sub
				LoadText(FFile, T1)
				With FormRefer
					.Text = "【参照】" & FFile
					.Text1.Text = T1
					.Text1.SelectionStart = 0 '先頭にカーソル
				End With
				ShowForm(FormRefer)
				
			Case 10 '用紙設定
				FormSetPaper.ShowDialog()
		End Select
		
		'フォームタイトルのテキスト名
		Me.Text = TeprosFileName
	End Sub
	
	'開いたファイル名の設定
	Private Sub SetFileName()
		' Moves TeprosFileName to slot 1 of the 1-based recent list. Example: A,B,C opening B
		' gives B,A,C. Adding new D with room gives D,A,B,C; when NFile already equals MFile, the
		' last entry drops off.
		Dim I1, I2 As Integer
		
		For I1 = 1 To Tepro.NFile
			If Tepro.UserFileName(I1) = TeprosFileName Then
				' Shifting the entries above the match down by one overwrites the match, so the
				' name is never listed twice.
				For I2 = I1 - 1 To 1 Step -1
					Tepro.UserFileName(I2 + 1) = Tepro.UserFileName(I2)
				Next I2
				Tepro.UserFileName(1) = TeprosFileName
				FormMain.SetMenuFile()
				Exit Sub
			End If
		Next I1
		
		'ファイル名の追加
		If Tepro.NFile < MFile Then Tepro.NFile = Tepro.NFile + 1
		For I1 = MFile - 1 To 1 Step -1
			Tepro.UserFileName(I1 + 1) = Tepro.UserFileName(I1)
		Next I1
		Tepro.UserFileName(1) = TeprosFileName
		'メニューにファイル名
		FormMain.SetMenuFile()
	End Sub
	
	'ファイルの削除
	Private Sub RemoveFileName(ByVal Index As Integer)
		' Example: A,B,C with Index 2 becomes A,C and an empty slot 3, with NFile 2.
		Dim I1 As Integer
		
		For I1 = Index + 1 To Tepro.NFile
			Tepro.UserFileName(I1 - 1) = Tepro.UserFileName(I1)
		Next I1
		Tepro.UserFileName(Tepro.NFile) = ""
		Tepro.NFile = Tepro.NFile - 1
		FormMain.SetMenuFile()
	End Sub
	
	'ファイル名のメニュー
	Public Sub MenuFileName(ByVal Index As Integer)
		Dim T1 As String
		
		T1 = ""
		
		If LoadF = True Then
			QuerySaveText(TeprosFileName, Text1.Text)
			If OkF = False Then Exit Sub
		End If
		
		TeprosFileName = Tepro.UserFileName(Index)
		LoadText(TeprosFileName, T1)
		If OkF = True Then
			SetFileName()
		Else
			' T1 stays empty after a failed read, so the editor is cleared as well as the entry
			' dropped.
			RemoveFileName(Index)
		End If
		
		Text1.Text = T1
		Text1.SelectionStart = 0 '先頭にカーソル
		
		WriteF = False
		
		'フォームタイトルのテキスト名
		Me.Text = TeprosFileName
		
		ShowForm(Me)
	End Sub
	
	Private Sub Text1_MouseDown(ByVal sender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseDown
		Activate()
		Text1.Select()
	End Sub
	
	Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
		' Text1's own undo is emptied on every change. ChangedPatF is set for any edit, including
		' text set by the loaders.
		Text1.ClearUndo()
		WriteF = True
		Tepro.ChangedPatF = True
	End Sub
	
	'ファンクションキーを押したとき
	Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
		TextKeyDown(eventArgs)
	End Sub
	
	'テキストのキー入力
	Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		' Escape closes the form, which still runs the save prompt in FormClosing.
		If KeyAscii = Keys.Escape Then
			Me.Close()
		Else
			TextKeyPress(KeyAscii)
		End If
		' A code of zero marks the key handled so the TextBox does not insert it.
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	'テキストのクリック
	Private Sub Text1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Click
		DoInF = False
	End Sub
	
	'フォームメニューの設定
	Private Sub MenuSet()
		' Paired with MenuReset in FormClosed; both toggle the same seven menu items.
		With FormMain
			.mnuSaveFile.Enabled = True
			.mnuSaveFileNamed.Enabled = True
			.mnuReferFile.Enabled = True
			.mnuPrint.Enabled = True
			.MenuEdit.Enabled = True
			.MenuDorios.Enabled = True
			.MenuExe.Enabled = True
		End With
	End Sub
	
	'フォームメニューのクリア
	Private Sub MenuReset()
		With FormMain
			.mnuSaveFile.Enabled = False
			.mnuSaveFileNamed.Enabled = False
			.mnuReferFile.Enabled = False
			.mnuPrint.Enabled = False
			.MenuEdit.Enabled = False
			.MenuDorios.Enabled = False
			.MenuExe.Enabled = False
		End With
	End Sub
	
	'パターンファイルをプロファイルに変換
	'T:テキスト
	Public Sub ChangePatToPro(ByRef T As String)
		' Splits T on CRLF. A line starting "DEF:" opens a block. Each following line whose first
		' three characters equal LB(k) for k in 1..53, with ":" fourth, stores the rest in Pat(k).
		' The first other line ends the block, which AddPro turns into profile lines. Non-block
		' lines are copied with a CRLF added.
		Dim I1 As Integer
		Dim T1 As String
		Dim T2, PT As String
		Dim Found As Boolean
		
		T1 = ""
		Do While T.Length > 0
			I1 = InStr(T, vbCrLf)
			If I1 > 0 Then
				T2 = Microsoft.VisualBasic.Left(T, I1 - 1)
				T = Mid(T, I1 + 2)
			Else
				T2 = T
				T = ""
			End If
			Do While Microsoft.VisualBasic.Left(T2, 4) = "DEF:"
				'パターンのクリア
				Array.Clear(Pat, 0, Pat.Length)
				
				'パターンに代入
				I1 = 0
				Do
					' On the first pass I1 is 0, so the DEF: value goes to Pat(0); later passes
					' reuse the index the For loop found.
					Pat(I1) = Mid(T2, 5)
					
					' Input ended inside a block, so the profile is built and returned at once.
					If T.Length = 0 Then
						'プロファイル作成
						MakePro(Pro)
						'パターンをプロファイルに変換
						AddPro(1, T1)
						T = T1
						Exit Sub
					End If
					
					I1 = InStr(T, vbCrLf)
					If I1 > 0 Then
						T2 = Microsoft.VisualBasic.Left(T, I1 - 1)
						T = Mid(T, I1 + 2)
					Else
						T2 = T
						T = ""
					End If
					
					Found = False
					If Mid(T2, 4, 1) = ":" Then
						PT = Microsoft.VisualBasic.Left(T2, 3)
						For I1 = 1 To 53
							If PT = LB(I1) Then
								Found = True
								Exit For
							End If
						Next
					End If
				Loop While Found
				
				'プロファイル作成
				MakePro(Pro)
				'パターンをプロファイルに変換
				AddPro(1, T1)
			Loop 
			
			T2 = T2 & vbCrLf
			T1 = T1 & T2
		Loop 
		
		T = T1
	End Sub
	
	'パターン追加
	'PW:0=プロファイル、1=パターン
	'重複問題=1
	Public Sub AddPro(ByVal PW As Integer, Optional ByRef T As String = "")
		' Pro is read in blocks of ten: Pro(0) header, Pro(i) problem, Pro(i+10) answer, Pro(i+20)
		' hint, Pro(i+30) solution, for i from 1 to NPro. Marker: with a header, a single item
		' gets a full-width space and several get "●"; without one, a single item gets "■" and the
		' first of several "■●".
		Dim I1 As Integer
		Dim W1, ST As String
		Dim AS1 As String
		Dim MS As Boolean
		'パターン--プロファイル
		W1 = Pro(0)
		If W1 > "" Then
			ST = ";P ■"
			AddPro1(T, W1, ST)
			MS = True
		Else
			MS = False
		End If
		For I1 = 1 To NPro
			If MS = True Then
				If NPro = 1 Then
					ST = "　"
				Else
					ST = "●"
				End If
			Else
				If NPro = 1 Then
					ST = "■"
				ElseIf I1 = 1 Then 
					ST = "■●"
				Else
					ST = "●"
				End If
			End If
			ST = ";P " & ST
			W1 = Pro(I1)
			AddPro1(T, W1, ST)
			
			ST = ";A 【答え】"
			W1 = Pro(I1 + 10)
			MakeAnswer(W1)
			' The answer is kept after MakeAnswer so an empty solution can reuse it.
			AS1 = W1
			AddPro1(T, W1, ST)
			
			ST = ";H 【ヒント】" & "$"
			W1 = Pro(I1 + 20)
			AddPro1(T, W1, ST)
			
			ST = ";S 【解答】" & "$"
			W1 = Pro(I1 + 30)
			If W1 = "" Then W1 = AS1
			AddPro1(T, W1, ST)
			
			If PW = 0 Then
				ST = ";R "
				W1 = "10"
			Else
				ST = ""
				' Carries the stored line for LB(i+43) unchanged, since ST is empty here; AddPat
				' writes those lines.
				W1 = Pat(I1 + 43)
			End If
			AddPro1(T, W1, ST)
		Next I1
		If PW = 0 Then
			If T > "" Then
				' Only PW 0 pastes into Text1; with PW 1 the caller keeps T.
				MergeText(T)
			End If
		End If
	End Sub
	
	
	'文字列をテキストに追加
	Private Sub AddPro1(ByRef T As String, ByVal WP As String, ByVal A As String)
		' Empty fields add no line, so an item lacking a hint produces no hint line.
		If WP > "" Then
			T = T & A & WP & vbCrLf
		End If
	End Sub
	
	'プロファイル追加
	Public Sub AddPat()
		' Writes Pat back as "label:value" lines. Slots 0 and 1 are always written; slots 2..43
		' only when non-empty. Pat(42) is dropped, and Pat(43) is kept only as "DLP=OFF".
		Dim I1 As Integer
		Dim ST, W1 As String
		Dim RA As String
		
		Pat(42) = ""
		ST = ""
		RA = "DLP=OFF"
		If InStr(Pat(43), RA) > 0 Then
			Pat(43) = RA
		Else
			Pat(43) = ""
		End If
		
		'最初の2つ
		For I1 = 0 To 1
			W1 = LB(I1) & ":" & Pat(I1)
			ST = ST & W1 & vbCrLf
		Next I1
		
		'3番目以降
		For I1 = 2 To 43
			If Pat(I1) > "" Then
				W1 = LB(I1) & ":" & Pat(I1)
				ST = ST & W1 & vbCrLf
			End If
			
			' Runs for I1 = 5, 9, …, 41. Example: I1=5 checks Pat(2) and writes label LB(44);
			' I1=41 checks Pat(38) and writes LB(53).
			If I1 Mod 4 = 1 Then '2行目
				If Pat(I1 - 3) > "" Then
					W1 = LB(I1 \ 4 + 43) & ":" & ";R 10"
					ST = ST & W1 & vbCrLf
				End If
			End If
		Next I1
		
		MergeText(ST)
	End Sub
	
	'テキストの貼り付け
	Private Sub MergeText(ByVal B As String)
		Dim A As String
		Dim P As Integer
		
		A = Text1.SelectedText
		P = Text1.SelectionStart
		' Paste replaces the selection and fires TextChanged, so WriteF becomes True.
		Text1.Paste(B)
		
		' Records the position, the replaced text and the inserted text.
		SetDo(2, P, A, B)
	End Sub
	
	Private Sub SaveText(ByVal F As String, ByVal T As String)
		'ファイル保存  F  入力  ファイル名
		'              T  入力  テキスト
		
		If UsableA = False Then
			MsgOkI("体験版のため保存できません。")
			OkF = False
			Exit Sub
		End If
		
		Try
			swOpen(F, False)
			' LoadText skips the first two header lines and reads the print style from the third.
			swWriteLine(";ProjectName=Tepros")
			swWriteLine(";FileVersion=" & FileVer)
			swWriteLine(";PrintStyleName=" & Tepro.PrintStyleName)
			swWrite(T)
			swClose()
			SetFileName()
			WriteF = False
			OkF = True
		Catch ex As Exception
			' Closes the writer so the file is released even when a write fails.
			swClose()
			ErrorSaveFile(F)
			OkF = False
		End Try
	End Sub
	
	Private Sub LoadText(ByVal F As String, ByRef T As String)
		'ファイル読込  F  入力  ファイル名
		'              T  出力  テキスト
		
		Dim T1, T2 As String
		
		Try
			srOpen(F)
			T1 = srReadLine
			T2 = srReadLine
			T2 = srReadLine
			' ";PrintStyleName=" is 16 characters, so the value starts at character 17.
			Tepro.PrintStyleName = Mid(T2, 17)
			T = srReadToEnd
			srClose()
			OkF = True
		Catch ex As Exception
			DoriExeF = True
			ErrorLoadFile(F)
			OkF = False
		End Try
	End Sub
	
	'テキストの保存
	'OkF 出力 テキスト保存 False=中止, True=保存する
	'F  入力 テキストファイル名
	'T  入力 テキスト
	Private Sub QuerySaveText(ByRef F As String, ByVal T As String)
		' F is ByRef, so a name chosen in Save As becomes the caller's file name.
		If WriteF = True Then
			Dim Ret As Integer = MsgBox("テキストを保存しますか。", MsgBoxStyle.YesNoCancel, "テキストの保存")
			Select Case Ret
				' On Yes, OkF comes from the save dialog or SaveText.
				Case MsgBoxResult.Yes
					
					'テキストの保存
					If F = "" Then
						InputSaveFileName(F, T)
						If OkF = False Then Exit Sub
					End If
					SaveText(F, T)
					' Runs even when SaveText failed; OkF then stays False and the caller aborts.
					ResetDo()
				Case MsgBoxResult.No
					'保存しない
					ResetDo()
					OkF = True
				Case MsgBoxResult.Cancel
					'キャンセル
					OkF = False
			End Select
		Else
			OkF = True
		End If
	End Sub
	
	'ファイルを開く入力
	'FormMainのOpenFileDialog1を使用
	'ファイルが選択されればOkF=True
	Public Sub InputOpenFileName(ByRef F As String, ByRef FilterIndex1 As Integer)
		
		With FormMain.OpenFileDialog1
			'初期設定
			.InitialDirectory = LocalUserDataPath
			' Only the file name is prefilled; the folder comes from LocalUserDataPath, which a
			' successful choice updates.
			.FileName = System.IO.Path.GetFileName(F)
			
			.CheckFileExists = True 'ファイルの存在
			.CheckPathExists = True 'パス存在の確認
			.ShowReadOnly = False '読み取り専用の表示をしない
			
			'種類
			.Filter = "テキストファイル(*.txt)|*.txt|パターンファイル(*.pat)|*.pat|すべてのファイル(*.*)|*.*"
			
			.FilterIndex = FilterIndex1 '種類選択
			.DefaultExt = "" '拡張子の設定
			
			'ダイアログボックスを表示する
			If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then '「開く」がクリックされたとき
				F = .FileName
				LocalUserDataPath = System.IO.Path.GetDirectoryName(F)
				' Returns the filter the user ended on through the ByRef argument.
				FilterIndex1 = .FilterIndex
				OkF = True
			Else '「キャンセル」がクリックされたとき
				OkF = False
			End If
		End With
		
	End Sub
	
	'ファイルを保存する入力
	'FormMainのSaveFileDialog1を使用
	'キャンセルされたときOkF=False
	Private Sub InputSaveFileName(ByRef F As String, ByVal T As String)
		
		' T is ByVal, so the added line break affects only the "DEF:" test below.
		T = vbCrLf & T
		
		With FormMain.SaveFileDialog1
			.InitialDirectory = LocalUserDataPath
			.FileName = System.IO.Path.GetFileName(F)
			
			.CheckPathExists = True
			.OverwritePrompt = True '上書き確認
			
			'種別
			.Filter = "テキストファイル(*.txt)|*.txt|パターンファイル(*.pat)|*.pat|すべてのファイル(*.*)|*.*"
			
			' Text containing "DEF:" anywhere defaults to the pattern filter and .pat; other text
			' defaults to .txt.
			If InStr(T, "DEF:") = 0 Then
				.FilterIndex = 1
				.DefaultExt = "txt"
			Else
				.FilterIndex = 2
				.DefaultExt = "pat"
			End If
			If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
				F = .FileName
				LocalUserDataPath = System.IO.Path.GetDirectoryName(F)
				OkF = True
			Else
				OkF = False
			End If
			
		End With
	End Sub
End Class
