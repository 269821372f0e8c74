<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSelectPNo
#Region "Windows Form デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public WithEvents btnCancel As System.Windows.Forms.Button
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents chkP10 As System.Windows.Forms.CheckBox
	Public WithEvents chkP09 As System.Windows.Forms.CheckBox
	Public WithEvents chkP08 As System.Windows.Forms.CheckBox
	Public WithEvents chkP07 As System.Windows.Forms.CheckBox
	Public WithEvents chkP06 As System.Windows.Forms.CheckBox
	Public WithEvents chkP05 As System.Windows.Forms.CheckBox
	Public WithEvents chkP04 As System.Windows.Forms.CheckBox
	Public WithEvents chkP03 As System.Windows.Forms.CheckBox
	Public WithEvents chkP02 As System.Windows.Forms.CheckBox
	Public WithEvents chkP01 As System.Windows.Forms.CheckBox
	'注意: 以下のプロシージャは Windows Form デザイナーで必要です。
	'Windows Form デザイナーを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.chkP10 = New System.Windows.Forms.CheckBox()
        Me.chkP09 = New System.Windows.Forms.CheckBox()
        Me.chkP08 = New System.Windows.Forms.CheckBox()
        Me.chkP07 = New System.Windows.Forms.CheckBox()
        Me.chkP06 = New System.Windows.Forms.CheckBox()
        Me.chkP05 = New System.Windows.Forms.CheckBox()
        Me.chkP04 = New System.Windows.Forms.CheckBox()
        Me.chkP03 = New System.Windows.Forms.CheckBox()
        Me.chkP02 = New System.Windows.Forms.CheckBox()
        Me.chkP01 = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(105, 66)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(87, 41)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "キャンセル"
        '
        'btnOK
        '
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(105, 16)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(87, 41)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        '
        'chkP10
        '
        Me.chkP10.AutoSize = True
        Me.chkP10.Location = New System.Drawing.Point(21, 195)
        Me.chkP10.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP10.Name = "chkP10"
        Me.chkP10.Size = New System.Drawing.Size(64, 19)
        Me.chkP10.TabIndex = 9
        Me.chkP10.Tag = "10"
        Me.chkP10.Text = "問１０"
        '
        'chkP09
        '
        Me.chkP09.AutoSize = True
        Me.chkP09.Location = New System.Drawing.Point(21, 175)
        Me.chkP09.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP09.Name = "chkP09"
        Me.chkP09.Size = New System.Drawing.Size(54, 19)
        Me.chkP09.TabIndex = 8
        Me.chkP09.Tag = "9"
        Me.chkP09.Text = "問９"
        '
        'chkP08
        '
        Me.chkP08.AutoSize = True
        Me.chkP08.Location = New System.Drawing.Point(21, 155)
        Me.chkP08.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP08.Name = "chkP08"
        Me.chkP08.Size = New System.Drawing.Size(54, 19)
        Me.chkP08.TabIndex = 7
        Me.chkP08.Tag = "8"
        Me.chkP08.Text = "問８"
        '
        'chkP07
        '
        Me.chkP07.AutoSize = True
        Me.chkP07.Location = New System.Drawing.Point(21, 135)
        Me.chkP07.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP07.Name = "chkP07"
        Me.chkP07.Size = New System.Drawing.Size(54, 19)
        Me.chkP07.TabIndex = 6
        Me.chkP07.Tag = "7"
        Me.chkP07.Text = "問７"
        '
        'chkP06
        '
        Me.chkP06.AutoSize = True
        Me.chkP06.Location = New System.Drawing.Point(21, 115)
        Me.chkP06.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP06.Name = "chkP06"
        Me.chkP06.Size = New System.Drawing.Size(54, 19)
        Me.chkP06.TabIndex = 5
        Me.chkP06.Tag = "6"
        Me.chkP06.Text = "問６"
        '
        'chkP05
        '
        Me.chkP05.AutoSize = True
        Me.chkP05.Location = New System.Drawing.Point(21, 95)
        Me.chkP05.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP05.Name = "chkP05"
        Me.chkP05.Size = New System.Drawing.Size(54, 19)
        Me.chkP05.TabIndex = 4
        Me.chkP05.Tag = "5"
        Me.chkP05.Text = "問５"
        '
        'chkP04
        '
        Me.chkP04.AutoSize = True
        Me.chkP04.Location = New System.Drawing.Point(21, 75)
        Me.chkP04.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP04.Name = "chkP04"
        Me.chkP04.Size = New System.Drawing.Size(54, 19)
        Me.chkP04.TabIndex = 3
        Me.chkP04.Tag = "4"
        Me.chkP04.Text = "問４"
        '
        'chkP03
        '
        Me.chkP03.AutoSize = True
        Me.chkP03.Location = New System.Drawing.Point(21, 55)
        Me.chkP03.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP03.Name = "chkP03"
        Me.chkP03.Size = New System.Drawing.Size(54, 19)
        Me.chkP03.TabIndex = 2
        Me.chkP03.Tag = "3"
        Me.chkP03.Text = "問３"
        '
        'chkP02
        '
        Me.chkP02.AutoSize = True
        Me.chkP02.Location = New System.Drawing.Point(21, 36)
        Me.chkP02.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP02.Name = "chkP02"
        Me.chkP02.Size = New System.Drawing.Size(54, 19)
        Me.chkP02.TabIndex = 1
        Me.chkP02.Tag = "2"
        Me.chkP02.Text = "問２"
        '
        'chkP01
        '
        Me.chkP01.AutoSize = True
        Me.chkP01.Location = New System.Drawing.Point(21, 15)
        Me.chkP01.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkP01.Name = "chkP01"
        Me.chkP01.Size = New System.Drawing.Size(54, 19)
        Me.chkP01.TabIndex = 0
        Me.chkP01.Tag = "1"
        Me.chkP01.Text = "問１"
        '
        'FormSelectPNo
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(217, 224)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.chkP10)
        Me.Controls.Add(Me.chkP09)
        Me.Controls.Add(Me.chkP08)
        Me.Controls.Add(Me.chkP07)
        Me.Controls.Add(Me.chkP06)
        Me.Controls.Add(Me.chkP05)
        Me.Controls.Add(Me.chkP04)
        Me.Controls.Add(Me.chkP03)
        Me.Controls.Add(Me.chkP02)
        Me.Controls.Add(Me.chkP01)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSelectPNo"
        Me.Text = "繰り下げ"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
