<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MainMenu1 As MenuStrip
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents MenuFile, mnuSaveFile, mnuReferFile, mnuPrintChap, mnuPrintSec, mnuPrintPat, mnuPrintPro, mnuClose, mnuEnd As ToolStripMenuItem
    Friend WithEvents MenuEdit, mnuUnDo, mnuReDo, mnuCut, mnuCopy, mnuPaste, mnuErase, mnuInsert, mnuDelete, mnuSwap, mnuFind, mnuReplace, mnuRename As ToolStripMenuItem
    Friend WithEvents MenuExe, mnuDisplay, mnuPrintOut As ToolStripMenuItem
    Friend WithEvents MenuFormula, mnuEditFormula, mnuFormula1, mnuFormula2, mnuFormula3, mnuFormula4 As ToolStripMenuItem
    Friend WithEvents MenuPicture, mnuEditPicture, mnuPicture1, mnuPicture2, mnuPicture3, mnuPicture4 As ToolStripMenuItem
    Friend WithEvents MenuTool, mnuChangeFolder, mnuCopySec, mnuMoveSec, mnuFileNo, mnuSetDisplay As ToolStripMenuItem
    Friend WithEvents MenuWindow, MenuWindowChap, MenuWindowSec, MenuWindowPat, MenuWindowFormula, MenuWindowPicture As ToolStripMenuItem
    Friend WithEvents MenuHelp, mnuHelp, mnuHelpVersion As ToolStripMenuItem
    Friend WithEvents pumUnDo, pumReDo, pumCut, pumCopy, pumPaste, pumErase, pumFind, pumReplace As ToolStripMenuItem

    Private Function NewItem(ByVal Text As String, ByVal Tag As String, Optional ByVal Keys1 As Keys = Keys.None) As ToolStripMenuItem
        Return New ToolStripMenuItem(Text) With {.Tag = Tag, .ShortcutKeys = Keys1}
    End Function

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        MainMenu1 = New MenuStrip
        ContextMenuStrip1 = New ContextMenuStrip(components)
        FolderBrowserDialog1 = New FolderBrowserDialog
        MenuFile = New ToolStripMenuItem("ファイル(&F)")
        mnuSaveFile = NewItem("保存(&S)", "1", Keys.Control Or Keys.S)
        mnuReferFile = NewItem("参照(&G)", "2", Keys.Control Or Keys.G)
        mnuPrintChap = NewItem("章名の印刷(&C)", "11")
        mnuPrintSec = NewItem("節名の印刷(&E)", "12")
        mnuPrintPat = NewItem("パターンの印刷(&L)", "3", Keys.Control Or Keys.L)
        mnuPrintPro = NewItem("問題の印刷(&P)", "5", Keys.Control Or Keys.P)
        mnuClose = NewItem("閉じる(&W)", "4")
        mnuEnd = NewItem("終了(&X)", "")
        MenuFile.DropDownItems.AddRange(New ToolStripItem() {mnuSaveFile, mnuReferFile, New ToolStripSeparator, mnuPrintChap, mnuPrintSec, mnuPrintPat, mnuPrintPro, New ToolStripSeparator, mnuClose, mnuEnd})
        MenuEdit = New ToolStripMenuItem("編集(&E)")
        mnuUnDo = NewItem("元に戻す(&U)", "1", Keys.Control Or Keys.Z)
        mnuReDo = NewItem("繰り返す(&R)", "2", Keys.Control Or Keys.Y)
        mnuCut = NewItem("切り取り(&T)", "4", Keys.Control Or Keys.X)
        mnuCopy = NewItem("コピー(&C)", "5", Keys.Control Or Keys.C)
        mnuPaste = NewItem("貼り付け(&P)", "6", Keys.Control Or Keys.V)
        mnuErase = NewItem("削除(&D)", "7", Keys.Delete)
        mnuInsert = NewItem("空白行の挿入(&I)", "9")
        mnuDelete = NewItem("空白行の削除(&E)", "10")
        mnuSwap = NewItem("問題の交換(&W)", "11")
        mnuFind = NewItem("検索(&F)", "13", Keys.Control Or Keys.F)
        mnuReplace = NewItem("置換(&H)", "14", Keys.Control Or Keys.H)
        mnuRename = NewItem("名前の変更(&N)", "16")
        MenuEdit.DropDownItems.AddRange(New ToolStripItem() {mnuUnDo, mnuReDo, New ToolStripSeparator, mnuCut, mnuCopy, mnuPaste, mnuErase, New ToolStripSeparator, mnuInsert, mnuDelete, mnuSwap, New ToolStripSeparator, mnuFind, mnuReplace, mnuRename})
        MenuExe = New ToolStripMenuItem("実行(&R)")
        mnuDisplay = NewItem("問題の表示(&D)", "0", Keys.F5)
        mnuPrintOut = NewItem("問題の印刷(&P)", "1")
        MenuExe.DropDownItems.AddRange(New ToolStripItem() {mnuDisplay, mnuPrintOut})
        MenuFormula = New ToolStripMenuItem("公式(&B)")
        mnuEditFormula = NewItem("公式の編集(&E)", "0")
        mnuFormula1 = NewItem("公式名(&N)", "1")
        mnuFormula2 = NewItem("重複公式名(&D)", "2")
        mnuFormula3 = NewItem("未定義の公式名(&U)", "3")
        mnuFormula4 = NewItem("未使用の公式名(&O)", "4")
        MenuFormula.DropDownItems.AddRange(New ToolStripItem() {mnuEditFormula, New ToolStripSeparator, mnuFormula1, mnuFormula2, mnuFormula3, mnuFormula4})
        MenuPicture = New ToolStripMenuItem("図形(&P)")
        mnuEditPicture = NewItem("図形の編集(&E)", "0")
        mnuPicture1 = NewItem("図形名(&N)", "1")
        mnuPicture2 = NewItem("重複図形名(&D)", "2")
        mnuPicture3 = NewItem("未定義の図形名(&U)", "3")
        mnuPicture4 = NewItem("未使用の図形名(&O)", "4")
        MenuPicture.DropDownItems.AddRange(New ToolStripItem() {mnuEditPicture, New ToolStripSeparator, mnuPicture1, mnuPicture2, mnuPicture3, mnuPicture4})
        MenuTool = New ToolStripMenuItem("ツール(&T)")
        mnuChangeFolder = NewItem("フォルダーの変更(&F)", "1")
        mnuCopySec = NewItem("節の複写(&C)", "2")
        mnuMoveSec = NewItem("節の移動(&M)", "3")
        mnuFileNo = NewItem("ファイル番号(&N)", "4")
        mnuSetDisplay = NewItem("数式画面の設定(&D)", "5")
        MenuTool.DropDownItems.AddRange(New ToolStripItem() {mnuChangeFolder, New ToolStripSeparator, mnuCopySec, mnuMoveSec, mnuFileNo, New ToolStripSeparator, mnuSetDisplay})
        MenuWindow = New ToolStripMenuItem("ウィンドウ(&W)")
        MenuWindowChap = NewItem("章(&C)", "1")
        MenuWindowSec = NewItem("節(&S)", "2")
        MenuWindowPat = NewItem("パターン(&P)", "3")
        MenuWindowFormula = NewItem("公式(&B)", "4")
        MenuWindowPicture = NewItem("図形(&G)", "5")
        MenuWindow.DropDownItems.AddRange(New ToolStripItem() {MenuWindowChap, MenuWindowSec, MenuWindowPat, MenuWindowFormula, MenuWindowPicture})
        MenuHelp = New ToolStripMenuItem("ヘルプ(&H)")
        mnuHelp = NewItem("使用方法(&U)", "1")
        mnuHelpVersion = NewItem("バージョン情報(&V)", "5")
        MenuHelp.DropDownItems.AddRange(New ToolStripItem() {mnuHelp, New ToolStripSeparator, mnuHelpVersion})
        MainMenu1.Items.AddRange(New ToolStripItem() {MenuFile, MenuEdit, MenuExe, MenuFormula, MenuPicture, MenuTool, MenuWindow, MenuHelp})
        pumUnDo = NewItem("元に戻す(&U)", "1")
        pumReDo = NewItem("繰り返し(&R)", "2")
        pumCut = NewItem("切り取り(&T)", "4")
        pumCopy = NewItem("コピー(&C)", "5")
        pumPaste = NewItem("貼り付け(&P)", "6")
        pumErase = NewItem("削除(&D)", "7")
        pumFind = NewItem("検索(&F)", "13")
        pumReplace = NewItem("置換(&H)", "14")
        ContextMenuStrip1.Items.AddRange(New ToolStripItem() {pumUnDo, pumReDo, New ToolStripSeparator, pumCut, pumCopy, pumPaste, pumErase, New ToolStripSeparator, pumFind, pumReplace})
        MainMenuStrip = MainMenu1
        Controls.Add(MainMenu1)
        BackColor = SystemColors.AppWorkspace
        IsMdiContainer = True
        Name = "FormMain"
        Text = AppName
        WindowState = FormWindowState.Maximized
    End Sub
End Class
