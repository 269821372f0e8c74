<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormInputFolder
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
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
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
    Public WithEvents btnFolderA As System.Windows.Forms.Button
    Public WithEvents btnFolderB As System.Windows.Forms.Button
    Public WithEvents txtFolderB As System.Windows.Forms.TextBox
    Public WithEvents txtFolderA As System.Windows.Forms.TextBox
    Public WithEvents lblFolderB As System.Windows.Forms.Label
    Public WithEvents lblFolderA As System.Windows.Forms.Label
    'メモ:以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnFolderA = New System.Windows.Forms.Button
        Me.btnFolderB = New System.Windows.Forms.Button
        Me.txtFolderB = New System.Windows.Forms.TextBox
        Me.txtFolderA = New System.Windows.Forms.TextBox
        Me.lblFolderB = New System.Windows.Forms.Label
        Me.lblFolderA = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(224, 80)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(97, 41)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "キャンセル"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(96, 80)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(97, 41)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        '
        'btnFolderA
        '
        Me.btnFolderA.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFolderA.Location = New System.Drawing.Point(407, 5)
        Me.btnFolderA.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnFolderA.Name = "btnFolderA"
        Me.btnFolderA.Size = New System.Drawing.Size(65, 25)
        Me.btnFolderA.TabIndex = 1
        Me.btnFolderA.Tag = "0"
        Me.btnFolderA.Text = "設定"
        '
        'btnFolderB
        '
        Me.btnFolderB.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFolderB.Location = New System.Drawing.Point(407, 40)
        Me.btnFolderB.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnFolderB.Name = "btnFolderB"
        Me.btnFolderB.Size = New System.Drawing.Size(65, 25)
        Me.btnFolderB.TabIndex = 3
        Me.btnFolderB.Tag = "1"
        Me.btnFolderB.Text = "設定"
        '
        'txtFolderB
        '
        Me.txtFolderB.AcceptsReturn = True
        Me.txtFolderB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolderB.Location = New System.Drawing.Point(96, 40)
        Me.txtFolderB.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFolderB.Name = "txtFolderB"
        Me.txtFolderB.Size = New System.Drawing.Size(289, 22)
        Me.txtFolderB.TabIndex = 2
        Me.txtFolderB.Tag = "1"
        Me.txtFolderB.Text = "Text2"
        '
        'txtFolderA
        '
        Me.txtFolderA.AcceptsReturn = True
        Me.txtFolderA.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFolderA.Location = New System.Drawing.Point(96, 10)
        Me.txtFolderA.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFolderA.Name = "txtFolderA"
        Me.txtFolderA.Size = New System.Drawing.Size(289, 22)
        Me.txtFolderA.TabIndex = 0
        Me.txtFolderA.Tag = "0"
        Me.txtFolderA.Text = "Text1"
        '
        'lblFolderB
        '
        Me.lblFolderB.AutoSize = True
        Me.lblFolderB.Location = New System.Drawing.Point(11, 40)
        Me.lblFolderB.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFolderB.Name = "lblFolderB"
        Me.lblFolderB.Size = New System.Drawing.Size(48, 15)
        Me.lblFolderB.TabIndex = 1
        Me.lblFolderB.Text = "Label2"
        '
        'lblFolderA
        '
        Me.lblFolderA.AutoSize = True
        Me.lblFolderA.Location = New System.Drawing.Point(11, 10)
        Me.lblFolderA.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFolderA.Name = "lblFolderA"
        Me.lblFolderA.Size = New System.Drawing.Size(48, 15)
        Me.lblFolderA.TabIndex = 0
        Me.lblFolderA.Text = "Label1"
        '
        'FormInputFolder
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(488, 135)
        Me.Controls.Add(Me.btnFolderB)
        Me.Controls.Add(Me.btnFolderA)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtFolderB)
        Me.Controls.Add(Me.txtFolderA)
        Me.Controls.Add(Me.lblFolderB)
        Me.Controls.Add(Me.lblFolderA)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormInputFolder"
        Me.Text = "フォルダーの設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
