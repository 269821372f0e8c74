<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFinding
#Region "Windows フォーム デザイナで生成されたコード "

    'Form は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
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

    '注意: 次のプロシージャはデザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.btnCancel = New System.Windows.Forms.Button
		Me.LabelSec = New System.Windows.Forms.Label
		Me.LabelChap = New System.Windows.Forms.Label
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
		Me.btnCancel.Location = New System.Drawing.Point(200, 8)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(65, 33)
		Me.btnCancel.TabIndex = 2
		Me.btnCancel.Text = "中止"
		'
		'LabelSec
		'
		Me.LabelSec.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.LabelSec.Location = New System.Drawing.Point(8, 32)
		Me.LabelSec.Name = "LabelSec"
		Me.LabelSec.Size = New System.Drawing.Size(257, 17)
		Me.LabelSec.TabIndex = 1
		Me.LabelSec.Text = "Label2"
		'
		'LabelChap
		'
		Me.LabelChap.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.LabelChap.Location = New System.Drawing.Point(8, 8)
		Me.LabelChap.Name = "LabelChap"
		Me.LabelChap.Size = New System.Drawing.Size(257, 17)
		Me.LabelChap.TabIndex = 0
		Me.LabelChap.Text = "Label1"
		'
		'FormFinding
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(280, 66)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.LabelSec)
		Me.Controls.Add(Me.LabelChap)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormFinding"
		Me.Text = "検索中"
		Me.ResumeLayout(False)

	End Sub
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents LabelSec As System.Windows.Forms.Label
	Public WithEvents LabelChap As System.Windows.Forms.Label
#End Region
End Class
