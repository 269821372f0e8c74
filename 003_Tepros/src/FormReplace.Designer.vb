<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormReplace
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents cmbAfter As System.Windows.Forms.ComboBox
	Public WithEvents cmbBefore As System.Windows.Forms.ComboBox
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnAllReplace As System.Windows.Forms.Button
	Public WithEvents btnReplace As System.Windows.Forms.Button
	Public WithEvents btnNext As System.Windows.Forms.Button
	Public WithEvents optTop As System.Windows.Forms.RadioButton
	Public WithEvents optCurrent As System.Windows.Forms.RadioButton
	Public WithEvents optSelect As System.Windows.Forms.RadioButton
	Public WithEvents grpRange As System.Windows.Forms.GroupBox
	Public WithEvents Panel1 As System.Windows.Forms.Panel
	Public WithEvents lblAfter As System.Windows.Forms.Label
	Public WithEvents lblBefore As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.cmbAfter = New System.Windows.Forms.ComboBox()
        Me.cmbBefore = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAllReplace = New System.Windows.Forms.Button()
        Me.btnReplace = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.grpRange = New System.Windows.Forms.GroupBox()
        Me.optTop = New System.Windows.Forms.RadioButton()
        Me.optCurrent = New System.Windows.Forms.RadioButton()
        Me.optSelect = New System.Windows.Forms.RadioButton()
        Me.lblAfter = New System.Windows.Forms.Label()
        Me.lblBefore = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1.SuspendLayout()
        Me.grpRange.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbAfter
        '
        Me.cmbAfter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAfter.Location = New System.Drawing.Point(92, 82)
        Me.cmbAfter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbAfter.Name = "cmbAfter"
        Me.cmbAfter.Size = New System.Drawing.Size(271, 23)
        Me.cmbAfter.TabIndex = 1
        Me.cmbAfter.Text = "Combo2"
        '
        'cmbBefore
        '
        Me.cmbBefore.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbBefore.Location = New System.Drawing.Point(92, 48)
        Me.cmbBefore.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbBefore.Name = "cmbBefore"
        Me.cmbBefore.Size = New System.Drawing.Size(271, 23)
        Me.cmbBefore.TabIndex = 0
        Me.cmbBefore.Text = "Combo1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnCancel)
        Me.Panel1.Controls.Add(Me.btnAllReplace)
        Me.Panel1.Controls.Add(Me.btnReplace)
        Me.Panel1.Controls.Add(Me.btnNext)
        Me.Panel1.Controls.Add(Me.grpRange)
        Me.Panel1.Location = New System.Drawing.Point(11, 126)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(353, 191)
        Me.Panel1.TabIndex = 2
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(203, 140)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(119, 31)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnAllReplace
        '
        Me.btnAllReplace.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnAllReplace.Location = New System.Drawing.Point(203, 100)
        Me.btnAllReplace.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnAllReplace.Name = "btnAllReplace"
        Me.btnAllReplace.Size = New System.Drawing.Size(119, 31)
        Me.btnAllReplace.TabIndex = 3
        Me.btnAllReplace.Text = "すべて置換(&A)"
        Me.btnAllReplace.UseVisualStyleBackColor = False
        '
        'btnReplace
        '
        Me.btnReplace.Enabled = False
        Me.btnReplace.Location = New System.Drawing.Point(203, 60)
        Me.btnReplace.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnReplace.Name = "btnReplace"
        Me.btnReplace.Size = New System.Drawing.Size(119, 31)
        Me.btnReplace.TabIndex = 2
        Me.btnReplace.Text = "置換(&R)"
        Me.btnReplace.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(203, 20)
        Me.btnNext.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(119, 31)
        Me.btnNext.TabIndex = 1
        Me.btnNext.Text = "次を検索(&N)"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'grpRange
        '
        Me.grpRange.Controls.Add(Me.optTop)
        Me.grpRange.Controls.Add(Me.optCurrent)
        Me.grpRange.Controls.Add(Me.optSelect)
        Me.grpRange.Location = New System.Drawing.Point(11, 10)
        Me.grpRange.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpRange.Name = "grpRange"
        Me.grpRange.Padding = New System.Windows.Forms.Padding(0)
        Me.grpRange.Size = New System.Drawing.Size(172, 111)
        Me.grpRange.TabIndex = 0
        Me.grpRange.TabStop = False
        Me.grpRange.Text = "検索範囲"
        '
        'optTop
        '
        Me.optTop.AutoSize = True
        Me.optTop.Location = New System.Drawing.Point(11, 50)
        Me.optTop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optTop.Name = "optTop"
        Me.optTop.Size = New System.Drawing.Size(110, 19)
        Me.optTop.TabIndex = 1
        Me.optTop.TabStop = True
        Me.optTop.Text = "先頭位置から"
        Me.optTop.UseVisualStyleBackColor = False
        '
        'optCurrent
        '
        Me.optCurrent.AutoSize = True
        Me.optCurrent.Checked = True
        Me.optCurrent.Location = New System.Drawing.Point(11, 20)
        Me.optCurrent.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optCurrent.Name = "optCurrent"
        Me.optCurrent.Size = New System.Drawing.Size(126, 19)
        Me.optCurrent.TabIndex = 0
        Me.optCurrent.TabStop = True
        Me.optCurrent.Text = "カーソル位置から"
        Me.optCurrent.UseVisualStyleBackColor = False
        '
        'optSelect
        '
        Me.optSelect.AutoSize = True
        Me.optSelect.Location = New System.Drawing.Point(11, 80)
        Me.optSelect.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.optSelect.Name = "optSelect"
        Me.optSelect.Size = New System.Drawing.Size(88, 19)
        Me.optSelect.TabIndex = 2
        Me.optSelect.TabStop = True
        Me.optSelect.Text = "選択部分"
        Me.optSelect.UseVisualStyleBackColor = False
        '
        'lblAfter
        '
        Me.lblAfter.AutoSize = True
        Me.lblAfter.Location = New System.Drawing.Point(8, 86)
        Me.lblAfter.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAfter.Name = "lblAfter"
        Me.lblAfter.Size = New System.Drawing.Size(67, 15)
        Me.lblAfter.TabIndex = 12
        Me.lblAfter.Text = "置換文字"
        '
        'lblBefore
        '
        Me.lblBefore.AutoSize = True
        Me.lblBefore.Location = New System.Drawing.Point(8, 51)
        Me.lblBefore.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblBefore.Name = "lblBefore"
        Me.lblBefore.Size = New System.Drawing.Size(67, 15)
        Me.lblBefore.TabIndex = 11
        Me.lblBefore.Text = "検索文字"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSearch, Me.mnuReplace})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(384, 28)
        Me.MenuStrip1.TabIndex = 15
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuSearch
        '
        Me.mnuSearch.Name = "mnuSearch"
        Me.mnuSearch.Size = New System.Drawing.Size(66, 24)
        Me.mnuSearch.Text = "▽検索"
        '
        'mnuReplace
        '
        Me.mnuReplace.Name = "mnuReplace"
        Me.mnuReplace.Size = New System.Drawing.Size(66, 24)
        Me.mnuReplace.Text = "▼置換"
        '
        'FormReplace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(384, 342)
        Me.Controls.Add(Me.cmbAfter)
        Me.Controls.Add(Me.cmbBefore)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblAfter)
        Me.Controls.Add(Me.lblBefore)
        Me.Controls.Add(Me.MenuStrip1)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormReplace"
        Me.Text = "検索と置換"
        Me.Panel1.ResumeLayout(False)
        Me.grpRange.ResumeLayout(False)
        Me.grpRange.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
	Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
	Friend WithEvents mnuSearch As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuReplace As System.Windows.Forms.ToolStripMenuItem
#End Region 
End Class
