<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSetText
#Region "Windows フォーム デザイナによって生成されたコード "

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
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOk As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.grpName = New System.Windows.Forms.GroupBox
        Me.txtNameFontSize = New System.Windows.Forms.TextBox
        Me.lblNameFontSize = New System.Windows.Forms.Label
        Me.grpText = New System.Windows.Forms.GroupBox
        Me.txtTextFontSize = New System.Windows.Forms.TextBox
        Me.lblTextFontSize = New System.Windows.Forms.Label
        Me.Picture1 = New System.Windows.Forms.PictureBox
        Me.btnTextForeColor = New System.Windows.Forms.Button
        Me.btnTextBackColor = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpName.SuspendLayout()
        Me.grpText.SuspendLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(250, 252)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(81, 33)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "キャンセル"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(132, 252)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(81, 33)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        '
        'grpName
        '
        Me.grpName.Controls.Add(Me.txtNameFontSize)
        Me.grpName.Controls.Add(Me.lblNameFontSize)
        Me.grpName.Location = New System.Drawing.Point(12, 12)
        Me.grpName.Name = "grpName"
        Me.grpName.Size = New System.Drawing.Size(158, 51)
        Me.grpName.TabIndex = 19
        Me.grpName.TabStop = False
        Me.grpName.Text = "名前"
        Me.ToolTip1.SetToolTip(Me.grpName, "章や節の名前を表示する画面の設定です。")
        '
        'txtNameFontSize
        '
        Me.txtNameFontSize.AcceptsReturn = True
        Me.txtNameFontSize.Location = New System.Drawing.Point(87, 18)
        Me.txtNameFontSize.MaxLength = 3
        Me.txtNameFontSize.Name = "txtNameFontSize"
        Me.txtNameFontSize.Size = New System.Drawing.Size(39, 19)
        Me.txtNameFontSize.TabIndex = 32
        '
        'lblNameFontSize
        '
        Me.lblNameFontSize.AutoSize = True
        Me.lblNameFontSize.Location = New System.Drawing.Point(17, 23)
        Me.lblNameFontSize.Name = "lblNameFontSize"
        Me.lblNameFontSize.Size = New System.Drawing.Size(58, 12)
        Me.lblNameFontSize.TabIndex = 31
        Me.lblNameFontSize.Text = "文字サイズ"
        '
        'grpText
        '
        Me.grpText.Controls.Add(Me.txtTextFontSize)
        Me.grpText.Controls.Add(Me.lblTextFontSize)
        Me.grpText.Controls.Add(Me.Picture1)
        Me.grpText.Controls.Add(Me.btnTextForeColor)
        Me.grpText.Controls.Add(Me.btnTextBackColor)
        Me.grpText.Location = New System.Drawing.Point(12, 85)
        Me.grpText.Name = "grpText"
        Me.grpText.Size = New System.Drawing.Size(319, 145)
        Me.grpText.TabIndex = 20
        Me.grpText.TabStop = False
        Me.grpText.Text = "テキスト"
        Me.ToolTip1.SetToolTip(Me.grpText, "問題パターンのテキストを編集する画面の設定です。")
        '
        'txtTextFontSize
        '
        Me.txtTextFontSize.AcceptsReturn = True
        Me.txtTextFontSize.Location = New System.Drawing.Point(87, 28)
        Me.txtTextFontSize.MaxLength = 3
        Me.txtTextFontSize.Name = "txtTextFontSize"
        Me.txtTextFontSize.Size = New System.Drawing.Size(39, 19)
        Me.txtTextFontSize.TabIndex = 28
        '
        'lblTextFontSize
        '
        Me.lblTextFontSize.AutoSize = True
        Me.lblTextFontSize.Location = New System.Drawing.Point(23, 30)
        Me.lblTextFontSize.Name = "lblTextFontSize"
        Me.lblTextFontSize.Size = New System.Drawing.Size(58, 12)
        Me.lblTextFontSize.TabIndex = 27
        Me.lblTextFontSize.Text = "文字サイズ"
        '
        'Picture1
        '
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Location = New System.Drawing.Point(147, 23)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(153, 98)
        Me.Picture1.TabIndex = 26
        Me.Picture1.TabStop = False
        '
        'btnTextForeColor
        '
        Me.btnTextForeColor.Location = New System.Drawing.Point(25, 58)
        Me.btnTextForeColor.Name = "btnTextForeColor"
        Me.btnTextForeColor.Size = New System.Drawing.Size(101, 25)
        Me.btnTextForeColor.TabIndex = 25
        Me.btnTextForeColor.Text = "文字色"
        '
        'btnTextBackColor
        '
        Me.btnTextBackColor.Location = New System.Drawing.Point(25, 96)
        Me.btnTextBackColor.Name = "btnTextBackColor"
        Me.btnTextBackColor.Size = New System.Drawing.Size(101, 25)
        Me.btnTextBackColor.TabIndex = 24
        Me.btnTextBackColor.Text = "背景色"
        '
        'FormSetText
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(355, 303)
        Me.Controls.Add(Me.grpText)
        Me.Controls.Add(Me.grpName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSetText"
        Me.Text = "テキスト画面の設定"
        Me.grpName.ResumeLayout(False)
        Me.grpName.PerformLayout()
        Me.grpText.ResumeLayout(False)
        Me.grpText.PerformLayout()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents grpName As System.Windows.Forms.GroupBox
	Public WithEvents txtNameFontSize As System.Windows.Forms.TextBox
    Public WithEvents lblNameFontSize As System.Windows.Forms.Label
	Friend WithEvents grpText As System.Windows.Forms.GroupBox
	Public WithEvents txtTextFontSize As System.Windows.Forms.TextBox
	Public WithEvents lblTextFontSize As System.Windows.Forms.Label
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents btnTextForeColor As System.Windows.Forms.Button
	Public WithEvents btnTextBackColor As System.Windows.Forms.Button
#End Region 
End Class
