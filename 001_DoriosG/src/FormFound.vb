' Shows the search hits as a one-column list in a child window of FormMain, one row per chapter
' and section, and lets the user open a row or run a search or replace over the selected rows.
' AddList appends rows whose text starts with the chapter number, a dot and the section listing.
' PatSelect and MenuEdit read the chapter and section back from characters 1-2 and 4-5 of that
' text, and ChangeList writes a marker into character 6. While the form is loaded, FormChap is
' disabled, and so is FormSec when it is loaded. Closing the form enables them again and saves the
' row-header width.
Option Strict Off
Option Explicit On

Partial Friend Class FormFound
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Number of rows added by AddList; it also sets the grid's RowCount.
    ''' </summary>
    Public N As Integer '検索件数
	''' <summary>
	''' True between Load and FormClosed, so other forms can check whether this list is open.
	''' </summary>
	Public LoadF As Boolean '作成済フラグ

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
        ' The parent is set before the first Show, and FormMain is shown so the child has a
        ' visible container.
        MdiParent = FormMain
        FormMain.Show()
        '初期化を InitializeComponent() 呼び出しの後で追加します。
    End Sub
	
	'複数フォームフォーム表示処理（一覧表示）
	Private Sub FormFound_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim CharW As Single
		LoadForm(Me)
        '------------------------------------------------------------------
        DataGridView1.ContextMenuStrip = FormMain.ContextMenuStrip1 '右クリックメニューを表示
        SetObject(DataGridView1.Font)
        SetDGVStyle(DataGridView1)
        '項目幅の設定
        With DataGridView1
            ' Measuring "AA" minus "A" gives the width of one character without the padding that
            ' MeasureString adds, and 8 such characters plus 2 is the default header width when no
            ' value has been saved.
            CharW = CreateGraphics().MeasureString("AA", .Font).Width - Me.CreateGraphics().MeasureString("A", .Font).Width
            .ColumnCount = 1
            .TopLeftHeaderCell.Value = "NO"
            .Columns(0).HeaderCell.Value = "章 節 RN 節名"
            .RowHeadersWidth = GetKeyInt(Me.Name, "ColWidth0", CharW * 8 + 2)
            .Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        End With
        FormChap.Enabled = False '章立一覧を使用禁止
        ' FormSec is disabled only if it is loaded, and FormClosed applies the same check when it
        ' enables it again.
        If FormSec.LoadF = True Then FormSec.Enabled = False '節立一覧を使用禁止［Ver4.16 2013/10/22 上位章を選択するとエラーになる件］
        '------------------------------------------------------------------
        LoadF = True
	End Sub
	
	Private Sub FormFound_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		' Focus goes to the grid so that Enter and the arrow keys act on the list.
		DataGridView1.Focus()
	End Sub
	
	'一覧表をキーダウン
	Private Sub FormFound_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Keys = eventArgs.KeyCode
		If KeyCode = System.Windows.Forms.Keys.F1 Then
			Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "補足.htm#検索結果")
		ElseIf KeyCode = System.Windows.Forms.Keys.Escape Then 
			Me.Close()
		End If
	End Sub
	
	Private Sub FormFound_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		SaveForm(Me)
        SetKeyInt(Me.Name, "ColWidth0", DataGridView1.RowHeadersWidth)
        FormChap.Enabled = True '章立一覧を使用許可
        If FormSec.LoadF = True Then FormSec.Enabled = True '節立一覧を使用許可［Ver4.16 2013/10/22 上位章を選択するとエラーになる件］
        LoadF = False
    End Sub
	
    '一覧表をダブルクリック
    Private Sub DataGridView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.DoubleClick
        Call PatSelect()
    End Sub

    Private Sub DataGridView1_MouseDown(ByVal sender As Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles DataGridView1.MouseDown
        Dim X As Integer = eventArgs.X
        Dim Y As Integer = eventArgs.Y
        ' The right click first moves the current cell to the clicked point, so the context menu
        ' acts on that row; when OkF is False after SetCellPos, the form is not activated.
        If eventArgs.Button = MouseButtons.Right Then
            Call SetCellPos(DataGridView1, X, Y)
            If OkF = False Then Exit Sub
            Me.Activate()
            DataGridView1.Select()
        End If
    End Sub

    Private Sub DataGridView1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call PatSelect()
            ' Suppressing the key keeps the grid from also moving to the next row on Enter.
            e.SuppressKeyPress = True
        End If
    End Sub

    '選択されている一覧を呼ぶ
    Private Sub PatSelect()
        Dim I As Integer
        Dim A As String
        I = DataGridView1.CurrentCell.RowIndex + 1
        A = DataGridView1.Rows(I - 1).Cells(0).Value
        ' For row text "03.05…", Val("03") gives ChapNo 3 and Val("05") gives SecNo 5.
        ChapNo = Val(Mid(A, 1, 2))
        SecNo = Val(Mid(A, 4, 2))
        SecName = Section(ChapNo, SecNo).Name
        SecGrade = Section(ChapNo, SecNo).Grade
        ' FormPat is shown after ChapNo, SecNo, SecName and SecGrade are set from the row.
        FormPat.Show()
    End Sub

    '検索及び置換
    Sub MenuEdit(ByRef Index As Integer)
        Dim I As Integer
        Dim A As String
        Dim W_ChapNo As Integer
        Dim W_SecNo As Integer
        Dim W_Mode As String
        Dim FWord As String
        Dim RWord As String
        Dim W_CNT0 As Integer
        Dim W_CNT1 As Integer
        Dim W_CNT2 As Integer
        Dim StartRow As Integer
        Dim EndRow As Integer
        ' PW 1 means search, and any other value is labelled replace; only cases 1 and 2 change
        ' rows.
        PW = Index
        If PW = 1 Then
            W_Mode = "検索"
        Else
            W_Mode = "置換"
        End If
        With New FormFindCond
            .ShowDialog()
            ' The condition dialog supplies DoriG.FWord and DoriG.RWord and reports OK through
            ' OkF.
            If OkF = False Then Exit Sub
        End With
        FWord = DoriG.FWord
        If FWord = "" Then Exit Sub
        RWord = DoriG.RWord
        ' The early exits above run before this line, so the form is never left disabled by them.
        Me.Enabled = False '自身を使用禁止
        FormFinding.Text = W_Mode & "中"
        FormFinding.Show()
        '選択領域の取得
        Call GetSelectRows(DataGridView1, StartRow, EndRow)
        For I = StartRow To EndRow
            A = DataGridView1.Rows(I - 1).Cells(0).Value
            W_ChapNo = Val(Mid(A, 1, 2))
            W_SecNo = Val(Mid(A, 4, 2))
            ' DoEvents lets the progress window set CancelF, which stops the loop before the next
            ' section is loaded.
            Application.DoEvents()
            If CancelF = True Then Exit For
            Call FormFinding.DispName(W_ChapNo, W_SecNo)
            FormFinding.Refresh()
            Call LoadPat(W_ChapNo, W_SecNo)
            W_CNT1 = 0
            Select Case PW
                Case 1
                    ' In search mode, the first of slots 0-43 that is in use and contains FWord
                    ' marks the section.
                    For W_CNT0 = 0 To 43
                        If PatF(W_CNT0) = True Then
                            If InStr(Pat(W_CNT0), FWord) > 0 Then
                                W_CNT1 = 1
                                Exit For
                            End If
                        End If
                    Next
                    ' A section without a hit gets a space, which clears a "*" left by an earlier
                    ' run.
                    Call ChangeList(I, W_CNT1)
                Case 2
                    For W_CNT0 = 0 To 43
                        If PatF(W_CNT0) = True Then
                            W_CNT2 = 0
                            Call ReplaceWord(Pat(W_CNT0), FWord, RWord, W_CNT2)
                            W_CNT1 = W_CNT1 + W_CNT2
                        End If
                    Next
                    Call ChangeList(I, W_CNT1)
                    ' A section is saved only when ReplaceWord reported at least one replacement.
                    If W_CNT1 > 0 Then
                        Call SavePat(W_ChapNo, W_SecNo)
                    End If
            End Select
        Next
        FormFinding.Close()
        Me.Enabled = True '自身を使用許可
    End Sub

    '一覧追加
    Public Sub AddList(ByRef ChapNo As Integer, ByRef SecNo As Integer)
        N = N + 1
        '-----------
        DataGridView1.RowCount = N
        ' The header shows the 1-based row number.
        DataGridView1.Rows(N - 1).HeaderCell.Value = N.ToString
        DataGridView1.Rows(N - 1).Cells(0).Value = FNUN(ChapNo, 2) & "." & FNListSec(SecNo, Section(ChapNo, SecNo))
    End Sub

    '一覧表書き換え
    Private Sub ChangeList(ByRef I As Integer, ByRef P As Integer)
        Dim M As String
        Dim Msg As String
        If P > 0 Then
            Msg = "*"
        Else
            Msg = " "
        End If
        M = DataGridView1.Rows(I - 1).Cells(0).Value
        ' The Mid statement overwrites only character 6, so "03.05 Name" becomes "03.05*Name" when
        ' P > 0.
        Mid(M, 6, 1) = Msg
        DataGridView1.Rows(I - 1).Cells(0).Value = M
    End Sub

End Class
