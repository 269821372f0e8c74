' Main MDI window that hosts the FormTepros, FormFormula and FormPicLib child windows, routes menu
' and context-menu commands to them, and loads and saves user settings. Each menu's
' DropDownOpening handler finds the active child with GetFormNo, caches it in FormNo and enables
' the matching items. MenuFile_Click later relies on that cached value. ProcessCmdKey and
' MdiChildActivate call the same handlers so keyboard shortcuts see current enabled states. Load
' reads Tepros.dat before the children are shown, and FormClosed writes the file back with the
' same field order.
Option Strict Off
Option Explicit On
Imports System.IO
Friend Class FormMain
    Inherits System.Windows.Forms.Form
    '-----------------------------------------------
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' The base class only fires a shortcut whose menu item is enabled, and the items' states
        ' are otherwise refreshed only when a dropdown opens. So the matching menu's state is
        ' recomputed before MyBase.ProcessCmdKey looks for a matching shortcut.
        Select Case keyData
            ' Only plain Ctrl+letter falls in this range. Ctrl+S is Keys.Control Or &H53, which
            ' lies between Ctrl+A (&H20041) and Ctrl+Z (&H2005A). Ctrl+Shift+S also carries the
            ' Shift bit &H10000, giving &H30053, which is above the range and goes to Case Else.
            Case Keys.Control Or Keys.A To Keys.Control Or Keys.Z
                MenuFile_DropDownOpening(New Object, New System.EventArgs)
                MenuEdit_DropDownOpening(New Object, New System.EventArgs)
                Return MyBase.ProcessCmdKey(msg, keyData)
            Case Keys.Delete
                MenuEdit_DropDownOpening(New Object, New System.EventArgs)
                Return MyBase.ProcessCmdKey(msg, keyData)
            Case Keys.F2, Keys.F3
                MenuDorios_DropDownOpening(New Object, New System.EventArgs)
                Return MyBase.ProcessCmdKey(msg, keyData)
            Case Keys.F5
                MenuExe_DropDownOpening(New Object, New System.EventArgs)
                Return MyBase.ProcessCmdKey(msg, keyData)
            Case Else
                ' Any other key is reported as not handled, without passing through the base
                ' class.
                Return False
        End Select
    End Function
    '-----------------------------------------------------------------
    Private FormNo As Integer
    ''' <summary>
    ''' Codes returned by GetFormNo and cached in FormNo. They name which MDI child is active, with
    ''' cFormNon for none or an unknown window.
    ''' </summary>
    Private Const cFormNon As Integer = 0
    Private Const cFormTepros As Integer = 1
    Private Const cFormFormula As Integer = 2
    Private Const cFormPicLib As Integer = 3
    '-----------------------------------------------
    Private mnuFileName(MFile) As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' Fills the recent-file array, reads settings and data, shows FormTepros, then may start the
    ''' update check. The recent-file slots must be bound before SetMenuFile runs. LoadTepros must
    ''' run before the other loads and before FormTepros is shown, so that paths and fonts are
    ''' ready.
    ''' </summary>
    Private Sub FormMain_Load( _
                    ByVal eventSender As System.Object, _
                    ByVal eventArgs As System.EventArgs) _
                    Handles MyBase.Load
        ' Slot 0 of mnuFileName stays empty, so file numbers 1 to 7 index the array directly.
        mnuFileName(1) = mnuFileName1 : mnuFileName(2) = mnuFileName2
        mnuFileName(3) = mnuFileName3 : mnuFileName(4) = mnuFileName4
        mnuFileName(5) = mnuFileName5 : mnuFileName(6) = mnuFileName6
        mnuFileName(7) = mnuFileName7
        DoriNo = cDoriosT
        GetAppPath()
        GetID()
        SetMainCaption()
        SetUserMenu()

        LoadForm(Me, Nothing)
        SetInit()
        LoadTepros()
        HelpFile = Path.Combine(SysPath, "Tepros.chm")
        LoadFormula()
        LoadPicLib()
        ' CheckChapNameF is set to True only while this first LoadChapName call runs. The later
        ' reloads after a folder change or after the external tool run with it False.
        CheckChapNameF = True
        LoadChapName()
        CheckChapNameF = False

        ChapNo = 1
        EnableRank = 0
        SetMenuFile()
        FormTepros.Show()
        ' On the first run the stored value is missing, so the default "True" leaves the startup
        ' update check on. The click handler further down stores the value back as "True" or
        ' "False".
        mnuHelpStartVerUp.Checked = CBool(GetSetting(ProjectSubFolder, "VerUp", "StartVerUpF", "True"))
        StartVerUp()
    End Sub

    ''' <summary>
    ''' Writes the settings file first, then the window layout. The settings written are the same
    ''' ones LoadTepros read at startup.
    ''' </summary>
    Private Sub FormMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SaveTepros()
        SaveForm(Me, Nothing)
    End Sub

    Private Sub FormMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        ' Under Mono a shortcut typed in a child window reaches the menu items without passing
        ' ProcessCmdKey, so its handlers also run whenever another child comes to the front.
        MenuFile_DropDownOpening(Nothing, Nothing)
        MenuEdit_DropDownOpening(Nothing, Nothing)
        MenuDorios_DropDownOpening(Nothing, Nothing)
        MenuExe_DropDownOpening(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The File menu has three states. With FormTepros active, every file command is on. With the
    ''' formula or picture library active, only Save and Print are on. With no known child, only
    ''' New, Open and MakePro are on.
    ''' </summary>
    Private Sub MenuFile_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MenuFile.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        Select Case FormNo
            Case cFormTepros
                mnuFileNew.Enabled = True
                mnuOpenFile.Enabled = True
                mnuMakePro.Enabled = True
                mnuSaveFile.Enabled = True
                mnuSaveFileNamed.Enabled = True
                mnuReferFile.Enabled = True
                mnuPrint.Enabled = True
            Case cFormFormula, cFormPicLib
                mnuFileNew.Enabled = False
                mnuOpenFile.Enabled = False
                mnuMakePro.Enabled = False
                mnuSaveFile.Enabled = True
                mnuSaveFileNamed.Enabled = False
                mnuReferFile.Enabled = False
                mnuPrint.Enabled = True
            Case Else
                mnuFileNew.Enabled = True
                mnuOpenFile.Enabled = True
                mnuMakePro.Enabled = True
                mnuSaveFile.Enabled = False
                mnuSaveFileNamed.Enabled = False
                mnuReferFile.Enabled = False
                mnuPrint.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' Edit items are refreshed only when a known child is active. With no child, the items keep
    ''' whatever state SetMenuEdit last gave them.
    ''' </summary>
    Private Sub MenuEdit_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles MenuEdit.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        Select Case FormNo
            Case cFormTepros, cFormFormula, cFormPicLib
                SetMenuEdit()
        End Select
    End Sub

    ''' <summary>
    ''' Refreshes the popup edit menu in the same way as the Edit menu, by calling SetPopUpMenuEdit.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening( _
            ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles ContextMenuStrip1.Opening
        DoInF = False
        FormNo = GetFormNo()
        Select Case FormNo
            Case cFormTepros, cFormFormula, cFormPicLib
                SetPopUpMenuEdit()
        End Select
    End Sub

    ''' <summary>
    ''' MenuDorios1, MenuDorios2 and MenuDorios4 are enabled only while FormTepros is active.
    ''' </summary>
    Private Sub MenuDorios_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                   Handles MenuDorios.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        Select Case FormNo
            Case cFormTepros
                MenuDorios1.Enabled = True
                MenuDorios2.Enabled = True
                MenuDorios4.Enabled = True
            Case Else
                MenuDorios1.Enabled = False
                MenuDorios2.Enabled = False
                MenuDorios4.Enabled = False
        End Select
    End Sub

    ''' <summary>
    ''' There is no Case Else. With no active child, MenuPrint2 keeps its previous enabled state.
    ''' </summary>
    Private Sub MenuExe_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExe.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        Select Case FormNo
            Case cFormTepros
                MenuPrint2.Enabled = True
            Case cFormFormula, cFormPicLib
                MenuPrint2.Enabled = False
        End Select
    End Sub

    Private Sub MenuFormula_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFormula.DropDownOpening
        DoInF = False
    End Sub

    Private Sub MenuPicture_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuPicture.DropDownOpening
        DoInF = False
    End Sub

    Private Sub MenuTool_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool.DropDownOpening
        DoInF = False
    End Sub

    ''' <summary>
    ''' All three window items are first cleared. Then each item is enabled when its form's LoadF is
    ''' set. Only the item for the active child is checked.
    ''' </summary>
    Private Sub MenuWindow_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWindow.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        MenuWindowMain.Enabled = False
        MenuWindowFormula.Enabled = False
        MenuWindowPicture.Enabled = False
        MenuWindowMain.Checked = False
        MenuWindowFormula.Checked = False
        MenuWindowPicture.Checked = False
        If FormTepros.LoadF Then MenuWindowMain.Enabled = True
        If FormFormula.LoadF Then MenuWindowFormula.Enabled = True
        If FormPicLib.LoadF Then MenuWindowPicture.Enabled = True
        Select Case FormNo
            Case cFormTepros
                MenuWindowMain.Checked = True
            Case cFormFormula
                MenuWindowFormula.Checked = True
            Case cFormPicLib
                MenuWindowPicture.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Identifies the active child by its Name string. A child whose name is not one of the three
    ''' known names maps to cFormNon, the same as having no child.
    ''' </summary>
    Private Function GetFormNo() As Integer
        If Me.ActiveMdiChild Is Nothing Then Return cFormNon
        Select Case Me.ActiveMdiChild.Name
            Case "FormTepros"
                Return cFormTepros
            Case "FormFormula"
                Return cFormFormula
            Case "FormPicLib"
                Return cFormPicLib
            Case Else
                Return cFormNon
        End Select
    End Function

    Private Sub MenuFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                            Handles mnuMakePro.Click, _
                            mnuOpenFile.Click, _
                            mnuPrint.Click, _
                            mnuReferFile.Click, _
                            mnuSaveFile.Click, _
                            mnuSaveFileNamed.Click, _
                            mnuFileNew.Click

        Try
            Dim CmdNo As Integer
            ' Each File item's Tag holds its command number. That number is passed unchanged to
            ' the target form's MenuFile.
            CmdNo = CInt(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag)
            ' FormNo is the value cached by the last menu-opening handler or child activation,
            ' not a fresh lookup.
            ' With no active child (cFormNon), commands go to FormTepros.
            Select Case FormNo
                Case cFormNon, cFormTepros
                    FormTepros.MenuFile(CmdNo)
                Case cFormFormula
                    FormFormula.MenuFile(CmdNo)
                Case cFormPicLib
                    FormPicLib.MenuFile(CmdNo)
            End Select
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Recent-file items always go to FormTepros, whichever child is active. The Tag holds the
    ''' 1-based file index used by SetMenuFile.
    ''' </summary>
    Private Sub mnuFileName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuFileName1.Click, mnuFileName2.Click, mnuFileName3.Click, mnuFileName4.Click, mnuFileName5.Click, mnuFileName6.Click, mnuFileName7.Click
        Try
            Dim Index As Integer
            Index = CInt(DirectCast(eventSender, System.Windows.Forms.ToolStripMenuItem).Tag)
            FormTepros.MenuFileName(Index)
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub mnuEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEnd.Click
        Me.Close()
        End
    End Sub

    ''' <summary>
    ''' The menu bar edit items and the popup edit items (next handler) both pass their Tag to
    ''' DoEdit. Matching items must therefore carry matching Tags.
    ''' </summary>
    Private Sub MenuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnDo.Click, _
                                                                                     mnuReDo.Click, _
                                                                                     mnuCut.Click, _
                                                                                     mnuCopy.Click, _
                                                                                     mnuPaste.Click, _
                                                                                     mnuErase.Click, _
                                                                                     mnuFind.Click, _
                                                                                     mnuReplace.Click
        Try
            Dim CmdNo As Integer
            CmdNo = CInt(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag)
            DoEdit(CmdNo)
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub PopUpMenuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pumUnDo.Click, _
                                                                                         pumReDo.Click, _
                                                                                         pumCut.Click, _
                                                                                         pumCopy.Click, _
                                                                                         pumPaste.Click, _
                                                                                         pumErase.Click, _
                                                                                         pumFind.Click, _
                                                                                         pumReplace.Click
        Try
            Dim CmdNo As Integer
            CmdNo = CInt(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag)
            DoEdit(CmdNo)
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tags 1 and 2 set PW to 0 or 1 and open FormSelectPro. Tag 4 lets the user pick a new problem
    ''' folder.
    ''' </summary>
    Private Sub MenuDorios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuDorios1.Click, MenuDorios2.Click, MenuDorios4.Click
        Try
            Dim CmdNo As Integer
            CmdNo = CInt(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag)
            Select Case CmdNo
                Case 1, 2
                    PW = CmdNo - 1
                    FormSelectPro.ShowDialog()
                Case 4
                    DirPath = ProbPath
                    GetFolder(DirPath)
                    ' The chapter and section data is reset only when the dialog reports OK and
                    ' the chosen folder differs from ProbPath.
                    If OkF Then
                        If ProbPath <> DirPath Then
                            ProbPath = DirPath
                            ' The chapter and section arrays and the CF and SF arrays are cleared
                            ' before LoadChapName. This keeps entries from the old folder from
                            ' lingering where the new folder has fewer.
                            Array.Clear(Chapter, 0, Chapter.Length)
                            Array.Clear(Section, 0, Section.Length)
                            Array.Clear(CF, 0, CF.Length)
                            Array.Clear(SF, 0, SF.Length)
                            LoadChapName()
                        End If
                    End If
            End Select
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                 Handles MenuPrint2.Click
        Try
            PW = 1
            If PW = 0 Then
                BitMapA = New Bitmap(1000, 1000)
                GraphicsA = Graphics.FromImage(BitMapA)
                FillBox(0.0!, 0.0!, BitMapA.Width, BitMapA.Height, RGB(255, 255, 255))
                DeviceNo = cScreen
            Else
                DeviceNo = cPrinter
            End If
            ' NewProF decides how the print dialog treats the text. A text without "DEF:" (InStr
            ' returns 0) turns the check off. Otherwise NewProF is True when ChangedPatF is set or
            ' some text is selected, and False when neither holds.
            With FormTepros.Text1
                If InStr(.Text, "DEF:") = 0 Then
                    CheckNewProF = False
                    NewProF = False
                Else
                    CheckNewProF = True
                    If ChangedPatF Or .SelectionLength > 0 Then
                        NewProF = True
                    Else
                        NewProF = False
                    End If
                End If
            End With
            FormPrintCond.ShowDialog()

        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tag 1 opens the formula editor. Tags 2 and 3 become indexes 0 and 1 for
    ''' FormNameList.MenuFormula; for example, mnuDuplicatedFormula with Tag 3 calls MenuFormula(1).
    ''' </summary>
    Private Sub MenuFormula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFormula.Click, mnuUsedFormula.Click, mnuDuplicatedFormula.Click
        Try
            Dim CmdNo As Integer
            CmdNo = CInt(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag)
            Select Case CmdNo
                Case 1
                    ShowForm(FormFormula)
                Case Else
                    FormNameList.MenuFormula(CmdNo - 2)
            End Select
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same mapping as the formula menu. Tag 1 opens the picture library, and Tags 2 and 3 become 0
    ''' and 1 for FormNameList.MenuPic.
    ''' </summary>
    Private Sub MenuPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditPicture.Click, mnuUsedPicture.Click, mnuDuplicatedPicture.Click
        Try
            Dim CmdNo As Integer
            CmdNo = CInt(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag)
            Select Case CmdNo
                Case 1
                    ShowForm(FormPicLib)
                Case Else
                    FormNameList.MenuPic(CmdNo - 2)
            End Select
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool1.Click
        Try
            Dim Size As Single
            Dim TextBackColor, TextForeColor As Integer
            Dim FormSetText As FormSetText

            ' Keeps the font size and colours from before the dialog, so they can be compared once
            ' it closes.
            Size = TextFontSize
            TextBackColor = DoriSub.TextBackColor
            TextForeColor = DoriSub.TextForeColor
            FormSetText = New FormSetText
            FormSetText.ShowDialog()
            FormSetText.Dispose()
            ' OkF is False when the dialog was cancelled, and then nothing is applied.
            If Not OkF Then Exit Sub
            DisplayFontSize = ScreenFontSize

            ' Text boxes are re-fonted only when the size or a colour changed, and only in forms
            ' whose LoadF is set. A form that is not loaded gets no SetTextFont call here.
            If TextFontSize <> Size _
            Or DoriSub.TextBackColor <> TextBackColor _
            Or DoriSub.TextForeColor <> TextForeColor Then
                If FormTepros.LoadF Then SetTextFont(FormTepros.Text1)
                If FormFormula.LoadF Then SetTextFont(FormFormula.Text1)
                If FormPicLib.LoadF Then SetTextFont(FormPicLib.Text1)
                If FormRefer.LoadF Then SetTextFont(FormRefer.Text1)
            End If

        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuToolPro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles MenuToolPro.Click
        ' When UsableA is False, the handler shows a message box and returns without starting the
        ' external editor.
        If Not UsableA Then
            MsgOkI("体験版のため編集できません。")
            Exit Sub
        End If
        Try
            Dim ExeFile As String
            Dim Proc As System.Diagnostics.Process
            ' Starts DoriosG.exe from SysPath and waits for it to exit. The menu thread is blocked
            ' until then. Afterwards the four arrays are cleared and LoadChapName reloads the
            ' chapter names from disk, as the folder change above does.
            ExeFile = Path.Combine(SysPath, "DoriosG.exe")
            Proc = System.Diagnostics.Process.Start(ExeFile)
            Proc.WaitForExit()
            Array.Clear(Chapter, 0, Chapter.Length)
            Array.Clear(Section, 0, Section.Length)
            Array.Clear(CF, 0, CF.Length)
            Array.Clear(SF, 0, SF.Length)
            LoadChapName()
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tags 1, 2 and 3 bring FormTepros, FormFormula or FormPicLib to the front through ShowForm.
    ''' </summary>
    Private Sub MenuWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWindowMain.Click, MenuWindowFormula.Click, MenuWindowPicture.Click
        Try
            Dim CmdNo As Integer
            CmdNo = CInt(DirectCast(sender, System.Windows.Forms.ToolStripMenuItem).Tag)
            Select Case CmdNo
                Case 1
                    ShowForm(FormTepros)
                Case 2
                    ShowForm(FormFormula)
                Case 3
                    ShowForm(FormPicLib)
            End Select
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                           Handles mnuHelp.Click
        Try
            ' Opens the help file whose path was built from SysPath during form load.
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic)
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub mnuHomePage_Click( _
        ByVal eventSender As System.Object, _
        ByVal eventArgs As System.EventArgs) _
            Handles mnuHomePage.Click
        Try
            System.Diagnostics.Process.Start("http://www.zalvolix.example/")
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub mnuHelpVersion_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpVersion.Click
        Try
            DisplayVersion()
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub mnuHelpVerUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpVerUp.Click
        Try
            VerUp(False)
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Flips the check mark, then stores it at once as the string "True" or "False". FormMain_Load
    ''' reads that string back with CBool on the next start.
    ''' </summary>
    Private Sub mnuHelpStartVerUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpStartVerUp.Click
        Try
            If mnuHelpStartVerUp.Checked Then
                mnuHelpStartVerUp.Checked = False
            Else
                mnuHelpStartVerUp.Checked = True
            End If
            SaveSetting(ProjectSubFolder, "VerUp", "StartVerUpF", CStr(mnuHelpStartVerUp.Checked))
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Registration can change UserName and RightUserF, so the caption and the Help menu are
    ''' rebuilt right after it. The same holds for the removal handler below.
    ''' </summary>
    Private Sub mnuHelpResist_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpResist.Click
        Try
            InputProduct()
            SetMainCaption()
            SetUserMenu()
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub mnuHelpRemove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuHelpRemove.Click
        Try
            InputRemoveNo()
            SetMainCaption()
            SetUserMenu()
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub SetMainCaption()
        ' The caption shows UserName inside fixed text.
        Me.Text = "テプロス【" & UserName & "様】"
    End Sub

    ''' <summary>
    ''' When ServerF is set, the update and registration items and their separator are hidden.
    ''' Otherwise exactly one of Resist and Remove is shown, depending on RightUserF.
    ''' </summary>
    Private Sub SetUserMenu()
        If ServerF Then
            mnuHelpVerUp.Visible = False
            mnuHelpStartVerUp.Visible = False
            mnuHelpSepa2.Visible = False
            mnuHelpResist.Visible = False
            mnuHelpRemove.Visible = False
        Else
            mnuHelpResist.Visible = Not RightUserF
            mnuHelpRemove.Visible = RightUserF
        End If
    End Sub

    ''' <summary>
    ''' Shows the first NFile slots as numbered recent files and hides the rest.
    ''' </summary>
    Public Sub SetMenuFile()
        Dim Temp As String
        Dim I As Integer
        If NFile > 0 Then
            ' NFile must not exceed MFile, the size of mnuFileName.
            For I = 1 To NFile
                Temp = UserFileName(I)
                ' Str puts a leading space before a positive number, so Mid$ from position 2
                ' leaves the digits. The "&" turns the digit into the access key. For I = 3 and a
                ' file named Unit1.tpr, the text becomes "&3 Unit1.tpr", and the full path goes
                ' into the tooltip.
                mnuFileName(I).Text = "&" & Mid$(Str(I), 2) & " " & Path.GetFileName(Temp)
                mnuFileName(I).ToolTipText = Temp
                mnuFileName(I).Visible = True
            Next I
            mnuFileSepa4.Visible = True
        End If
        ' Items beyond NFile are hidden. When NFile is MFile this loop does not run.
        For I = NFile + 1 To MFile
            mnuFileName(I).Visible = False
        Next I
    End Sub

    Public Sub MenuPrintDo()
    End Sub

    ''' <summary>
    ''' Writes the settings file. Its field order must stay in step with LoadTepros, because the
    ''' reader takes fields by position and has no names to go by.
    ''' </summary>
    Private Sub SaveTepros()
        Dim FileName As String

        FileName = Path.Combine(LocalAppDataPath, "Tepros.dat")

        ' When ProgramFolderF is set, ProbPath also goes to the settings store. LoadTepros then
        ' ignores the ProbPath read from the file.
        If ProgramFolderF Then
            SaveSetting("ZalvoLix", DoriSub.RegPathDori, _
                                "ProbPath", DoriSub.ProbPath)
        End If

        Try
1:          swOpen(FileName, False)
2:          swWriteData(FileVer)
            ' Every field is written, including ProbPath, even when ProgramFolderF is set. This
            ' keeps the positions of the later fields fixed.
            swWriteData(LocalUserDataPath)
            swWriteData(DoriSub.ProbPath)
            swWriteData(DoriSub.ScreenFontName)
            swWriteData(DoriSub.ScreenFontSize)
            swWriteData(DoriSub.DisplayWidth)
            swWriteData(DoriSub.DisplayHeight)
            swWriteData(DoriSub.DisplayMarginTop)
            swWriteData(DoriSub.DisplayMarginBottom)
            swWriteData(DoriSub.DisplayMarginLeft)
            swWriteData(DoriSub.DisplayMarginRight)
            swWriteData(DoriSub.DisplayFontName)
            swWriteData(DoriSub.DisplayFontSize)
            swWriteData(DoriSub.PaperKind)
            swWriteData(DoriSub.PaperLand)
            swWriteData(DoriSub.PrinterMarginTop)
            swWriteData(DoriSub.PrinterMarginBottom)
            swWriteData(DoriSub.PrinterMarginLeft)
            swWriteData(DoriSub.PrinterMarginRight)
            swWriteData(DoriSub.PrinterFontName)
            swWriteData(DoriSub.PrinterFontSize)
            swWriteData(DoriSub.TextFontName)
            swWriteData(DoriSub.TextFontSize)
            swWriteData(DoriSub.TextFontBold)
            swWriteData(DoriSub.TextFontItalic)
            swWriteData(DoriSub.TextBackColor)
            swWriteData(DoriSub.TextForeColor)
            ' The recent-file count comes before the names, so the reader knows how many
            ' UserFileName entries follow.
            swWriteData(Tepro.NFile)
            For I As Integer = 1 To Tepro.NFile
                swWriteData(Tepro.UserFileName(I))
            Next
            swClose()
            OkF = True
        Catch ex As Exception
            ' If any write fails, the file is closed, an error is shown for this file name, and
            ' OkF is set to False. On success OkF is True.
            swClose()
            DoriSub.ErrorSaveFile(FileName)
            OkF = False
        End Try
    End Sub

    ''' <summary>
    ''' Reads the settings file in the order SaveTepros writes it. Any read failure, such as a
    ''' missing file on first run, is caught and only closes the reader.
    ''' </summary>
    Private Sub LoadTepros()
        Dim FileName, Data As String
        Dim OSVersion As String = ""
        Dim I As Integer

        FileName = Path.Combine(LocalAppDataPath, "Tepros.dat")

        ' The defaults are set first. Fields not reached before a read fails keep their default
        ' values instead of being left empty.
        DoriSub.SetDefaults()

        Try
            srOpen(FileName)

            ' The first field, which SaveTepros writes as FileVer, is read here into OSVersion and
            ' decides the file layout.
            srReadData(OSVersion)
            srReadData(LocalUserDataPath)

            ' The version is compared as a string. Files marked "5.03" or higher carry a ProbPath
            ' field, while older files go straight on to the screen font.
            If OSVersion >= "5.03" Then
                Data = ""
                srReadData(Data)
                ' The stored ProbPath is always read, to keep the position in the file. It is
                ' applied only when ProgramFolderF is False, because otherwise ProbPath comes from
                ' the settings store.
                If Not ProgramFolderF Then DoriSub.ProbPath = Data
            End If
            srReadData(DoriSub.ScreenFontName)
            srReadData(DoriSub.ScreenFontSize)
            srReadData(DoriSub.DisplayWidth)
            srReadData(DoriSub.DisplayHeight)
            srReadData(DoriSub.DisplayMarginTop)
            srReadData(DoriSub.DisplayMarginBottom)
            srReadData(DoriSub.DisplayMarginLeft)
            srReadData(DoriSub.DisplayMarginRight)
            srReadData(DoriSub.DisplayFontName)
            srReadData(DoriSub.DisplayFontSize)
            srReadData(DoriSub.PaperKind)
            srReadData(DoriSub.PaperLand)
            srReadData(DoriSub.PrinterMarginTop)
            srReadData(DoriSub.PrinterMarginBottom)
            srReadData(DoriSub.PrinterMarginLeft)
            srReadData(DoriSub.PrinterMarginRight)
            srReadData(DoriSub.PrinterFontName)
            srReadData(DoriSub.PrinterFontSize)
            srReadData(DoriSub.TextFontName)
            srReadData(DoriSub.TextFontSize)
            srReadData(DoriSub.TextFontBold)
            srReadData(DoriSub.TextFontItalic)
            srReadData(DoriSub.TextBackColor)
            srReadData(DoriSub.TextForeColor)
            ' NFile is read before the file names it counts. SetMenuFile later shows that many
            ' recent-file items.
            srReadData(Tepro.NFile)
            For I = 1 To Tepro.NFile
                srReadData(Tepro.UserFileName(I))
            Next I
            srClose()
        Catch ex As Exception
            srClose()
        End Try
    End Sub
End Class
