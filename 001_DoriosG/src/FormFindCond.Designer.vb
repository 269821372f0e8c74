<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFindCond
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
	Public WithEvents Combo2 As System.Windows.Forms.ComboBox
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents chkSol As System.Windows.Forms.CheckBox
	Public WithEvents chkHnt As System.Windows.Forms.CheckBox
	Public WithEvents chkAns As System.Windows.Forms.CheckBox
	Public WithEvents chkPro As System.Windows.Forms.CheckBox
	Public WithEvents optOne As System.Windows.Forms.RadioButton
	Public WithEvents optPart As System.Windows.Forms.RadioButton
	Public WithEvents optAll As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以降のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Combo2 = New System.Windows.Forms.ComboBox()
		Me.Combo1 = New System.Windows.Forms.ComboBox()
		Me.btnCancel = New System.Windows.Forms.Button()
		Me.btnOK = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.List1 = New System.Windows.Forms.ListBox()
		Me.chkSol = New System.Windows.Forms.CheckBox()
		Me.chkHnt = New System.Windows.Forms.CheckBox()
		Me.chkAns = New System.Windows.Forms.CheckBox()
		Me.chkPro = New System.Windows.Forms.CheckBox()
		Me.optOne = New System.Windows.Forms.RadioButton()
		Me.optPart = New System.Windows.Forms.RadioButton()
		Me.optAll = New System.Windows.Forms.RadioButton()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Combo2
		'
		Me.Combo2.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right))
		Me.Combo2.Location = New System.Drawing.Point(96, 40)
		Me.Combo2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.Size = New System.Drawing.Size(448, 23)
		Me.Combo2.TabIndex = 1
		Me.Combo2.Text = "Combo2"
		'
		'Combo1
		'
		Me.Combo1.Anchor = (((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
			Or System.Windows.Forms.AnchorStyles.Right))
		Me.Combo1.Location = New System.Drawing.Point(96, 10)
		Me.Combo1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.Size = New System.Drawing.Size(448, 23)
		Me.Combo1.TabIndex = 0
		Me.Combo1.Text = "Combo1"
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.Location = New System.Drawing.Point(448, 330)
		Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(97, 41)
		Me.btnCancel.TabIndex = 4
		Me.btnCancel.Text = "キャンセル"
		'
		'btnOK
		'
		Me.btnOK.Location = New System.Drawing.Point(448, 270)
		Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.Size = New System.Drawing.Size(97, 41)
		Me.btnOK.TabIndex = 3
		Me.btnOK.Text = "OK"
		'
		'Frame1
		'
		Me.Frame1.Controls.Add(Me.List1)
		Me.Frame1.Controls.Add(Me.chkSol)
		Me.Frame1.Controls.Add(Me.chkHnt)
		Me.Frame1.Controls.Add(Me.chkAns)
		Me.Frame1.Controls.Add(Me.chkPro)
		Me.Frame1.Controls.Add(Me.optOne)
		Me.Frame1.Controls.Add(Me.optPart)
		Me.Frame1.Controls.Add(Me.optAll)
		Me.Frame1.Location = New System.Drawing.Point(11, 70)
		Me.Frame1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.Size = New System.Drawing.Size(417, 301)
		Me.Frame1.TabIndex = 2
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "範囲"
		'
		'List1
		'
		Me.List1.ItemHeight = 15
		Me.List1.Location = New System.Drawing.Point(267, 70)
		Me.List1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.List1.Name = "List1"
		Me.List1.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
		Me.List1.Size = New System.Drawing.Size(107, 199)
		Me.List1.TabIndex = 9
		'
		'chkSol
		'
		Me.chkSol.AutoSize = True
		Me.chkSol.Location = New System.Drawing.Point(139, 160)
		Me.chkSol.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.chkSol.Name = "chkSol"
		Me.chkSol.Size = New System.Drawing.Size(59, 19)
		Me.chkSol.TabIndex = 7
		Me.chkSol.Tag = "3"
		Me.chkSol.Text = "解答"
		'
		'chkHnt
		'
		Me.chkHnt.AutoSize = True
		Me.chkHnt.Location = New System.Drawing.Point(139, 130)
		Me.chkHnt.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.chkHnt.Name = "chkHnt"
		Me.chkHnt.Size = New System.Drawing.Size(61, 19)
		Me.chkHnt.TabIndex = 6
		Me.chkHnt.Tag = "2"
		Me.chkHnt.Text = "ヒント"
		'
		'chkAns
		'
		Me.chkAns.AutoSize = True
		Me.chkAns.Location = New System.Drawing.Point(139, 100)
		Me.chkAns.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.chkAns.Name = "chkAns"
		Me.chkAns.Size = New System.Drawing.Size(56, 19)
		Me.chkAns.TabIndex = 5
		Me.chkAns.Tag = "1"
		Me.chkAns.Text = "答え"
		'
		'chkPro
		'
		Me.chkPro.AutoSize = True
		Me.chkPro.Location = New System.Drawing.Point(139, 70)
		Me.chkPro.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.chkPro.Name = "chkPro"
		Me.chkPro.Size = New System.Drawing.Size(59, 19)
		Me.chkPro.TabIndex = 4
		Me.chkPro.Tag = "0"
		Me.chkPro.Text = "問題"
		'
		'optOne
		'
		Me.optOne.AutoSize = True
		Me.optOne.Location = New System.Drawing.Point(267, 30)
		Me.optOne.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.optOne.Name = "optOne"
		Me.optOne.Size = New System.Drawing.Size(88, 19)
		Me.optOne.TabIndex = 8
		Me.optOne.TabStop = True
		Me.optOne.Tag = "2"
		Me.optOne.Text = "個別指定"
		'
		'optPart
		'
		Me.optPart.AutoSize = True
		Me.optPart.Location = New System.Drawing.Point(139, 30)
		Me.optPart.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.optPart.Name = "optPart"
		Me.optPart.Size = New System.Drawing.Size(88, 19)
		Me.optPart.TabIndex = 1
		Me.optPart.TabStop = True
		Me.optPart.Tag = "1"
		Me.optPart.Text = "分類指定"
		'
		'optAll
		'
		Me.optAll.AutoSize = True
		Me.optAll.Location = New System.Drawing.Point(21, 30)
		Me.optAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.optAll.Name = "optAll"
		Me.optAll.Size = New System.Drawing.Size(58, 19)
		Me.optAll.TabIndex = 0
		Me.optAll.TabStop = True
		Me.optAll.Tag = "0"
		Me.optAll.Text = "全体"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.Location = New System.Drawing.Point(11, 40)
		Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(67, 15)
		Me.Label2.TabIndex = 13
		Me.Label2.Text = "置換文字"
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.Location = New System.Drawing.Point(11, 10)
		Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(67, 15)
		Me.Label1.TabIndex = 12
		Me.Label1.Text = "検索文字"
		'
		'FormFindCond
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(564, 388)
		Me.Controls.Add(Me.Combo2)
		Me.Controls.Add(Me.Combo1)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.KeyPreview = True
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormFindCond"
		Me.Text = "Form1"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
