<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPrintCond
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "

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
	Public WithEvents txtMarginMiddle As System.Windows.Forms.TextBox
    Public WithEvents txtFontSize As System.Windows.Forms.TextBox
    Public WithEvents lblFontSize As System.Windows.Forms.Label
    Public WithEvents btnStyleName As System.Windows.Forms.Button
    Public WithEvents cmbStyleName As System.Windows.Forms.ComboBox
    Public WithEvents txtColN As System.Windows.Forms.TextBox
    Public WithEvents lblMarginMiddle As System.Windows.Forms.Label
    Public WithEvents lblColN As System.Windows.Forms.Label
    Public WithEvents grpPrintStyle As System.Windows.Forms.GroupBox
    Public WithEvents chkProNo As System.Windows.Forms.CheckBox
    Public WithEvents chkRatio As System.Windows.Forms.CheckBox
    Public WithEvents chkSol As System.Windows.Forms.CheckBox
    Public WithEvents chkHint As System.Windows.Forms.CheckBox
    Public WithEvents chkAns As System.Windows.Forms.CheckBox
    Public WithEvents chkPro As System.Windows.Forms.CheckBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormPrintCond))
        Me.grpPrintStyle = New System.Windows.Forms.GroupBox
        Me.lblStyleName = New System.Windows.Forms.Label
        Me.btnSave = New System.Windows.Forms.Button
        Me.txtFontSize = New System.Windows.Forms.TextBox
        Me.grpMargin = New System.Windows.Forms.GroupBox
        Me.txtMarginRight = New System.Windows.Forms.TextBox
        Me.txtMarginLeft = New System.Windows.Forms.TextBox
        Me.txtMarginBottom = New System.Windows.Forms.TextBox
        Me.txtMarginTop = New System.Windows.Forms.TextBox
        Me.lblMarginRight = New System.Windows.Forms.Label
        Me.lblMarginLeft = New System.Windows.Forms.Label
        Me.lblMarginBottom = New System.Windows.Forms.Label
        Me.lblMarginTop = New System.Windows.Forms.Label
        Me.lblFontSize = New System.Windows.Forms.Label
        Me.grpPaper = New System.Windows.Forms.GroupBox
        Me.cmbPaperSize = New System.Windows.Forms.ComboBox
        Me.lblPaperSize = New System.Windows.Forms.Label
        Me.grpOri = New System.Windows.Forms.GroupBox
        Me.OptionLand = New System.Windows.Forms.RadioButton
        Me.OptionPort = New System.Windows.Forms.RadioButton
        Me.txtMarginMiddle = New System.Windows.Forms.TextBox
        Me.btnStyleName = New System.Windows.Forms.Button
        Me.cmbStyleName = New System.Windows.Forms.ComboBox
        Me.txtColN = New System.Windows.Forms.TextBox
        Me.lblMarginMiddle = New System.Windows.Forms.Label
        Me.lblColN = New System.Windows.Forms.Label
        Me.chkProNo = New System.Windows.Forms.CheckBox
        Me.chkRatio = New System.Windows.Forms.CheckBox
        Me.chkSol = New System.Windows.Forms.CheckBox
        Me.chkHint = New System.Windows.Forms.CheckBox
        Me.chkAns = New System.Windows.Forms.CheckBox
        Me.chkPro = New System.Windows.Forms.CheckBox
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.btnPrinter = New System.Windows.Forms.Button
        Me.btnPreview = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
        Me.lstSort = New System.Windows.Forms.ListBox
        Me.btnSortUp = New System.Windows.Forms.Button
        Me.btnSortDown = New System.Windows.Forms.Button
        Me.chkSort = New System.Windows.Forms.CheckBox
        Me.cmbPrinterName = New System.Windows.Forms.ComboBox
        Me.grpPrint = New System.Windows.Forms.GroupBox
        Me.grpOrder = New System.Windows.Forms.GroupBox
        Me.lblPrinterName = New System.Windows.Forms.Label
        Me.chkNewPro = New System.Windows.Forms.CheckBox
        Me.grpPrintStyle.SuspendLayout()
        Me.grpMargin.SuspendLayout()
        Me.grpPaper.SuspendLayout()
        Me.grpOri.SuspendLayout()
        Me.grpPrint.SuspendLayout()
        Me.grpOrder.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpPrintStyle
        '
        Me.grpPrintStyle.Controls.Add(Me.lblStyleName)
        Me.grpPrintStyle.Controls.Add(Me.btnSave)
        Me.grpPrintStyle.Controls.Add(Me.txtFontSize)
        Me.grpPrintStyle.Controls.Add(Me.grpMargin)
        Me.grpPrintStyle.Controls.Add(Me.lblFontSize)
        Me.grpPrintStyle.Controls.Add(Me.grpPaper)
        Me.grpPrintStyle.Controls.Add(Me.txtMarginMiddle)
        Me.grpPrintStyle.Controls.Add(Me.btnStyleName)
        Me.grpPrintStyle.Controls.Add(Me.cmbStyleName)
        Me.grpPrintStyle.Controls.Add(Me.txtColN)
        Me.grpPrintStyle.Controls.Add(Me.lblMarginMiddle)
        Me.grpPrintStyle.Controls.Add(Me.lblColN)
        Me.grpPrintStyle.Location = New System.Drawing.Point(247, 55)
        Me.grpPrintStyle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpPrintStyle.Name = "grpPrintStyle"
        Me.grpPrintStyle.Padding = New System.Windows.Forms.Padding(0)
        Me.grpPrintStyle.Size = New System.Drawing.Size(511, 376)
        Me.grpPrintStyle.TabIndex = 5
        Me.grpPrintStyle.TabStop = False
        Me.grpPrintStyle.Text = "用紙スタイル"
        '
        'lblStyleName
        '
        Me.lblStyleName.AutoSize = True
        Me.lblStyleName.Location = New System.Drawing.Point(19, 36)
        Me.lblStyleName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStyleName.Name = "lblStyleName"
        Me.lblStyleName.Size = New System.Drawing.Size(96, 15)
        Me.lblStyleName.TabIndex = 31
        Me.lblStyleName.Text = "用紙スタイル名"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(372, 310)
        Me.btnSave.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(119, 41)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "保存"
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'txtFontSize
        '
        Me.txtFontSize.AcceptsReturn = True
        Me.txtFontSize.Location = New System.Drawing.Point(111, 328)
        Me.txtFontSize.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtFontSize.MaxLength = 3
        Me.txtFontSize.Name = "txtFontSize"
        Me.txtFontSize.Size = New System.Drawing.Size(59, 22)
        Me.txtFontSize.TabIndex = 6
        Me.txtFontSize.Tag = "8"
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
        Me.grpMargin.Location = New System.Drawing.Point(311, 90)
        Me.grpMargin.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpMargin.Name = "grpMargin"
        Me.grpMargin.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpMargin.Size = New System.Drawing.Size(180, 159)
        Me.grpMargin.TabIndex = 3
        Me.grpMargin.TabStop = False
        Me.grpMargin.Text = "余白(㎜)"
        '
        'txtMarginRight
        '
        Me.txtMarginRight.Location = New System.Drawing.Point(89, 116)
        Me.txtMarginRight.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginRight.MaxLength = 3
        Me.txtMarginRight.Name = "txtMarginRight"
        Me.txtMarginRight.Size = New System.Drawing.Size(59, 22)
        Me.txtMarginRight.TabIndex = 7
        Me.txtMarginRight.Tag = "4"
        '
        'txtMarginLeft
        '
        Me.txtMarginLeft.Location = New System.Drawing.Point(89, 85)
        Me.txtMarginLeft.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginLeft.MaxLength = 3
        Me.txtMarginLeft.Name = "txtMarginLeft"
        Me.txtMarginLeft.Size = New System.Drawing.Size(59, 22)
        Me.txtMarginLeft.TabIndex = 6
        Me.txtMarginLeft.Tag = "3"
        '
        'txtMarginBottom
        '
        Me.txtMarginBottom.Location = New System.Drawing.Point(89, 54)
        Me.txtMarginBottom.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginBottom.MaxLength = 3
        Me.txtMarginBottom.Name = "txtMarginBottom"
        Me.txtMarginBottom.Size = New System.Drawing.Size(59, 22)
        Me.txtMarginBottom.TabIndex = 5
        Me.txtMarginBottom.Tag = "2"
        '
        'txtMarginTop
        '
        Me.txtMarginTop.Location = New System.Drawing.Point(89, 22)
        Me.txtMarginTop.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginTop.MaxLength = 3
        Me.txtMarginTop.Name = "txtMarginTop"
        Me.txtMarginTop.Size = New System.Drawing.Size(59, 22)
        Me.txtMarginTop.TabIndex = 4
        Me.txtMarginTop.Tag = "1"
        '
        'lblMarginRight
        '
        Me.lblMarginRight.AutoSize = True
        Me.lblMarginRight.Location = New System.Drawing.Point(19, 119)
        Me.lblMarginRight.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginRight.Name = "lblMarginRight"
        Me.lblMarginRight.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginRight.TabIndex = 3
        Me.lblMarginRight.Text = "右端"
        '
        'lblMarginLeft
        '
        Me.lblMarginLeft.AutoSize = True
        Me.lblMarginLeft.Location = New System.Drawing.Point(19, 88)
        Me.lblMarginLeft.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginLeft.Name = "lblMarginLeft"
        Me.lblMarginLeft.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginLeft.TabIndex = 2
        Me.lblMarginLeft.Text = "左端"
        '
        'lblMarginBottom
        '
        Me.lblMarginBottom.AutoSize = True
        Me.lblMarginBottom.Location = New System.Drawing.Point(19, 56)
        Me.lblMarginBottom.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginBottom.Name = "lblMarginBottom"
        Me.lblMarginBottom.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginBottom.TabIndex = 1
        Me.lblMarginBottom.Text = "下端"
        '
        'lblMarginTop
        '
        Me.lblMarginTop.AutoSize = True
        Me.lblMarginTop.Location = New System.Drawing.Point(19, 25)
        Me.lblMarginTop.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginTop.Name = "lblMarginTop"
        Me.lblMarginTop.Size = New System.Drawing.Size(37, 15)
        Me.lblMarginTop.TabIndex = 0
        Me.lblMarginTop.Text = "上端"
        '
        'lblFontSize
        '
        Me.lblFontSize.AutoSize = True
        Me.lblFontSize.Location = New System.Drawing.Point(19, 330)
        Me.lblFontSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblFontSize.Name = "lblFontSize"
        Me.lblFontSize.Size = New System.Drawing.Size(72, 15)
        Me.lblFontSize.TabIndex = 28
        Me.lblFontSize.Text = "文字サイズ"
        '
        'grpPaper
        '
        Me.grpPaper.Controls.Add(Me.cmbPaperSize)
        Me.grpPaper.Controls.Add(Me.lblPaperSize)
        Me.grpPaper.Controls.Add(Me.grpOri)
        Me.grpPaper.Location = New System.Drawing.Point(21, 90)
        Me.grpPaper.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpPaper.Name = "grpPaper"
        Me.grpPaper.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpPaper.Size = New System.Drawing.Size(265, 159)
        Me.grpPaper.TabIndex = 2
        Me.grpPaper.TabStop = False
        Me.grpPaper.Text = "用紙"
        '
        'cmbPaperSize
        '
        Me.cmbPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaperSize.FormattingEnabled = True
        Me.cmbPaperSize.Location = New System.Drawing.Point(72, 22)
        Me.cmbPaperSize.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbPaperSize.Name = "cmbPaperSize"
        Me.cmbPaperSize.Size = New System.Drawing.Size(168, 23)
        Me.cmbPaperSize.TabIndex = 0
        '
        'lblPaperSize
        '
        Me.lblPaperSize.AutoSize = True
        Me.lblPaperSize.Location = New System.Drawing.Point(19, 30)
        Me.lblPaperSize.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPaperSize.Name = "lblPaperSize"
        Me.lblPaperSize.Size = New System.Drawing.Size(42, 15)
        Me.lblPaperSize.TabIndex = 1
        Me.lblPaperSize.Text = "サイズ"
        '
        'grpOri
        '
        Me.grpOri.Controls.Add(Me.OptionLand)
        Me.grpOri.Controls.Add(Me.OptionPort)
        Me.grpOri.Location = New System.Drawing.Point(21, 74)
        Me.grpOri.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOri.Name = "grpOri"
        Me.grpOri.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOri.Size = New System.Drawing.Size(220, 60)
        Me.grpOri.TabIndex = 0
        Me.grpOri.TabStop = False
        Me.grpOri.Text = "向き"
        '
        'OptionLand
        '
        Me.OptionLand.AutoSize = True
        Me.OptionLand.Location = New System.Drawing.Point(127, 22)
        Me.OptionLand.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OptionLand.Name = "OptionLand"
        Me.OptionLand.Size = New System.Drawing.Size(43, 19)
        Me.OptionLand.TabIndex = 2
        Me.OptionLand.TabStop = True
        Me.OptionLand.Text = "横"
        Me.OptionLand.UseVisualStyleBackColor = True
        '
        'OptionPort
        '
        Me.OptionPort.AutoSize = True
        Me.OptionPort.Location = New System.Drawing.Point(36, 24)
        Me.OptionPort.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.OptionPort.Name = "OptionPort"
        Me.OptionPort.Size = New System.Drawing.Size(43, 19)
        Me.OptionPort.TabIndex = 1
        Me.OptionPort.TabStop = True
        Me.OptionPort.Text = "縦"
        Me.OptionPort.UseVisualStyleBackColor = True
        '
        'txtMarginMiddle
        '
        Me.txtMarginMiddle.AcceptsReturn = True
        Me.txtMarginMiddle.Location = New System.Drawing.Point(111, 296)
        Me.txtMarginMiddle.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtMarginMiddle.MaxLength = 3
        Me.txtMarginMiddle.Name = "txtMarginMiddle"
        Me.txtMarginMiddle.Size = New System.Drawing.Size(59, 22)
        Me.txtMarginMiddle.TabIndex = 5
        Me.txtMarginMiddle.Tag = "7"
        '
        'btnStyleName
        '
        Me.btnStyleName.Location = New System.Drawing.Point(372, 28)
        Me.btnStyleName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnStyleName.Name = "btnStyleName"
        Me.btnStyleName.Size = New System.Drawing.Size(119, 34)
        Me.btnStyleName.TabIndex = 1
        Me.btnStyleName.Text = "用紙スタイル名"
        Me.btnStyleName.UseVisualStyleBackColor = False
        '
        'cmbStyleName
        '
        Me.cmbStyleName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStyleName.Location = New System.Drawing.Point(129, 32)
        Me.cmbStyleName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbStyleName.Name = "cmbStyleName"
        Me.cmbStyleName.Size = New System.Drawing.Size(215, 23)
        Me.cmbStyleName.TabIndex = 0
        '
        'txtColN
        '
        Me.txtColN.AcceptsReturn = True
        Me.txtColN.Location = New System.Drawing.Point(111, 265)
        Me.txtColN.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.txtColN.MaxLength = 3
        Me.txtColN.Name = "txtColN"
        Me.txtColN.Size = New System.Drawing.Size(59, 22)
        Me.txtColN.TabIndex = 4
        Me.txtColN.Tag = "6"
        '
        'lblMarginMiddle
        '
        Me.lblMarginMiddle.AutoSize = True
        Me.lblMarginMiddle.Location = New System.Drawing.Point(19, 299)
        Me.lblMarginMiddle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblMarginMiddle.Name = "lblMarginMiddle"
        Me.lblMarginMiddle.Size = New System.Drawing.Size(52, 15)
        Me.lblMarginMiddle.TabIndex = 30
        Me.lblMarginMiddle.Text = "中余白"
        '
        'lblColN
        '
        Me.lblColN.AutoSize = True
        Me.lblColN.Location = New System.Drawing.Point(19, 268)
        Me.lblColN.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblColN.Name = "lblColN"
        Me.lblColN.Size = New System.Drawing.Size(37, 15)
        Me.lblColN.TabIndex = 19
        Me.lblColN.Text = "段数"
        '
        'chkProNo
        '
        Me.chkProNo.AutoSize = True
        Me.chkProNo.Location = New System.Drawing.Point(32, 250)
        Me.chkProNo.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkProNo.Name = "chkProNo"
        Me.chkProNo.Size = New System.Drawing.Size(154, 19)
        Me.chkProNo.TabIndex = 2
        Me.chkProNo.Text = "問題番号を生成する"
        Me.chkProNo.UseVisualStyleBackColor = False
        '
        'chkRatio
        '
        Me.chkRatio.AutoSize = True
        Me.chkRatio.Location = New System.Drawing.Point(16, 150)
        Me.chkRatio.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkRatio.Name = "chkRatio"
        Me.chkRatio.Size = New System.Drawing.Size(105, 19)
        Me.chkRatio.TabIndex = 4
        Me.chkRatio.Text = "解答スペース"
        Me.chkRatio.UseVisualStyleBackColor = False
        '
        'chkSol
        '
        Me.chkSol.AutoSize = True
        Me.chkSol.Location = New System.Drawing.Point(16, 120)
        Me.chkSol.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSol.Name = "chkSol"
        Me.chkSol.Size = New System.Drawing.Size(59, 19)
        Me.chkSol.TabIndex = 3
        Me.chkSol.Text = "解答"
        Me.chkSol.UseVisualStyleBackColor = False
        '
        'chkHint
        '
        Me.chkHint.AutoSize = True
        Me.chkHint.Location = New System.Drawing.Point(16, 90)
        Me.chkHint.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkHint.Name = "chkHint"
        Me.chkHint.Size = New System.Drawing.Size(61, 19)
        Me.chkHint.TabIndex = 2
        Me.chkHint.Text = "ヒント"
        Me.chkHint.UseVisualStyleBackColor = False
        '
        'chkAns
        '
        Me.chkAns.AutoSize = True
        Me.chkAns.Location = New System.Drawing.Point(16, 60)
        Me.chkAns.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkAns.Name = "chkAns"
        Me.chkAns.Size = New System.Drawing.Size(56, 19)
        Me.chkAns.TabIndex = 1
        Me.chkAns.Text = "答え"
        Me.chkAns.UseVisualStyleBackColor = False
        '
        'chkPro
        '
        Me.chkPro.AutoSize = True
        Me.chkPro.Location = New System.Drawing.Point(16, 30)
        Me.chkPro.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkPro.Name = "chkPro"
        Me.chkPro.Size = New System.Drawing.Size(59, 19)
        Me.chkPro.TabIndex = 0
        Me.chkPro.Text = "問題"
        Me.chkPro.UseVisualStyleBackColor = False
        '
        'PrintDialog1
        '
        Me.PrintDialog1.UseEXDialog = True
        '
        'btnPrinter
        '
        Me.btnPrinter.Location = New System.Drawing.Point(45, 480)
        Me.btnPrinter.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnPrinter.Name = "btnPrinter"
        Me.btnPrinter.Size = New System.Drawing.Size(131, 30)
        Me.btnPrinter.TabIndex = 6
        Me.btnPrinter.Text = "詳細設定印刷"
        Me.btnPrinter.UseVisualStyleBackColor = False
        '
        'btnPreview
        '
        Me.btnPreview.Location = New System.Drawing.Point(277, 462)
        Me.btnPreview.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Size = New System.Drawing.Size(129, 48)
        Me.btnPreview.TabIndex = 7
        Me.btnPreview.Text = "印刷プレビュー"
        Me.btnPreview.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(459, 462)
        Me.btnPrint.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(129, 48)
        Me.btnPrint.TabIndex = 8
        Me.btnPrint.Text = "印刷"
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(628, 462)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(129, 48)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "キャンセル"
        Me.btnCancel.UseVisualStyleBackColor = False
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
        'lstSort
        '
        Me.lstSort.FormattingEnabled = True
        Me.lstSort.ItemHeight = 15
        Me.lstSort.Location = New System.Drawing.Point(16, 56)
        Me.lstSort.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.lstSort.Name = "lstSort"
        Me.lstSort.Size = New System.Drawing.Size(113, 64)
        Me.lstSort.TabIndex = 1
        '
        'btnSortUp
        '
        Me.btnSortUp.Location = New System.Drawing.Point(139, 56)
        Me.btnSortUp.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSortUp.Name = "btnSortUp"
        Me.btnSortUp.Size = New System.Drawing.Size(33, 29)
        Me.btnSortUp.TabIndex = 2
        Me.btnSortUp.Text = "↑"
        Me.btnSortUp.UseVisualStyleBackColor = True
        '
        'btnSortDown
        '
        Me.btnSortDown.Location = New System.Drawing.Point(139, 92)
        Me.btnSortDown.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.btnSortDown.Name = "btnSortDown"
        Me.btnSortDown.Size = New System.Drawing.Size(33, 29)
        Me.btnSortDown.TabIndex = 3
        Me.btnSortDown.Text = "↓"
        Me.btnSortDown.UseVisualStyleBackColor = True
        '
        'chkSort
        '
        Me.chkSort.AutoSize = True
        Me.chkSort.Location = New System.Drawing.Point(16, 25)
        Me.chkSort.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkSort.Name = "chkSort"
        Me.chkSort.Size = New System.Drawing.Size(154, 19)
        Me.chkSort.TabIndex = 0
        Me.chkSort.Text = "印刷順序を交換する"
        Me.chkSort.UseVisualStyleBackColor = False
        '
        'cmbPrinterName
        '
        Me.cmbPrinterName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrinterName.FormattingEnabled = True
        Me.cmbPrinterName.Location = New System.Drawing.Point(124, 14)
        Me.cmbPrinterName.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.cmbPrinterName.Name = "cmbPrinterName"
        Me.cmbPrinterName.Size = New System.Drawing.Size(375, 23)
        Me.cmbPrinterName.Sorted = True
        Me.cmbPrinterName.TabIndex = 0
        '
        'grpPrint
        '
        Me.grpPrint.Controls.Add(Me.chkPro)
        Me.grpPrint.Controls.Add(Me.chkAns)
        Me.grpPrint.Controls.Add(Me.chkHint)
        Me.grpPrint.Controls.Add(Me.chkSol)
        Me.grpPrint.Controls.Add(Me.chkRatio)
        Me.grpPrint.Location = New System.Drawing.Point(16, 55)
        Me.grpPrint.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpPrint.Name = "grpPrint"
        Me.grpPrint.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpPrint.Size = New System.Drawing.Size(211, 181)
        Me.grpPrint.TabIndex = 1
        Me.grpPrint.TabStop = False
        Me.grpPrint.Tag = ""
        Me.grpPrint.Text = "印刷対象"
        '
        'grpOrder
        '
        Me.grpOrder.Controls.Add(Me.chkSort)
        Me.grpOrder.Controls.Add(Me.lstSort)
        Me.grpOrder.Controls.Add(Me.btnSortUp)
        Me.grpOrder.Controls.Add(Me.btnSortDown)
        Me.grpOrder.Location = New System.Drawing.Point(16, 292)
        Me.grpOrder.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOrder.Name = "grpOrder"
        Me.grpOrder.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.grpOrder.Size = New System.Drawing.Size(211, 139)
        Me.grpOrder.TabIndex = 3
        Me.grpOrder.TabStop = False
        Me.grpOrder.Text = "印刷順序"
        '
        'lblPrinterName
        '
        Me.lblPrinterName.AutoSize = True
        Me.lblPrinterName.Location = New System.Drawing.Point(21, 18)
        Me.lblPrinterName.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPrinterName.Name = "lblPrinterName"
        Me.lblPrinterName.Size = New System.Drawing.Size(75, 15)
        Me.lblPrinterName.TabIndex = 39
        Me.lblPrinterName.Text = "プリンター名"
        '
        'chkNewPro
        '
        Me.chkNewPro.AutoSize = True
        Me.chkNewPro.Location = New System.Drawing.Point(32, 445)
        Me.chkNewPro.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.chkNewPro.Name = "chkNewPro"
        Me.chkNewPro.Size = New System.Drawing.Size(162, 19)
        Me.chkNewPro.TabIndex = 4
        Me.chkNewPro.Text = "新しい問題を作成する"
        Me.chkNewPro.UseVisualStyleBackColor = False
        '
        'FormPrintCond
        '
        Me.AcceptButton = Me.btnPrint
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(780, 526)
        Me.Controls.Add(Me.chkNewPro)
        Me.Controls.Add(Me.grpOrder)
        Me.Controls.Add(Me.lblPrinterName)
        Me.Controls.Add(Me.grpPrint)
        Me.Controls.Add(Me.cmbPrinterName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkProNo)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnPreview)
        Me.Controls.Add(Me.btnPrinter)
        Me.Controls.Add(Me.grpPrintStyle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPrintCond"
        Me.Text = "印刷"
        Me.grpPrintStyle.ResumeLayout(False)
        Me.grpPrintStyle.PerformLayout()
        Me.grpMargin.ResumeLayout(False)
        Me.grpMargin.PerformLayout()
        Me.grpPaper.ResumeLayout(False)
        Me.grpPaper.PerformLayout()
        Me.grpOri.ResumeLayout(False)
        Me.grpOri.PerformLayout()
        Me.grpPrint.ResumeLayout(False)
        Me.grpPrint.PerformLayout()
        Me.grpOrder.ResumeLayout(False)
        Me.grpOrder.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Public WithEvents btnPrinter As System.Windows.Forms.Button
    Public WithEvents btnPreview As System.Windows.Forms.Button
    Public WithEvents btnPrint As System.Windows.Forms.Button
    Public WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents grpPaper As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPaperSize As System.Windows.Forms.ComboBox
    Friend WithEvents lblPaperSize As System.Windows.Forms.Label
    Friend WithEvents grpOri As System.Windows.Forms.GroupBox
    Friend WithEvents OptionLand As System.Windows.Forms.RadioButton
    Friend WithEvents OptionPort As System.Windows.Forms.RadioButton
    Friend WithEvents grpMargin As System.Windows.Forms.GroupBox
    Friend WithEvents txtMarginRight As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginLeft As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginBottom As System.Windows.Forms.TextBox
    Friend WithEvents txtMarginTop As System.Windows.Forms.TextBox
    Friend WithEvents lblMarginRight As System.Windows.Forms.Label
    Friend WithEvents lblMarginLeft As System.Windows.Forms.Label
    Friend WithEvents lblMarginBottom As System.Windows.Forms.Label
    Friend WithEvents lblMarginTop As System.Windows.Forms.Label
    Friend WithEvents lstSort As System.Windows.Forms.ListBox
    Friend WithEvents btnSortUp As System.Windows.Forms.Button
    Friend WithEvents btnSortDown As System.Windows.Forms.Button
    Public WithEvents chkSort As System.Windows.Forms.CheckBox
    Public WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents cmbPrinterName As System.Windows.Forms.ComboBox
    Friend WithEvents lblStyleName As System.Windows.Forms.Label
    Friend WithEvents grpPrint As System.Windows.Forms.GroupBox
    Friend WithEvents lblPrinterName As System.Windows.Forms.Label
    Friend WithEvents grpOrder As System.Windows.Forms.GroupBox
    Public WithEvents chkNewPro As System.Windows.Forms.CheckBox
#End Region
End Class
