<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
#Region "Windows フォーム デザイナで生成されたコード "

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
    Public PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FontDialog1 As System.Windows.Forms.FontDialog
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Public WithEvents MenuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileNew As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOpenFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuMakePro As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuSaveFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSaveFileNamed As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSepa2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuReferFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSepa3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuEdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUnDo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuReDo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuEdit3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuErase As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuEdit8 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFind As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuReplace As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuDorios As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuDorios1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuDorios2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuDorios3 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents MenuDorios4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuExe As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuPrint2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuFormula As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditFormula As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuPicture As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuEditPicture As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuTool As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuTool1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuWindow As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuWindowMain As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuWindowFormula As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuWindowPicture As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MenuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHelpSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuHelpVersion As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuFileName1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileName7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFileSepa4 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Public WithEvents pumUnDo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumReDo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents pumCut As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumCopy As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumPaste As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumErase As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumSepa2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents pumFind As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents pumReplace As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpResist As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHomePage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpRemove As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFormulaSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuUsedFormula As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDuplicatedFormula As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPictureSepa1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuUsedPicture As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDuplicatedPicture As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpVerUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpStartVerUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpSepa2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuToolPro As System.Windows.Forms.ToolStripMenuItem

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.FontDialog1 = New System.Windows.Forms.FontDialog()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.MenuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMakePro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSaveFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveFileNamed = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReferFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSepa3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFileName1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileName7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileSepa4 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUnDo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReDo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEdit3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuErase = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuEdit8 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuDorios = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuDorios1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuDorios2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuDorios3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuDorios4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuExe = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPrint2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFormula = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditFormula = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFormulaSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUsedFormula = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDuplicatedFormula = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPictureSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuUsedPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDuplicatedPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuTool1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuWindow = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuWindowMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuWindowFormula = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuWindowPicture = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHomePage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpVersion = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpVerUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpStartVerUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpResist = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpRemove = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.pumUnDo = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumReDo = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumSepa1 = New System.Windows.Forms.ToolStripSeparator()
        Me.pumCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumErase = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumSepa2 = New System.Windows.Forms.ToolStripSeparator()
        Me.pumFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.pumReplace = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuToolPro = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuFile
        '
        Me.MenuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileNew, Me.mnuOpenFile, Me.mnuMakePro, Me.mnuFileSepa1, Me.mnuSaveFile, Me.mnuSaveFileNamed, Me.mnuFileSepa2, Me.mnuReferFile, Me.mnuFileSepa3, Me.mnuPrint, Me.ToolStripSeparator1, Me.mnuFileName1, Me.mnuFileName2, Me.mnuFileName3, Me.mnuFileName4, Me.mnuFileName5, Me.mnuFileName6, Me.mnuFileName7, Me.mnuFileSepa4, Me.mnuEnd})
        Me.MenuFile.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuFile.Name = "MenuFile"
        Me.MenuFile.Size = New System.Drawing.Size(85, 22)
        Me.MenuFile.Text = "ファイル(&F)"
        '
        'mnuFileNew
        '
        Me.mnuFileNew.Name = "mnuFileNew"
        Me.mnuFileNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.mnuFileNew.Size = New System.Drawing.Size(297, 22)
        Me.mnuFileNew.Tag = "1"
        Me.mnuFileNew.Text = "新規作成(&N)"
        '
        'mnuOpenFile
        '
        Me.mnuOpenFile.Name = "mnuOpenFile"
        Me.mnuOpenFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuOpenFile.Size = New System.Drawing.Size(297, 22)
        Me.mnuOpenFile.Tag = "2"
        Me.mnuOpenFile.Text = "ファイルを開く(&O)"
        '
        'mnuMakePro
        '
        Me.mnuMakePro.Name = "mnuMakePro"
        Me.mnuMakePro.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.mnuMakePro.Size = New System.Drawing.Size(297, 22)
        Me.mnuMakePro.Tag = "3"
        Me.mnuMakePro.Text = "ファイルを開いて問題作成(&M)"
        '
        'mnuFileSepa1
        '
        Me.mnuFileSepa1.Name = "mnuFileSepa1"
        Me.mnuFileSepa1.Size = New System.Drawing.Size(294, 6)
        Me.mnuFileSepa1.Tag = "4"
        '
        'mnuSaveFile
        '
        Me.mnuSaveFile.Name = "mnuSaveFile"
        Me.mnuSaveFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.mnuSaveFile.Size = New System.Drawing.Size(297, 22)
        Me.mnuSaveFile.Tag = "5"
        Me.mnuSaveFile.Text = "ファイルの上書き保存(&S)"
        '
        'mnuSaveFileNamed
        '
        Me.mnuSaveFileNamed.Name = "mnuSaveFileNamed"
        Me.mnuSaveFileNamed.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuSaveFileNamed.Size = New System.Drawing.Size(297, 22)
        Me.mnuSaveFileNamed.Tag = "6"
        Me.mnuSaveFileNamed.Text = "名前を付けてファイルの保存(&A)"
        '
        'mnuFileSepa2
        '
        Me.mnuFileSepa2.Name = "mnuFileSepa2"
        Me.mnuFileSepa2.Size = New System.Drawing.Size(294, 6)
        Me.mnuFileSepa2.Tag = "7"
        '
        'mnuReferFile
        '
        Me.mnuReferFile.Name = "mnuReferFile"
        Me.mnuReferFile.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.mnuReferFile.Size = New System.Drawing.Size(297, 22)
        Me.mnuReferFile.Tag = "8"
        Me.mnuReferFile.Text = "ファイルの参照(&G)"
        '
        'mnuFileSepa3
        '
        Me.mnuFileSepa3.Name = "mnuFileSepa3"
        Me.mnuFileSepa3.Size = New System.Drawing.Size(294, 6)
        Me.mnuFileSepa3.Tag = "9"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.mnuPrint.Size = New System.Drawing.Size(297, 22)
        Me.mnuPrint.Tag = "10"
        Me.mnuPrint.Text = "テキストの印刷(&L)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(294, 6)
        '
        'mnuFileName1
        '
        Me.mnuFileName1.Name = "mnuFileName1"
        Me.mnuFileName1.Size = New System.Drawing.Size(297, 22)
        Me.mnuFileName1.Tag = "1"
        Me.mnuFileName1.Visible = False
        '
        'mnuFileName2
        '
        Me.mnuFileName2.Name = "mnuFileName2"
        Me.mnuFileName2.Size = New System.Drawing.Size(297, 22)
        Me.mnuFileName2.Tag = "2"
        Me.mnuFileName2.Visible = False
        '
        'mnuFileName3
        '
        Me.mnuFileName3.Name = "mnuFileName3"
        Me.mnuFileName3.Size = New System.Drawing.Size(297, 22)
        Me.mnuFileName3.Tag = "3"
        Me.mnuFileName3.Visible = False
        '
        'mnuFileName4
        '
        Me.mnuFileName4.Name = "mnuFileName4"
        Me.mnuFileName4.Size = New System.Drawing.Size(297, 22)
        Me.mnuFileName4.Tag = "4"
        Me.mnuFileName4.Visible = False
        '
        'mnuFileName5
        '
        Me.mnuFileName5.Name = "mnuFileName5"
        Me.mnuFileName5.Size = New System.Drawing.Size(297, 22)
        Me.mnuFileName5.Tag = "5"
        Me.mnuFileName5.Visible = False
        '
        'mnuFileName6
        '
        Me.mnuFileName6.Name = "mnuFileName6"
        Me.mnuFileName6.Size = New System.Drawing.Size(297, 22)
        Me.mnuFileName6.Tag = "6"
        Me.mnuFileName6.Visible = False
        '
        'mnuFileName7
        '
        Me.mnuFileName7.Name = "mnuFileName7"
        Me.mnuFileName7.Size = New System.Drawing.Size(297, 22)
        Me.mnuFileName7.Tag = "7"
        Me.mnuFileName7.Visible = False
        '
        'mnuFileSepa4
        '
        Me.mnuFileSepa4.Name = "mnuFileSepa4"
        Me.mnuFileSepa4.Size = New System.Drawing.Size(294, 6)
        Me.mnuFileSepa4.Visible = False
        '
        'mnuEnd
        '
        Me.mnuEnd.Name = "mnuEnd"
        Me.mnuEnd.Size = New System.Drawing.Size(297, 22)
        Me.mnuEnd.Tag = ""
        Me.mnuEnd.Text = "終了(&X)"
        '
        'MenuEdit
        '
        Me.MenuEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuUnDo, Me.mnuReDo, Me.MenuEdit3, Me.mnuCut, Me.mnuCopy, Me.mnuPaste, Me.mnuErase, Me.MenuEdit8, Me.mnuFind, Me.mnuReplace})
        Me.MenuEdit.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuEdit.Name = "MenuEdit"
        Me.MenuEdit.Size = New System.Drawing.Size(61, 22)
        Me.MenuEdit.Text = "編集(&E)"
        '
        'mnuUnDo
        '
        Me.mnuUnDo.Name = "mnuUnDo"
        Me.mnuUnDo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.mnuUnDo.Size = New System.Drawing.Size(190, 22)
        Me.mnuUnDo.Tag = "1"
        Me.mnuUnDo.Text = "元に戻す(&U)"
        '
        'mnuReDo
        '
        Me.mnuReDo.Name = "mnuReDo"
        Me.mnuReDo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.mnuReDo.Size = New System.Drawing.Size(190, 22)
        Me.mnuReDo.Tag = "2"
        Me.mnuReDo.Text = "繰り返す(&R)"
        '
        'MenuEdit3
        '
        Me.MenuEdit3.Name = "MenuEdit3"
        Me.MenuEdit3.Size = New System.Drawing.Size(187, 6)
        Me.MenuEdit3.Tag = "3"
        '
        'mnuCut
        '
        Me.mnuCut.Name = "mnuCut"
        Me.mnuCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.mnuCut.Size = New System.Drawing.Size(190, 22)
        Me.mnuCut.Tag = "4"
        Me.mnuCut.Text = "切り取り(&T)"
        '
        'mnuCopy
        '
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCopy.Size = New System.Drawing.Size(190, 22)
        Me.mnuCopy.Tag = "5"
        Me.mnuCopy.Text = "コピー(&C)"
        '
        'mnuPaste
        '
        Me.mnuPaste.Name = "mnuPaste"
        Me.mnuPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.mnuPaste.Size = New System.Drawing.Size(190, 22)
        Me.mnuPaste.Tag = "6"
        Me.mnuPaste.Text = "貼り付け(&P)"
        '
        'mnuErase
        '
        Me.mnuErase.Name = "mnuErase"
        Me.mnuErase.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnuErase.Size = New System.Drawing.Size(190, 22)
        Me.mnuErase.Tag = "7"
        Me.mnuErase.Text = "削除(&D)"
        '
        'MenuEdit8
        '
        Me.MenuEdit8.Name = "MenuEdit8"
        Me.MenuEdit8.Size = New System.Drawing.Size(187, 6)
        Me.MenuEdit8.Tag = "8"
        '
        'mnuFind
        '
        Me.mnuFind.Name = "mnuFind"
        Me.mnuFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.mnuFind.Size = New System.Drawing.Size(190, 22)
        Me.mnuFind.Tag = "13"
        Me.mnuFind.Text = "検索(&F)"
        '
        'mnuReplace
        '
        Me.mnuReplace.Name = "mnuReplace"
        Me.mnuReplace.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.mnuReplace.Size = New System.Drawing.Size(190, 22)
        Me.mnuReplace.Tag = "14"
        Me.mnuReplace.Text = "置換(&H)"
        '
        'MenuDorios
        '
        Me.MenuDorios.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuDorios1, Me.MenuDorios2, Me.MenuDorios3, Me.MenuDorios4})
        Me.MenuDorios.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuDorios.Name = "MenuDorios"
        Me.MenuDorios.Size = New System.Drawing.Size(87, 22)
        Me.MenuDorios.Text = "ドリオス(&D)"
        '
        'MenuDorios1
        '
        Me.MenuDorios1.Name = "MenuDorios1"
        Me.MenuDorios1.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.MenuDorios1.Size = New System.Drawing.Size(189, 22)
        Me.MenuDorios1.Tag = "1"
        Me.MenuDorios1.Text = "問題(&M)"
        '
        'MenuDorios2
        '
        Me.MenuDorios2.Name = "MenuDorios2"
        Me.MenuDorios2.ShortcutKeys = System.Windows.Forms.Keys.F3
        Me.MenuDorios2.Size = New System.Drawing.Size(189, 22)
        Me.MenuDorios2.Tag = "2"
        Me.MenuDorios2.Text = "パターン(&P)"
        '
        'MenuDorios3
        '
        Me.MenuDorios3.Name = "MenuDorios3"
        Me.MenuDorios3.Size = New System.Drawing.Size(186, 6)
        Me.MenuDorios3.Tag = "3"
        '
        'MenuDorios4
        '
        Me.MenuDorios4.Name = "MenuDorios4"
        Me.MenuDorios4.Size = New System.Drawing.Size(189, 22)
        Me.MenuDorios4.Tag = "4"
        Me.MenuDorios4.Text = "フォルダーの変更(&F)"
        '
        'MenuExe
        '
        Me.MenuExe.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPrint2})
        Me.MenuExe.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuExe.Name = "MenuExe"
        Me.MenuExe.Size = New System.Drawing.Size(62, 22)
        Me.MenuExe.Text = "実行(&R)"
        '
        'MenuPrint2
        '
        Me.MenuPrint2.Name = "MenuPrint2"
        Me.MenuPrint2.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.MenuPrint2.Size = New System.Drawing.Size(139, 22)
        Me.MenuPrint2.Tag = "2"
        Me.MenuPrint2.Text = "印刷(&P)"
        '
        'MenuFormula
        '
        Me.MenuFormula.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditFormula, Me.mnuFormulaSepa1, Me.mnuUsedFormula, Me.mnuDuplicatedFormula})
        Me.MenuFormula.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuFormula.Name = "MenuFormula"
        Me.MenuFormula.Size = New System.Drawing.Size(62, 22)
        Me.MenuFormula.Text = "公式(&B)"
        '
        'mnuEditFormula
        '
        Me.mnuEditFormula.Name = "mnuEditFormula"
        Me.mnuEditFormula.Size = New System.Drawing.Size(155, 22)
        Me.mnuEditFormula.Tag = "1"
        Me.mnuEditFormula.Text = "公式の編集(&E)"
        '
        'mnuFormulaSepa1
        '
        Me.mnuFormulaSepa1.Name = "mnuFormulaSepa1"
        Me.mnuFormulaSepa1.Size = New System.Drawing.Size(152, 6)
        Me.mnuFormulaSepa1.Tag = "2"
        '
        'mnuUsedFormula
        '
        Me.mnuUsedFormula.Name = "mnuUsedFormula"
        Me.mnuUsedFormula.Size = New System.Drawing.Size(155, 22)
        Me.mnuUsedFormula.Tag = "3"
        Me.mnuUsedFormula.Text = "公式名(&N)"
        '
        'mnuDuplicatedFormula
        '
        Me.mnuDuplicatedFormula.Name = "mnuDuplicatedFormula"
        Me.mnuDuplicatedFormula.Size = New System.Drawing.Size(155, 22)
        Me.mnuDuplicatedFormula.Tag = "4"
        Me.mnuDuplicatedFormula.Text = "重複公式名(&D)"
        '
        'MenuPicture
        '
        Me.MenuPicture.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditPicture, Me.mnuPictureSepa1, Me.mnuUsedPicture, Me.mnuDuplicatedPicture})
        Me.MenuPicture.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuPicture.Name = "MenuPicture"
        Me.MenuPicture.Size = New System.Drawing.Size(61, 22)
        Me.MenuPicture.Text = "図形(&P)"
        '
        'mnuEditPicture
        '
        Me.mnuEditPicture.Name = "mnuEditPicture"
        Me.mnuEditPicture.Size = New System.Drawing.Size(155, 22)
        Me.mnuEditPicture.Tag = "1"
        Me.mnuEditPicture.Text = "図形の編集(&E)"
        '
        'mnuPictureSepa1
        '
        Me.mnuPictureSepa1.Name = "mnuPictureSepa1"
        Me.mnuPictureSepa1.Size = New System.Drawing.Size(152, 6)
        Me.mnuPictureSepa1.Tag = "2"
        '
        'mnuUsedPicture
        '
        Me.mnuUsedPicture.Name = "mnuUsedPicture"
        Me.mnuUsedPicture.Size = New System.Drawing.Size(155, 22)
        Me.mnuUsedPicture.Tag = "3"
        Me.mnuUsedPicture.Text = "図形名(&N)"
        '
        'mnuDuplicatedPicture
        '
        Me.mnuDuplicatedPicture.Name = "mnuDuplicatedPicture"
        Me.mnuDuplicatedPicture.Size = New System.Drawing.Size(155, 22)
        Me.mnuDuplicatedPicture.Tag = "4"
        Me.mnuDuplicatedPicture.Text = "重複図形名(&D)"
        '
        'MenuTool
        '
        Me.MenuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuTool1, Me.ToolStripSeparator2, Me.MenuToolPro})
        Me.MenuTool.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuTool.Name = "MenuTool"
        Me.MenuTool.Size = New System.Drawing.Size(74, 22)
        Me.MenuTool.Text = "ツール(&T)"
        '
        'MenuTool1
        '
        Me.MenuTool1.Name = "MenuTool1"
        Me.MenuTool1.Size = New System.Drawing.Size(202, 22)
        Me.MenuTool1.Tag = "1"
        Me.MenuTool1.Text = "テキスト画面の設定(&T)"
        '
        'MenuWindow
        '
        Me.MenuWindow.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuWindowMain, Me.MenuWindowFormula, Me.MenuWindowPicture})
        Me.MenuWindow.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuWindow.Name = "MenuWindow"
        Me.MenuWindow.Size = New System.Drawing.Size(102, 22)
        Me.MenuWindow.Text = "ウィンドウ(&W)"
        '
        'MenuWindowMain
        '
        Me.MenuWindowMain.Name = "MenuWindowMain"
        Me.MenuWindowMain.Size = New System.Drawing.Size(120, 22)
        Me.MenuWindowMain.Tag = "1"
        Me.MenuWindowMain.Text = "問題(&M)"
        '
        'MenuWindowFormula
        '
        Me.MenuWindowFormula.Name = "MenuWindowFormula"
        Me.MenuWindowFormula.Size = New System.Drawing.Size(120, 22)
        Me.MenuWindowFormula.Tag = "2"
        Me.MenuWindowFormula.Text = "公式(&B)"
        '
        'MenuWindowPicture
        '
        Me.MenuWindowPicture.Name = "MenuWindowPicture"
        Me.MenuWindowPicture.Size = New System.Drawing.Size(120, 22)
        Me.MenuWindowPicture.Tag = "3"
        Me.MenuWindowPicture.Text = "図形(&P)"
        '
        'MenuHelp
        '
        Me.MenuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelp, Me.mnuHomePage, Me.mnuHelpSepa1, Me.mnuHelpVersion, Me.mnuHelpVerUp, Me.mnuHelpStartVerUp, Me.mnuHelpSepa2, Me.mnuHelpResist, Me.mnuHelpRemove})
        Me.MenuHelp.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.MenuHelp.Name = "MenuHelp"
        Me.MenuHelp.Size = New System.Drawing.Size(75, 22)
        Me.MenuHelp.Text = "ヘルプ(&H)"
        '
        'mnuHelp
        '
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(214, 22)
        Me.mnuHelp.Tag = "1"
        Me.mnuHelp.Text = "使用方法(&U)"
        '
        'mnuHomePage
        '
        Me.mnuHomePage.Name = "mnuHomePage"
        Me.mnuHomePage.Size = New System.Drawing.Size(214, 22)
        Me.mnuHomePage.Tag = "2"
        Me.mnuHomePage.Text = "ホームページ(&H)"
        '
        'mnuHelpSepa1
        '
        Me.mnuHelpSepa1.Name = "mnuHelpSepa1"
        Me.mnuHelpSepa1.Size = New System.Drawing.Size(211, 6)
        '
        'mnuHelpVersion
        '
        Me.mnuHelpVersion.Name = "mnuHelpVersion"
        Me.mnuHelpVersion.Size = New System.Drawing.Size(214, 22)
        Me.mnuHelpVersion.Tag = "5"
        Me.mnuHelpVersion.Text = "バージョン情報(&V)"
        '
        'mnuHelpVerUp
        '
        Me.mnuHelpVerUp.Name = "mnuHelpVerUp"
        Me.mnuHelpVerUp.Size = New System.Drawing.Size(214, 22)
        Me.mnuHelpVerUp.Text = "最新版の確認と更新(&N)"
        '
        'mnuHelpStartVerUp
        '
        Me.mnuHelpStartVerUp.Name = "mnuHelpStartVerUp"
        Me.mnuHelpStartVerUp.Size = New System.Drawing.Size(214, 22)
        Me.mnuHelpStartVerUp.Text = "起動時に最新版を確認(&S)"
        '
        'mnuHelpSepa2
        '
        Me.mnuHelpSepa2.Name = "mnuHelpSepa2"
        Me.mnuHelpSepa2.Size = New System.Drawing.Size(211, 6)
        '
        'mnuHelpResist
        '
        Me.mnuHelpResist.Name = "mnuHelpResist"
        Me.mnuHelpResist.Size = New System.Drawing.Size(214, 22)
        Me.mnuHelpResist.Tag = "8"
        Me.mnuHelpResist.Text = "製品の登録(&R)"
        '
        'mnuHelpRemove
        '
        Me.mnuHelpRemove.Name = "mnuHelpRemove"
        Me.mnuHelpRemove.Size = New System.Drawing.Size(214, 22)
        Me.mnuHelpRemove.Text = "製品の取消(&R)"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuFile, Me.MenuEdit, Me.MenuDorios, Me.MenuExe, Me.MenuFormula, Me.MenuPicture, Me.MenuTool, Me.MenuWindow, Me.MenuHelp})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(711, 26)
        Me.MainMenu1.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.pumUnDo, Me.pumReDo, Me.pumSepa1, Me.pumCut, Me.pumCopy, Me.pumPaste, Me.pumErase, Me.pumSepa2, Me.pumFind, Me.pumReplace})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(191, 192)
        '
        'pumUnDo
        '
        Me.pumUnDo.Name = "pumUnDo"
        Me.pumUnDo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.pumUnDo.Size = New System.Drawing.Size(190, 22)
        Me.pumUnDo.Tag = "1"
        Me.pumUnDo.Text = "元に戻す(&U)"
        '
        'pumReDo
        '
        Me.pumReDo.Name = "pumReDo"
        Me.pumReDo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.pumReDo.Size = New System.Drawing.Size(190, 22)
        Me.pumReDo.Tag = "2"
        Me.pumReDo.Text = "繰り返し(&R)"
        '
        'pumSepa1
        '
        Me.pumSepa1.Name = "pumSepa1"
        Me.pumSepa1.Size = New System.Drawing.Size(187, 6)
        Me.pumSepa1.Tag = "3"
        '
        'pumCut
        '
        Me.pumCut.Name = "pumCut"
        Me.pumCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.pumCut.Size = New System.Drawing.Size(190, 22)
        Me.pumCut.Tag = "4"
        Me.pumCut.Text = "切り取り(&T)"
        '
        'pumCopy
        '
        Me.pumCopy.Name = "pumCopy"
        Me.pumCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.pumCopy.Size = New System.Drawing.Size(190, 22)
        Me.pumCopy.Tag = "5"
        Me.pumCopy.Text = "コピー(&C)"
        '
        'pumPaste
        '
        Me.pumPaste.Name = "pumPaste"
        Me.pumPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.pumPaste.Size = New System.Drawing.Size(190, 22)
        Me.pumPaste.Tag = "6"
        Me.pumPaste.Text = "貼り付け(&P)"
        '
        'pumErase
        '
        Me.pumErase.Name = "pumErase"
        Me.pumErase.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.pumErase.Size = New System.Drawing.Size(190, 22)
        Me.pumErase.Tag = "7"
        Me.pumErase.Text = "削除(&D)"
        '
        'pumSepa2
        '
        Me.pumSepa2.Name = "pumSepa2"
        Me.pumSepa2.Size = New System.Drawing.Size(187, 6)
        Me.pumSepa2.Tag = "8"
        '
        'pumFind
        '
        Me.pumFind.Name = "pumFind"
        Me.pumFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.pumFind.Size = New System.Drawing.Size(190, 22)
        Me.pumFind.Tag = "13"
        Me.pumFind.Text = "検索(&F)"
        '
        'pumReplace
        '
        Me.pumReplace.Name = "pumReplace"
        Me.pumReplace.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.pumReplace.Size = New System.Drawing.Size(190, 22)
        Me.pumReplace.Tag = "14"
        Me.pumReplace.Text = "置換(&H)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(199, 6)
        '
        'MenuToolPro
        '
        Me.MenuToolPro.Name = "MenuToolPro"
        Me.MenuToolPro.Size = New System.Drawing.Size(202, 22)
        Me.MenuToolPro.Text = "登録問題の編集"
        '
        'FormMain
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(711, 297)
        Me.Controls.Add(Me.MainMenu1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "FormMain"
        Me.Text = "テプロス"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
