<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormDisp
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'FormDisp は Form をオーバーライドします。
	'コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
	Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.HScroll1 = New System.Windows.Forms.HScrollBar()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.Picture1 = New System.Windows.Forms.PictureBox()
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HScroll1
        '
        Me.HScroll1.LargeChange = 1
        Me.HScroll1.Location = New System.Drawing.Point(0, 188)
        Me.HScroll1.Maximum = 32767
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.Size = New System.Drawing.Size(241, 17)
        Me.HScroll1.TabIndex = 2
        '
        'VScroll1
        '
        Me.VScroll1.LargeChange = 1
        Me.VScroll1.Location = New System.Drawing.Point(240, 0)
        Me.VScroll1.Maximum = 32767
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(17, 185)
        Me.VScroll1.TabIndex = 1
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Cross
        Me.Picture1.ForeColor = System.Drawing.Color.Black
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.Size = New System.Drawing.Size(241, 185)
        Me.Picture1.TabIndex = 0
        Me.Picture1.TabStop = False
        '
        'FormDisp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(707, 565)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.Picture1)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "FormDisp"
        Me.Text = "表示"
        CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
