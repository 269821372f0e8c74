' Shows a print setup dialog whose printer, paper, orientation, margin and font-size controls are
' loaded from and written back to shared settings, then prints through PrintDocument1. On load the
' controls are filled from those settings, and choosing a printer refills the paper list for that
' printer. The print, preview and OK buttons each call GetOption first, which stores the control
' values and runs SetPage before anything is printed. PrintOut starts PrintDocument1. Its
' BeginPrint handler resets the page counter, and its PrintPage handler either hands each page to
' FormMain.MenuPrintDo when MenuNo is above zero or pages through the active text box's text
' itself. PrintPro prints with the stored margins, without any button press.
Option Strict Off
Option Explicit On

Partial Friend Class FormSetPaper
    Inherits System.Windows.Forms.Form
  ''' <summary>
  ''' Chooses the F1 help topic when DoriNo is cDoriosR: zero opens a section of the supplementary
  ''' page, and any other value opens the print-style page.
  ''' </summary>
  Public HelpNo As Integer

  '=========================================================
  '［フォーム］開始
  '=========================================================
  Private Sub FormSetPaper_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    Dim P As String
    Dim I As Integer
    LoadForm(Me)
    ' The buttons and caption are reset to their defaults first, so they change only when DoriNo
    ' is cDoriosR or cDoriosE and MenuNo is 0; in that case the form acts as a plain OK dialog.
    btnPrinter.Visible = True     ' 「CrystalActiveXReportView」時を考慮
    btnPreview.Visible = True     ' 「CrystalActiveXReportView」時を考慮
    btnPrint.Text = "印刷"
    Select Case DoriNo        ' 「CrystalActiveXReportView」時を考慮
      Case cDoriosR, cDoriosE
        If MenuNo = 0 Then
          btnPrinter.Visible = False
          btnPreview.Visible = False
          btnPrint.Text = "OK"
        End If
    End Select
    PageSetupDialog1.EnableMetric = True
    'プリンタ名
    If PrinterName Is Nothing Then
      ' A new PrintDocument starts on the system default printer, so that printer is used when no
      ' name has been stored yet.
      PrinterName = PrintDocument1.PrinterSettings.PrinterName
    End If
    cmbPrinterName.Items.Clear()
    For Each P In System.Drawing.Printing.PrinterSettings.InstalledPrinters
      cmbPrinterName.Items.Add(P)
    Next P
    For I = 0 To cmbPrinterName.Items.Count - 1
      If cmbPrinterName.Items(I).ToString = PrinterName Then
        ' Setting SelectedIndex raises cmbPrinterName_SelectedIndexChanged, which fills the paper
        ' list, so the paper combo gets populated here during load.
        cmbPrinterName.SelectedIndex = I
        Exit For
      End If
    Next I
    ' A stored printer that is no longer installed falls back to the first installed printer.
    If cmbPrinterName.SelectedIndex < 0 Then cmbPrinterName.SelectedIndex = 0
    '向き
    If PaperLand Then
      OptionLand.Checked = True
    Else
      OptionPort.Checked = True
    End If
    '余白
    txtMarginTop.Text = PrinterMarginTop
    txtMarginBottom.Text = PrinterMarginBottom
    txtMarginLeft.Text = PrinterMarginLeft
    txtMarginRight.Text = PrinterMarginRight
    '用紙の文字サイズ
    txtFontSize.Text = PrinterFontSize
  End Sub

  '[F1]キー処理
  Private Sub FormSetPaper_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
    If eventArgs.KeyCode = System.Windows.Forms.Keys.F1 Then
      Select Case DoriNo
        Case cDoriosG, cDoriosT      ' インデックス スタイル
          Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "補足.htm#印刷スタイル")  ' ＨＴＭＬヘルプ
        Case cDoriosR      ' ファイル/スタイル
          If HelpNo = 0 Then
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "補足.htm#印刷スタイル")  ' ＨＴＭＬヘルプ
          Else
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "印刷スタイル.htm")  ' ＨＴＭＬヘルプ
          End If
      End Select
    End If
  End Sub

  '=========================================================
  ' ［フォーム］終了
  '=========================================================
  Private Sub FormSetPaper_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing '[X]が押されたとき
    OkF = False
  End Sub

  Private Sub FormSetPaper_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    SaveForm(Me)
  End Sub

  '----------------------------------------------------------------------------------
  '- プリンターによる用紙の選択肢を変更
  '----------------------------------------------------------------------------------
  Private Sub cmbPrinterName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrinterName.SelectedIndexChanged
    Dim D As System.Drawing.Printing.PaperSize

    ' The printer must be set on PrintDocument1 before PaperSizes is read, because that list comes
    ' from the printer currently selected.
    Me.PrintDocument1.PrinterSettings.PrinterName = Me.cmbPrinterName.Text
    cmbPaperSize.Items.Clear()
    ' The items stay PaperSize objects so that GetOption can cast SelectedItem back; only
    ' PaperName is shown.
    cmbPaperSize.DisplayMember = "PaperName"
    For Each D In Me.PrintDocument1.PrinterSettings.PaperSizes
      Me.cmbPaperSize.Items.Add(D)
      ' If several sizes match the stored PaperKind, the last one wins; with no match, the first
      ' size is chosen below.
      If GetPaperKind(D) = PaperKind Then Me.cmbPaperSize.SelectedIndex = Me.cmbPaperSize.Items.Count - 1
    Next D
    If cmbPaperSize.SelectedIndex < 0 Then cmbPaperSize.SelectedIndex = 0
  End Sub

  '=========================================================
  ' テキスト
  '=========================================================
  '［入］ 整数値を数字オンリーとする
  Private Sub txtMargin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
  Handles txtMarginTop.Leave, txtMarginBottom.Leave, txtMarginLeft.Leave, txtMarginRight.Leave
    Dim Tb As System.Windows.Forms.TextBox
    ' One handler serves all four margin boxes, so the sender tells which box lost focus.
    Tb = CType(eventSender, System.Windows.Forms.TextBox)
    With Tb
      ' 結果をテキストボックスにセット
      CheckTextLeave(.Text, 0, 100, 0)
    End With
  End Sub

  Private Sub txtFontSize_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFontSize.Leave
    With txtFontSize
      ' 結果をテキストボックスにセット
      CheckTextLeave(.Text, 1, 72, 0)
    End With
  End Sub

  Private Sub btnPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrinter.Click
    GetOption()
    ' PageSetting is assigned only after GetOption has run SetPage, so the dialog and the print
    ' use the values just taken from the controls.
    Me.PrintDocument1.DefaultPageSettings = PageSetting
    Me.PrintDialog1.AllowPrintToFile = False
    Me.PrintDialog1.Document = Me.PrintDocument1
    ' The form closes and prints only when the user confirms the printer dialog; on cancel it
    ' stays open with the settings already stored.
    If Me.PrintDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
      PrintOut()
      Me.Close()
    End If
  End Sub

  Private Sub btnPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPreview.Click
    GetOption()
    Me.PrintDocument1.DefaultPageSettings = PageSetting
    Me.PrintPreviewDialog1.StartPosition = FormStartPosition.Manual
    LoadForm(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
    ' The window state defaults to Maximized and the zoom to 1 the first time; after that, both
    ' are read back from what PrintPreviewDialog1_FormClosing saved.
    Me.PrintPreviewDialog1.WindowState = CInt(GetSetting(ProjectSubFolder, "PrintPreviewDialog1", "WindowState", CStr(System.Windows.Forms.FormWindowState.Maximized)))
    Me.PrintPreviewDialog1.PrintPreviewControl.Zoom = CDbl(GetSetting(ProjectSubFolder, "PrintPreviewDialog1", "Zoom", CStr(1)))
    Me.PrintPreviewDialog1.Document = Me.PrintDocument1
    ' Showing the preview runs BeginPrint and PrintPage with IsPreview true, and this form stays
    ' open afterwards.
    Me.PrintPreviewDialog1.ShowDialog()
  End Sub

  Private Sub PrintPreviewDialog1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles PrintPreviewDialog1.FormClosing
    ' Position, state and zoom are saved under the key PrintPreviewDialog1 so the next preview
    ' opens the same way.
    SaveSetting(ProjectSubFolder, "PrintPreviewDialog1", "WindowState", CStr(Me.PrintPreviewDialog1.WindowState))
    SaveSetting(ProjectSubFolder, "PrintPreviewDialog1", "Zoom", CStr(Me.PrintPreviewDialog1.PrintPreviewControl.Zoom))
    SaveForm(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
  End Sub

  Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    GetOption()
    ' With cDoriosR and MenuNo 0, the button is the OK button, so only the settings from GetOption
    ' are kept and nothing is printed. Every other case prints straight away without showing
    ' PrintDialog1.
    If DoriNo = cDoriosR And MenuNo = 0 Then ' 「CrystalActiveXReportView」時を考慮
    Else
      Me.PrintDocument1.DefaultPageSettings = PageSetting
      Me.PrintDialog1.Document = Me.PrintDocument1
      PrintOut()
    End If
    Me.Close()
  End Sub

  '[印刷][プレビュー]
  Public Sub PrintPro()
    ' 必要がある(用紙の設定は１回以上行う必要がある、行わないと印刷が実行されません。)
    MarginTopM = PrinterMarginTop
    ' Unlike GetOption, the margins here come from the stored values rather than the text boxes,
    ' so this works without the user touching the form.
    MarginBottomM = PrinterMarginBottom
    MarginLeftM = PrinterMarginLeft
    MarginRightM = PrinterMarginRight
    SetPage()
    Me.PrintDocument1.DefaultPageSettings = PageSetting
    Me.PrintDialog1.Document = Me.PrintDocument1
    ' MenuNo 1 makes PrintPage hand every page to FormMain.MenuPrintDo instead of printing the
    ' text box.
    MenuNo = 1
    PrintOut()
  End Sub
  '---------------------------------------------------------------------------------
  '-印刷処理    
  '---------------------------------------------------------------------------------
  Private Sub PrintOut()
    ' PrintDoc ：印刷する文字列
    ' PrinterObject ：印刷オブジェクト
    Try
      ' Print raises BeginPrint once, then PrintPage once per page until HasMorePages is false. An
      ' exception thrown out of Print is shown as a message instead of propagating.
      PrintDocument1.Print() ' この関数の中でPrintPageイベントが実行される。
    Catch
      MsgOkE(ErrorToString)
    End Try
  End Sub

  '----------------------------------------------------------------------------------
  '- 閉じる
  '----------------------------------------------------------------------------------
  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    Me.Close()
  End Sub

  '=========================================================
  ' 用紙の設定
  '=========================================================
  '----------------------------------------------------------------------------------
  '- オプション項目の値を取得
  '----------------------------------------------------------------------------------
  Private Sub GetOption()
    ' Copies every control into the shared settings. Val reads only the leading number, so "12mm"
    ' gives 12 and text without digits gives 0.
    PrinterName = Me.cmbPrinterName.Text
    PaperSize = CType(Me.cmbPaperSize.SelectedItem, System.Drawing.Printing.PaperSize)
    PaperKind = GetPaperKind(PaperSize)
    If OptionLand.Checked Then
      PaperLand = True
    Else
      PaperLand = False
    End If
    PrinterMarginTop = Val(txtMarginTop.Text)
    PrinterMarginBottom = Val(txtMarginBottom.Text)
    PrinterMarginLeft = Val(txtMarginLeft.Text)
    PrinterMarginRight = Val(txtMarginRight.Text)
    '用紙の文字サイズ
    PrinterFontSize = Val(Me.txtFontSize.Text)
    ' The same margin values go into the M copies, as PrintPro also does, before SetPage runs;
    ' callers assign PageSetting to PrintDocument1 only after this returns.
    MarginTopM = PrinterMarginTop
    MarginBottomM = PrinterMarginBottom
    MarginLeftM = PrinterMarginLeft
    MarginRightM = PrinterMarginRight
    SetPage()
  End Sub

  '----------------------------------------------------------------------------------
  '-ページ設定開始     
  '----------------------------------------------------------------------------------
  Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
    ' Runs once per print or preview job, so the page counter and the leftover text start fresh
    ' for each job.
    PageNo = 0                    '印刷済み頁数
    PrintDoc = ""
    '印刷用座標設定
    PixelPerXmm = 1 / 2.54 * 10
    PixelPerYmm = 1 / 2.54 * 10
  End Sub

  '----------------------------------------------------------------------------------
  '- ページごとの内容が印刷されるイベント
  '----------------------------------------------------------------------------------
  Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
    Dim PFont As System.Drawing.Font, PBrush As System.Drawing.SolidBrush, PrintR As System.Drawing.RectangleF
    Dim PS As System.Drawing.SizeF, PSFormat As System.Drawing.StringFormat
    Dim Pchars As Int32, PLines As Int32, pstr As String
    Dim Err As NextPageException

    ' The page arguments and graphics are kept in shared fields, and SetPrint is told whether this
    ' is a preview, before any drawing happens.
    PrinterObject = e
    GraphicsA = e.Graphics
    Call SetPrint(PrintDocument1, CType(sender, System.Drawing.Printing.PrintDocument).PrintController.IsPreview)
    PageNo += 1
    If MenuNo > 0 Then
      Try
        ' A NextPageException from MenuPrintDo signals that more pages follow, so HasMorePages
        ' requests another PrintPage call; other errors are only shown.
        FormMain.MenuPrintDo()
      Catch Err
        PrinterObject.HasMorePages = True
      Catch
        MsgOkE(ErrorToString)
      End Try
    Else
      '印刷用オブジェクト設定
      PFont = New System.Drawing.Font(PrinterFontName, PrinterFontSize)
      ' OLE colour 0 is black.
      PBrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(0))
      PrintR = New System.Drawing.RectangleF(MarginLeft, MarginTop, PrintWidth, PrintHeight)
      ' The measuring box is one font line shorter than PrintR, where the text is drawn, so the
      ' fitted text leaves a line of room to spare.
      PS = New System.Drawing.SizeF(PrintWidth, PrintHeight - PFont.Height)
      PSFormat = New System.Drawing.StringFormat()
      If PageNo = 1 Then
        ' The text is taken only on page 1: the selection if there is one, otherwise the whole
        ' box. Later pages use whatever is left in PrintDoc.
        If ActiveTextBox.SelectionLength = 0 Then
          PrintDoc = ActiveTextBox.Text
        Else
          PrintDoc = ActiveTextBox.SelectedText
        End If
      End If
      ' MeasureString returns in Pchars how many characters fit in PS. For example, with 5000
      ' characters of which 1800 fit, those 1800 are printed, 3200 are left in PrintDoc and
      ' another page is requested. Empty text prints one blank page.
      e.Graphics.MeasureString(PrintDoc, PFont, PS, PSFormat, Pchars, PLines)
      ' Cutting by Pchars, the characters that fit, gives exactly the text measured for this page.
      pstr = PrintDoc.Substring(0, Pchars)
      PrinterObject.Graphics.DrawString(pstr, PFont, PBrush, PrintR)
      PrintDoc = PrintDoc.Substring(Pchars)      ' 停止場所
      If PrintDoc.Length > 0 Then   ' まだ、データが在る
        PrinterObject.HasMorePages = True
      Else
        PrinterObject.HasMorePages = False
      End If
    End If
  End Sub

End Class
