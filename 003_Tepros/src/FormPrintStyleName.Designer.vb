<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPrintStyleName
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents DataGridView1 As System.Windows.Forms.DataGridView
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pumCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumDelete = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.Location = New System.Drawing.Point(48, 64)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(49, 19)
        Me.Text1.TabIndex = 1
        Me.Text1.Text = "Text1"
        Me.Text1.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowTemplate.Height = 21
        Me.DataGridView1.Size = New System.Drawing.Size(168, 273)
        Me.DataGridView1.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pumCut, Me.pumCopy, Me.pumPaste, Me.pumDelete})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(128, 92)
        '
        'pumCut
        '
        Me.pumCut.Name = "pumCut"
        Me.pumCut.Size = New System.Drawing.Size(127, 22)
        Me.pumCut.Tag = "1"
        Me.pumCut.Text = "切り取り(&T)"
        '
        'pumCopy
        '
        Me.pumCopy.Name = "pumCopy"
        Me.pumCopy.Size = New System.Drawing.Size(127, 22)
        Me.pumCopy.Tag = "2"
        Me.pumCopy.Text = "コピー(&C)"
        '
        'pumPaste
        '
        Me.pumPaste.Name = "pumPaste"
        Me.pumPaste.Size = New System.Drawing.Size(127, 22)
        Me.pumPaste.Tag = "3"
        Me.pumPaste.Text = "貼り付け(&P)"
        '
        'pumDelete
        '
        Me.pumDelete.Name = "pumDelete"
        Me.pumDelete.Size = New System.Drawing.Size(127, 22)
        Me.pumDelete.Tag = "4"
        Me.pumDelete.Text = "削除(&D)"
        '
        'FormPrintStyleName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(168, 273)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.DataGridView1)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPrintStyleName"
        Me.Text = "用紙スタイル名"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pumCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumPaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumDelete As System.Windows.Forms.ToolStripMenuItem
End Class
