Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class FormSetDisplay
#Region "Windows フォーム デザイナで生成されたコード "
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
    Public WithEvents txtHeight As System.Windows.Forms.TextBox
    Public WithEvents txtWidth As System.Windows.Forms.TextBox
    Public WithEvents lblHeight As System.Windows.Forms.Label
    Public WithEvents lblWidth As System.Windows.Forms.Label
    Public WithEvents grpDisplaySize As System.Windows.Forms.GroupBox
    Public WithEvents txtFontSize As System.Windows.Forms.TextBox
    Public WithEvents lblFontSize As System.Windows.Forms.Label
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Public WithEvents btnOK As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.grpDisplaySize = New System.Windows.Forms.GroupBox()
        Me.txtHeight = New System.Windows.Forms.TextBox()
        Me.txtWidth = New System.Windows.Forms.TextBox()
        Me.lblHeight = New System.Windows.Forms.Label()
        Me.lblWidth = New System.Windows.Forms.Label()
        Me.txtFontSize = New System.Windows.Forms.TextBox()
        Me.lblFontSize = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.grpMargin = New System.Windows.Forms.GroupBox()
        Me.txtMarginRight = New System.Windows.Forms.TextBox()
        Me.txtMarginLeft = New System.Windows.Forms.TextBox()
        Me.txtMarginBottom = New System.Windows.Forms.TextBox()
        Me.txtMarginTop = New System.Windows.Forms.TextBox()
        Me.lblMarginRight = New System.Windows.Forms.Label()
        Me.lblMarginLeft = New System.Windows.Forms.Label()
        Me.lblMarginBottom = New System.Windows.Forms.Label()
        Me.lblMarginTop = New System.Windows.Forms.Label()
        Me.grpDisplaySize.SuspendLayout()
        Me.grpMargin.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpDisplaySize
        '
        Me.grpDisplaySize.Controls.Add(Me.txtHeight)
        Me.grpDisplaySize.Controls.Add(Me.txtWidth)
        Me.grpDisplaySize.Controls.Add(Me.lblHeight)
        Me.grpDisplaySize.Controls.Add(Me.lblWidth)
        Me.grpDisplaySize.Location = New System.Drawing.Point(9, 9)
        Me.grpDisplaySize.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpDisplaySize.Name = "grpDisplaySize"
        Me.grpDisplaySize.Padding = New System.Windows.Forms.Padding(0)
        Me.grpDisplaySize.Size = New System.Drawing.Size(184, 112)
        Me.grpDisplaySize.TabIndex = 0
        Me.grpDisplaySize.TabStop = False
        Me.grpDisplaySize.Text = "表示領域(㎜)"
        '
        'txtHeight
        '
        Me.txtHeight.AcceptsReturn = True
        Me.txtHeight.Location = New System.Drawing.Point(64, 65)
        Me.txtHeight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtHeight.MaxLength = 4
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(92, 22)
        Me.txtHeight.TabIndex = 1
        '
        'txtWidth
        '
        Me.txtWidth.AcceptsReturn = True
        Me.txtWidth.Location = New System.Drawing.Point(64, 28)
        Me.txtWidth.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtWidth.MaxLength = 4
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(92, 22)
        Me.txtWidth.TabIndex = 0
        '
        'lblHeight
        '
        Me.lblHeight.AutoSize = True
        Me.lblHeight.Location = New System.Drawing.Point(19, 65)
        Me.lblHeight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblHeight.Name = "lblHeight"
        Me.lblHeight.Size = New System.Drawing.Size(22, 15)
        Me.lblHeight.TabIndex = 21
        Me.lblHeight.Text = "縦"
        '
        'lblWidth
        '
        Me.lblWidth.AutoSize = True
        Me.lblWidth.Location = New System.Drawing.Point(19, 28)
        Me.lblWidth.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblWidth.Name = "lblWidth"
        Me.lblWidth.Size = New System.Drawing.Size(22, 15)
        Me.lblWidth.TabIndex = 22
        Me.lblWidth.Text = "横"
        '
        'txtFontSize
        '
        Me.txtFontSize.AcceptsReturn = True
        Me.txtFontSize.Location = New System.Drawing.Point(100, 179)
        Me.txtFontSize.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFontSize.MaxLength = 3
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.Size = New System.Drawing.Size(92, 22)
        Me.txtFontSize.TabIndex = 2
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(16, 181)
        Me.lblFontSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(72, 15)
        Me.lblFontSize.TabIndex = 16
        Me.lblFontSize.Text = "文字サイズ"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(319, 229)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(92, 38)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(193, 229)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(92, 38)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'grpMargin
        '
        Me.grpMargin.Controls.Add(Me.txtMarginRight)
        Me.grpMargin.Controls.Add(Me.txtMarginLeft)
        Me.grpMargin.Controls.Add(Me.txtMarginBottom)
        Me.grpMargin.Controls.Add(Me.txtMarginTop)
        Me.grpMargin.Controls.Add(Me.lblMarginRight)
        Me.grpMargin.Controls.Add(Me.lblMarginLeft)
        Me.grpMargin.Controls.Add(Me.lblMarginBottom)
        Me.grpMargin.Controls.Add(Me.lblMarginTop)
        Me.grpMargin.Location = New System.Drawing.Point(241, 9)
        Me.grpMargin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpMargin.Name = "grpMargin"
        Me.grpMargin.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpMargin.Size = New System.Drawing.Size(169, 158)
        Me.grpMargin.TabIndex = 1
        Me.grpMargin.TabStop = False
        Me.grpMargin.Text = "余白(㎜)"
        '
        'txtMarginRight
        '
        Me.txtMarginRight.Location = New System.Drawing.Point(81, 118)
        Me.txtMarginRight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginRight.MaxLength = 3
        Me.txtMarginRight.Name = "txtMarginRight"
        Me.txtMarginRight.Size = New System.Drawing.Size(51, 22)
        Me.txtMarginRight.TabIndex = 3
        '
        'txtMarginLeft
        '
        Me.txtMarginLeft.Location = New System.Drawing.Point(81, 86)
        Me.txtMarginLeft.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginLeft.MaxLength = 3
        Me.txtMarginLeft.Name = "txtMarginLeft"
        Me.txtMarginLeft.Size = New System.Drawing.Size(51, 22)
        Me.txtMarginLeft.TabIndex = 2
        '
        'txtMarginBottom
        '
        Me.txtMarginBottom.Location = New System.Drawing.Point(81, 55)
        Me.txtMarginBottom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginBottom.MaxLength = 3
        Me.txtMarginBottom.Name = "txtMarginBottom"
        Me.txtMarginBottom.Size = New System.Drawing.Size(51, 22)
        Me.txtMarginBottom.TabIndex = 1
        '
        'txtMarginTop
        '
        Me.txtMarginTop.Location = New System.Drawing.Point(81, 22)
        Me.txtMarginTop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginTop.MaxLength = 3
        Me.txtMarginTop.Name = "txtMarginTop"
        Me.txtMarginTop.Size = New System.Drawing.Size(51, 22)
        Me.txtMarginTop.TabIndex = 0
        '
        'lblMarginRight
        '
        Me.lblMarginRight.AutoSize = True
        Me.lblMarginRight.Location = New System.Drawing.Point(19, 121)
        Me.lblMarginRight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginRight.Name = "lblMarginRight"
        Me.lblMarginRight.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginRight.TabIndex = 3
        Me.lblMarginRight.Text = "右端"
        '
        'lblMarginLeft
        '
        Me.lblMarginLeft.AutoSize = True
        Me.lblMarginLeft.Location = New System.Drawing.Point(19, 90)
        Me.lblMarginLeft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginLeft.Name = "lblMarginLeft"
        Me.lblMarginLeft.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginLeft.TabIndex = 2
        Me.lblMarginLeft.Text = "左端"
        '
        'lblMarginBottom
        '
        Me.lblMarginBottom.AutoSize = True
        Me.lblMarginBottom.Location = New System.Drawing.Point(19, 59)
        Me.lblMarginBottom.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginBottom.Name = "lblMarginBottom"
        Me.lblMarginBottom.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginBottom.TabIndex = 1
        Me.lblMarginBottom.Text = "下端"
        '
        'lblMarginTop
        '
        Me.lblMarginTop.AutoSize = True
        Me.lblMarginTop.Location = New System.Drawing.Point(19, 26)
        Me.lblMarginTop.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginTop.Name = "lblMarginTop"
        Me.lblMarginTop.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginTop.TabIndex = 0
        Me.lblMarginTop.Text = "上端"
        '
        'FormSetDisplay
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(441, 290)
        Me.Controls.Add(Me.grpMargin)
        Me.Controls.Add(Me.lblFontSize)
        Me.Controls.Add(Me.txtFontSize)
        Me.Controls.Add(Me.grpDisplaySize)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormSetDisplay"
        Me.Text = "数式画面の設定"
        Me.grpDisplaySize.ResumeLayout(False)
        Me.grpDisplaySize.PerformLayout()
        Me.grpMargin.ResumeLayout(False)
        Me.grpMargin.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpMargin As System.Windows.Forms.GroupBox
    Friend WithEvents txtMarginRight As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginLeft As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginBottom As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginTop As System.Windows.Forms.TextBox
    Friend WithEvents lblMarginRight As System.Windows.Forms.Label
    Friend WithEvents lblMarginLeft As System.Windows.Forms.Label
    Friend WithEvents lblMarginBottom As System.Windows.Forms.Label
    Friend WithEvents lblMarginTop As System.Windows.Forms.Label
#End Region 
End Class
