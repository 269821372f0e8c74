<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSetPaper
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents txtFontSize As System.Windows.Forms.TextBox
	Public WithEvents lblFontSize As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSetPaper))
    Me.txtFontSize = New System.Windows.Forms.TextBox
    Me.lblFontSize = New System.Windows.Forms.Label
    Me.grpPaper = New System.Windows.Forms.GroupBox
    Me.cmbPaperSize = New System.Windows.Forms.ComboBox
    Me.lblPaperSize = New System.Windows.Forms.Label
    Me.grpOri = New System.Windows.Forms.GroupBox
    Me.OptionLand = New System.Windows.Forms.RadioButton
    Me.OptionPort = New System.Windows.Forms.RadioButton
    Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
    Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
    Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
    Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
    Me.btnPrinter = New System.Windows.Forms.Button
    Me.btnPreview = New System.Windows.Forms.Button
    Me.btnPrint = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.grpMargin = New System.Windows.Forms.GroupBox
    Me.txtMarginRight = New System.Windows.Forms.TextBox
    Me.txtMarginLeft = New System.Windows.Forms.TextBox
    Me.txtMarginBottom = New System.Windows.Forms.TextBox
    Me.txtMarginTop = New System.Windows.Forms.TextBox
    Me.lblMarginRight = New System.Windows.Forms.Label
    Me.lblMarginLeft = New System.Windows.Forms.Label
    Me.lblMarginBottom = New System.Windows.Forms.Label
    Me.lblMarginTop = New System.Windows.Forms.Label
    Me.lblPrinterName = New System.Windows.Forms.Label
    Me.cmbPrinterName = New System.Windows.Forms.ComboBox
    Me.grpPaper.SuspendLayout()
    Me.grpOri.SuspendLayout()
    Me.grpMargin.SuspendLayout()
    Me.SuspendLayout()
    '
    'txtFontSize
    '
    Me.txtFontSize.AcceptsReturn = True
    Me.txtFontSize.Location = New System.Drawing.Point(82, 207)
    Me.txtFontSize.MaxLength = 2
    Me.txtFontSize.Name = "txtFontSize"
    Me.txtFontSize.Size = New System.Drawing.Size(70, 19)
    Me.txtFontSize.TabIndex = 3
    '
    'lblFontSize
    '
    Me.lblFontSize.Location = New System.Drawing.Point(10, 210)
    Me.lblFontSize.Name = "lblFontSize"
    Me.lblFontSize.Size = New System.Drawing.Size(61, 17)
    Me.lblFontSize.TabIndex = 12
    Me.lblFontSize.Text = "文字サイズ"
    '
    'grpPaper
    '
    Me.grpPaper.Controls.Add(Me.cmbPaperSize)
    Me.grpPaper.Controls.Add(Me.lblPaperSize)
    Me.grpPaper.Controls.Add(Me.grpOri)
    Me.grpPaper.Location = New System.Drawing.Point(12, 62)
    Me.grpPaper.Name = "grpPaper"
    Me.grpPaper.Size = New System.Drawing.Size(214, 127)
    Me.grpPaper.TabIndex = 1
    Me.grpPaper.TabStop = False
    Me.grpPaper.Text = "用紙"
    '
    'cmbPaperSize
    '
    Me.cmbPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbPaperSize.FormattingEnabled = True
    Me.cmbPaperSize.Location = New System.Drawing.Point(59, 22)
    Me.cmbPaperSize.Name = "cmbPaperSize"
    Me.cmbPaperSize.Size = New System.Drawing.Size(141, 20)
    Me.cmbPaperSize.TabIndex = 0
    '
    'lblPaperSize
    '
    Me.lblPaperSize.AutoSize = True
    Me.lblPaperSize.Location = New System.Drawing.Point(19, 26)
    Me.lblPaperSize.Name = "lblPaperSize"
    Me.lblPaperSize.Size = New System.Drawing.Size(34, 12)
    Me.lblPaperSize.TabIndex = 1
    Me.lblPaperSize.Text = "サイズ"
    '
    'grpOri
    '
    Me.grpOri.Controls.Add(Me.OptionLand)
    Me.grpOri.Controls.Add(Me.OptionPort)
    Me.grpOri.Location = New System.Drawing.Point(21, 64)
    Me.grpOri.Name = "grpOri"
    Me.grpOri.Size = New System.Drawing.Size(179, 46)
    Me.grpOri.TabIndex = 1
    Me.grpOri.TabStop = False
    Me.grpOri.Text = "向き"
    '
    'OptionLand
    '
    Me.OptionLand.AutoSize = True
    Me.OptionLand.Location = New System.Drawing.Point(113, 17)
    Me.OptionLand.Name = "OptionLand"
    Me.OptionLand.Size = New System.Drawing.Size(35, 16)
    Me.OptionLand.TabIndex = 1
    Me.OptionLand.TabStop = True
    Me.OptionLand.Text = "横"
    Me.OptionLand.UseVisualStyleBackColor = True
    '
    'OptionPort
    '
    Me.OptionPort.AutoSize = True
    Me.OptionPort.Location = New System.Drawing.Point(38, 17)
    Me.OptionPort.Name = "OptionPort"
    Me.OptionPort.Size = New System.Drawing.Size(35, 16)
    Me.OptionPort.TabIndex = 0
    Me.OptionPort.TabStop = True
    Me.OptionPort.Text = "縦"
    Me.OptionPort.UseVisualStyleBackColor = True
    '
    'PrintDocument1
    '
    '
    'PageSetupDialog1
    '
    '
    'PrintDialog1
    '
    Me.PrintDialog1.UseEXDialog = True
    '
    'PrintPreviewDialog1
    '
    Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
    Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
    Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
    Me.PrintPreviewDialog1.Enabled = True
    Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
    Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
    Me.PrintPreviewDialog1.Visible = False
    '
    'btnPrinter
    '
    Me.btnPrinter.Location = New System.Drawing.Point(12, 256)
    Me.btnPrinter.Name = "btnPrinter"
    Me.btnPrinter.Size = New System.Drawing.Size(85, 24)
    Me.btnPrinter.TabIndex = 4
    Me.btnPrinter.Text = "詳細設定印刷"
    Me.btnPrinter.UseVisualStyleBackColor = False
    '
    'btnPreview
    '
    Me.btnPreview.Location = New System.Drawing.Point(115, 244)
    Me.btnPreview.Name = "btnPreview"
    Me.btnPreview.Size = New System.Drawing.Size(83, 36)
    Me.btnPreview.TabIndex = 5
    Me.btnPreview.Text = "印刷プレビュー"
    Me.btnPreview.UseVisualStyleBackColor = False
    '
    'btnPrint
    '
    Me.btnPrint.Location = New System.Drawing.Point(210, 244)
    Me.btnPrint.Name = "btnPrint"
    Me.btnPrint.Size = New System.Drawing.Size(83, 36)
    Me.btnPrint.TabIndex = 6
    Me.btnPrint.Text = "印刷"
    Me.btnPrint.UseVisualStyleBackColor = False
    '
    'btnCancel
    '
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Location = New System.Drawing.Point(305, 244)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(83, 36)
    Me.btnCancel.TabIndex = 7
    Me.btnCancel.Text = "キャンセル"
    Me.btnCancel.UseVisualStyleBackColor = False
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
    Me.grpMargin.Location = New System.Drawing.Point(246, 63)
    Me.grpMargin.Name = "grpMargin"
    Me.grpMargin.Size = New System.Drawing.Size(142, 126)
    Me.grpMargin.TabIndex = 2
    Me.grpMargin.TabStop = False
    Me.grpMargin.Text = "余白(㎜)"
    '
    'txtMarginRight
    '
    Me.txtMarginRight.Location = New System.Drawing.Point(65, 94)
    Me.txtMarginRight.MaxLength = 3
    Me.txtMarginRight.Name = "txtMarginRight"
    Me.txtMarginRight.Size = New System.Drawing.Size(45, 19)
    Me.txtMarginRight.TabIndex = 3
    '
    'txtMarginLeft
    '
    Me.txtMarginLeft.Location = New System.Drawing.Point(65, 69)
    Me.txtMarginLeft.MaxLength = 3
    Me.txtMarginLeft.Name = "txtMarginLeft"
    Me.txtMarginLeft.Size = New System.Drawing.Size(45, 19)
    Me.txtMarginLeft.TabIndex = 2
    '
    'txtMarginBottom
    '
    Me.txtMarginBottom.Location = New System.Drawing.Point(65, 44)
    Me.txtMarginBottom.MaxLength = 3
    Me.txtMarginBottom.Name = "txtMarginBottom"
    Me.txtMarginBottom.Size = New System.Drawing.Size(45, 19)
    Me.txtMarginBottom.TabIndex = 1
    '
    'txtMarginTop
    '
    Me.txtMarginTop.Location = New System.Drawing.Point(65, 18)
    Me.txtMarginTop.MaxLength = 3
    Me.txtMarginTop.Name = "txtMarginTop"
    Me.txtMarginTop.Size = New System.Drawing.Size(45, 19)
    Me.txtMarginTop.TabIndex = 0
    '
    'lblMarginRight
    '
    Me.lblMarginRight.AutoSize = True
    Me.lblMarginRight.Location = New System.Drawing.Point(20, 97)
    Me.lblMarginRight.Name = "lblMarginRight"
    Me.lblMarginRight.Size = New System.Drawing.Size(29, 12)
    Me.lblMarginRight.TabIndex = 3
    Me.lblMarginRight.Text = "右端"
    '
    'lblMarginLeft
    '
    Me.lblMarginLeft.AutoSize = True
    Me.lblMarginLeft.Location = New System.Drawing.Point(20, 72)
    Me.lblMarginLeft.Name = "lblMarginLeft"
    Me.lblMarginLeft.Size = New System.Drawing.Size(29, 12)
    Me.lblMarginLeft.TabIndex = 2
    Me.lblMarginLeft.Text = "左端"
    '
    'lblMarginBottom
    '
    Me.lblMarginBottom.AutoSize = True
    Me.lblMarginBottom.Location = New System.Drawing.Point(20, 47)
    Me.lblMarginBottom.Name = "lblMarginBottom"
    Me.lblMarginBottom.Size = New System.Drawing.Size(29, 12)
    Me.lblMarginBottom.TabIndex = 1
    Me.lblMarginBottom.Text = "下端"
    '
    'lblMarginTop
    '
    Me.lblMarginTop.AutoSize = True
    Me.lblMarginTop.Location = New System.Drawing.Point(20, 21)
    Me.lblMarginTop.Name = "lblMarginTop"
    Me.lblMarginTop.Size = New System.Drawing.Size(29, 12)
    Me.lblMarginTop.TabIndex = 0
    Me.lblMarginTop.Text = "上端"
    '
    'lblPrinterName
    '
    Me.lblPrinterName.AutoSize = True
    Me.lblPrinterName.Location = New System.Drawing.Point(12, 21)
    Me.lblPrinterName.Name = "lblPrinterName"
    Me.lblPrinterName.Size = New System.Drawing.Size(60, 12)
    Me.lblPrinterName.TabIndex = 40
    Me.lblPrinterName.Text = "プリンター名"
    '
    'cmbPrinterName
    '
    Me.cmbPrinterName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbPrinterName.FormattingEnabled = True
    Me.cmbPrinterName.Location = New System.Drawing.Point(82, 18)
    Me.cmbPrinterName.Name = "cmbPrinterName"
    Me.cmbPrinterName.Size = New System.Drawing.Size(257, 20)
    Me.cmbPrinterName.Sorted = True
    Me.cmbPrinterName.TabIndex = 0
    '
    'FormSetPaper
    '
    Me.AcceptButton = Me.btnPrint
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(410, 296)
    Me.Controls.Add(Me.cmbPrinterName)
    Me.Controls.Add(Me.lblPrinterName)
    Me.Controls.Add(Me.grpMargin)
    Me.Controls.Add(Me.txtFontSize)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.lblFontSize)
    Me.Controls.Add(Me.btnPrint)
    Me.Controls.Add(Me.btnPreview)
    Me.Controls.Add(Me.btnPrinter)
    Me.Controls.Add(Me.grpPaper)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.KeyPreview = True
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "FormSetPaper"
    Me.Text = "印刷スタイルの設定"
    Me.grpPaper.ResumeLayout(False)
    Me.grpPaper.PerformLayout()
    Me.grpOri.ResumeLayout(False)
    Me.grpOri.PerformLayout()
    Me.grpMargin.ResumeLayout(False)
    Me.grpMargin.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents grpPaper As System.Windows.Forms.GroupBox
  Friend WithEvents cmbPaperSize As System.Windows.Forms.ComboBox
  Friend WithEvents lblPaperSize As System.Windows.Forms.Label
  Friend WithEvents grpOri As System.Windows.Forms.GroupBox
  Friend WithEvents OptionLand As System.Windows.Forms.RadioButton
  Friend WithEvents OptionPort As System.Windows.Forms.RadioButton
  Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
  Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
  Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
  Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
  Public WithEvents btnPrinter As System.Windows.Forms.Button
  Public WithEvents btnPreview As System.Windows.Forms.Button
  Public WithEvents btnPrint As System.Windows.Forms.Button
  Public WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents grpMargin As System.Windows.Forms.GroupBox
  Friend WithEvents txtMarginRight As System.Windows.Forms.TextBox
  Friend WithEvents txtMarginLeft As System.Windows.Forms.TextBox
  Friend WithEvents txtMarginBottom As System.Windows.Forms.TextBox
  Friend WithEvents txtMarginTop As System.Windows.Forms.TextBox
  Friend WithEvents lblMarginRight As System.Windows.Forms.Label
  Friend WithEvents lblMarginLeft As System.Windows.Forms.Label
  Friend WithEvents lblMarginBottom As System.Windows.Forms.Label
  Friend WithEvents lblMarginTop As System.Windows.Forms.Label
  Friend WithEvents lblPrinterName As System.Windows.Forms.Label
  Friend WithEvents cmbPrinterName As System.Windows.Forms.ComboBox
#End Region 
End Class
