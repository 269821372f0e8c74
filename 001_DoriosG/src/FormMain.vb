Option Strict Off
Option Explicit On
''' <summary>
''' DoriosG's MDI main window. Its menus route by the active child's Name, as Tepros's FormMain does.
''' </summary>
Friend Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>The pattern editor that was active when a menu opened (several may be open).</summary>
    Private PatForm As FormPat

    ''' <summary>
    ''' Only three kinds of key are handed to the base class, which matches menu shortcuts: Ctrl
    ''' plus a letter, Delete and F5. Any other key returns False without that call, so menu
    ''' shortcut matching never sees it here.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Running the opening handlers first gives a shortcut the same enabled state and target
        ' form as a menu opened by mouse.
        Select Case keyData
            ' The range runs from Keys.Control plus A to Keys.Control plus Z, so Ctrl+S falls
            ' inside. Ctrl+Shift+S adds the Shift bit, which pushes its value past Ctrl+Z, so it
            ' falls through to Case Else.
            Case Keys.Control Or Keys.A To Keys.Control Or Keys.Z
                ' Both opening handlers run because a Ctrl letter may belong to either menu. They
                ' refresh FormNo and PatForm, which the click handlers read. Both handlers ignore
                ' the sender and event arguments.
                MenuFile_DropDownOpening(New Object, New System.EventArgs)
                MenuEdit_DropDownOpening(New Object, New System.EventArgs)
                Return MyBase.ProcessCmdKey(msg, keyData)
            ' Delete only belongs to the Edit menu, so only that menu's state is refreshed.
            Case Keys.Delete
                MenuEdit_DropDownOpening(New Object, New System.EventArgs)
                Return MyBase.ProcessCmdKey(msg, keyData)
            ' F5 is the Exe menu's shortcut, so only that menu is refreshed before dispatch.
            Case Keys.F5
                MenuExe_DropDownOpening(New Object, New System.EventArgs)
                Return MyBase.ProcessCmdKey(msg, keyData)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' The window state restored by LoadForm here is written back by SaveForm in FormClosed.
    ''' CheckChapNameF is raised only while LoadChapName runs. The chapter list is made an MDI child
    ''' before Show, so it opens inside this window.
    ''' </summary>
    Private Sub FormMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        DoriNo = cDoriosG
        GetAppPath()
        LoadForm(Me, Nothing)
        SetInit()
        SetDefaults()
        HelpFile = IO.Path.Combine(SysPath, "DoriosG.chm")
        LoadFormula()
        LoadPicLib()
        CheckChapNameF = True
        LoadChapName()
        CheckChapNameF = False
        ChapNo = 1
        FormChap.MdiParent = Me
        FormChap.Show()
    End Sub

    Private Sub FormMain_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SaveForm(Me, Nothing)
    End Sub

    ''' <summary>
    ''' PatForm is taken with TryCast before the Nothing check, so it becomes Nothing whenever the
    ''' active child is missing or is not a pattern editor. The kind is chosen by the child's Name,
    ''' and any name not listed gives cFormNon.
    ''' </summary>
    Private Function GetFormNo() As Integer
        PatForm = TryCast(ActiveMdiChild, FormPat)
        If ActiveMdiChild Is Nothing Then Return cFormNon
        Select Case ActiveMdiChild.Name
            Case "FormChap" : Return cFormChap
            Case "FormSec" : Return cFormSec
            Case "FormPat" : Return cFormPat
            Case "FormFormula" : Return cFormFormula
            Case "FormPicLib" : Return cFormPicLib
            Case "FormFound" : Return cFormFound
            Case Else : Return cFormNon
        End Select
    End Function

    Private Sub FormMain_MdiChildActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MdiChildActivate
        ' Under Mono a shortcut typed in a child window reaches the menu items without passing
        ' ProcessCmdKey, so its handlers also run whenever another child comes to the front.
        MenuFile_DropDownOpening(Nothing, Nothing)
        MenuEdit_DropDownOpening(Nothing, Nothing)
        MenuExe_DropDownOpening(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Every opening handler clears DoInF and stores FormNo. The click handlers dispatch on that
    ''' stored value, so a command acts on the child that was active when its menu last opened.
    ''' </summary>
    Private Sub MenuFile_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuFile.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        Dim ListF As Boolean = FormNo = cFormChap Or FormNo = cFormSec
        mnuSaveFile.Enabled = FormNo = cFormPat Or FormNo = cFormFormula Or FormNo = cFormPicLib
        mnuReferFile.Enabled = FormNo = cFormPat
        mnuPrintChap.Enabled = FormNo = cFormChap
        mnuPrintSec.Enabled = ListF
        ' mnuSaveFile.Enabled already covers the pattern, formula and picture editors, so printing
        ' patterns is allowed for them and for both lists.
        mnuPrintPat.Enabled = ListF Or mnuSaveFile.Enabled
        mnuPrintPro.Enabled = ListF Or FormNo = cFormPat
        ' Close is available for any recognised child, including the found list.
        mnuClose.Enabled = FormNo <> cFormNon
    End Sub

    ''' <summary>
    ''' The pattern, formula and picture editors set their own undo and clipboard state through
    ''' SetMenuEdit. The lists get the four clipboard items without undo or redo, and the found list
    ''' or no child gets all of them disabled.
    ''' </summary>
    Private Sub MenuEdit_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuEdit.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        Select Case FormNo
            Case cFormPat, cFormFormula, cFormPicLib
                SetMenuEdit()
            Case Else
                mnuUnDo.Enabled = False
                mnuReDo.Enabled = False
                For Each Item As ToolStripMenuItem In {mnuCut, mnuCopy, mnuPaste, mnuErase}
                    Item.Enabled = FormNo = cFormChap Or FormNo = cFormSec
                Next
        End Select
        mnuInsert.Enabled = FormNo = cFormChap Or FormNo = cFormSec Or FormNo = cFormPat
        mnuDelete.Enabled = mnuInsert.Enabled
        mnuSwap.Enabled = FormNo = cFormPat
        ' Find follows Insert for the lists and the pattern editor, and is also allowed in the
        ' formula and picture editors and the found list. Replace is always enabled exactly when
        ' Find is.
        mnuFind.Enabled = mnuInsert.Enabled Or FormNo = cFormFormula Or FormNo = cFormPicLib Or FormNo = cFormFound
        mnuReplace.Enabled = mnuFind.Enabled
        mnuRename.Enabled = FormNo = cFormChap Or FormNo = cFormSec
    End Sub

    ''' <summary>
    ''' For children other than the editors, only the popup's undo and redo are disabled; its other
    ''' items keep whatever state they had.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        DoInF = False
        FormNo = GetFormNo()
        Select Case FormNo
            Case cFormPat, cFormFormula, cFormPicLib
                SetPopUpMenuEdit()
            Case Else
                pumUnDo.Enabled = False
                pumReDo.Enabled = False
        End Select
    End Sub

    Private Sub MenuExe_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuExe.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        mnuDisplay.Enabled = FormNo = cFormPat
        mnuPrintOut.Enabled = FormNo = cFormPat
    End Sub

    Private Sub MenuTool_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuTool.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        mnuFileNo.Enabled = FormNo = cFormChap Or FormNo = cFormSec
    End Sub

    ''' <summary>
    ''' An item is enabled when its form is loaded, or for patterns when any FormPat is an MDI
    ''' child. Only the item for the active kind is checked.
    ''' </summary>
    Private Sub MenuWindow_DropDownOpening(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWindow.DropDownOpening
        DoInF = False
        FormNo = GetFormNo()
        MenuWindowChap.Enabled = FormChap.LoadF
        MenuWindowSec.Enabled = FormSec.LoadF
        MenuWindowPat.Enabled = FirstPat() IsNot Nothing
        MenuWindowFormula.Enabled = FormFormula.LoadF
        MenuWindowPicture.Enabled = FormPicLib.LoadF
        MenuWindowChap.Checked = FormNo = cFormChap
        MenuWindowSec.Checked = FormNo = cFormSec
        MenuWindowPat.Checked = FormNo = cFormPat
        MenuWindowFormula.Checked = FormNo = cFormFormula
        MenuWindowPicture.Checked = FormNo = cFormPicLib
    End Sub

    ''' <summary>
    ''' This returns the first pattern editor in MdiChildren order, which need not be the last one
    ''' used, or Nothing when none is open.
    ''' </summary>
    Private Function FirstPat() As FormPat
        Return MdiChildren.OfType(Of FormPat).FirstOrDefault()
    End Function

    ''' <summary>
    ''' Each menu item's Tag holds its command number, and CInt turns it into the integer that the
    ''' handlers below switch on.
    ''' </summary>
    Private Function GetTag(ByVal sender As Object) As Integer
        Return CInt(DirectCast(sender, ToolStripMenuItem).Tag)
    End Function

    ''' <summary>
    ''' For the formula and picture editors, tags 1, 3 and 4 are acted on; any other tag does
    ''' nothing there.
    ''' </summary>
    Private Sub MenuFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveFile.Click, mnuReferFile.Click, _
            mnuPrintChap.Click, mnuPrintSec.Click, mnuPrintPat.Click, mnuPrintPro.Click, mnuClose.Click
        Try
            Dim CmdNo As Integer = GetTag(sender)
            Select Case FormNo
                Case cFormPat
                    PatForm.MenuFile(CmdNo)
                Case cFormFormula, cFormPicLib
                    ' Their MenuFile saves with 5 and prints with 10.
                    Select Case CmdNo
                        Case 1, 3
                            ' MenuNo is cleared so that a list print number left by an earlier
                            ' print is not read while the editor saves or prints.
                            MenuNo = 0
                            Dim Index As Integer = If(CmdNo = 1, 5, 10)
                            If FormNo = cFormFormula Then FormFormula.MenuFile(Index) Else FormPicLib.MenuFile(Index)
                        Case 4
                            ActiveMdiChild.Close()
                    End Select
                Case cFormChap, cFormSec
                    Select Case CmdNo
                        Case 4
                            ActiveMdiChild.Close()
                        Case Else
                            ' 11 and 12 print the chapter and section lists, 3 the patterns
                            ' and 5 the problems: MenuNo 1 to 4 of their MenuPrintDo.
                            MenuNo = If(CmdNo > 10, CmdNo - 10, CmdNo \ 2 + 2)
                            Dim F As New FormSetPaper
                            F.ShowDialog()
                    End Select
                ' The found list only takes Close from this menu.
                Case cFormFound
                    If CmdNo = 4 Then ActiveMdiChild.Close()
            End Select
        Catch ex As Exception
            ' Any failure in a command is reported through SystemError instead of escaping the
            ' click event.
            SystemError(ex)
        End Try
    End Sub

    Private Sub mnuEnd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuEnd.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' FormSetPaper hands each page here while MenuNo is above 0.
    ''' </summary>
    Public Sub MenuPrintDo()
        ' Pages go to whichever list was active, or to the pattern editor PatForm captured when
        ' the menu opened. Other kinds of child print nothing here.
        Select Case FormNo
            Case cFormChap
                FormChap.MenuPrintDo()
            Case cFormSec
                FormSec.MenuPrintDo()
            Case cFormPat
                PatForm.MenuPrintDo()
        End Select
    End Sub

    ''' <summary>
    ''' Menu bar items and popup items share this handler, and their Tags alone tell the commands
    ''' apart.
    ''' </summary>
    Private Sub MenuEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnDo.Click, mnuReDo.Click, mnuCut.Click, _
            mnuCopy.Click, mnuPaste.Click, mnuErase.Click, mnuInsert.Click, mnuDelete.Click, mnuSwap.Click, mnuFind.Click, mnuReplace.Click, mnuRename.Click, _
            pumUnDo.Click, pumReDo.Click, pumCut.Click, pumCopy.Click, pumPaste.Click, pumErase.Click, pumFind.Click, pumReplace.Click
        Try
            Dim CmdNo As Integer = GetTag(sender)
            Select Case FormNo
                Case cFormChap
                    FormChap.MenuEdit(CmdNo)
                Case cFormSec
                    FormSec.MenuEdit(CmdNo)
                Case cFormPat
                    ' A pattern editor is reached through the PatForm captured at menu opening.
                    ' DoEdit takes no form, so the formula and picture editors share it.
                    PatForm.DoPat(CmdNo)
                Case cFormFormula, cFormPicLib
                    DoEdit(CmdNo)
                Case cFormFound
                    ' Its MenuEdit finds with 1 and replaces with 2, over the listed sections.
                    If CmdNo > 12 Then FormFound.MenuEdit(CmdNo - 12)
            End Select
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuExe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDisplay.Click, mnuPrintOut.Click
        Try
            If FormNo <> cFormPat Then Exit Sub
            ' PW is set from the tag before MenuPrint runs, so the editor can tell display from
            ' printing out.
            PW = GetTag(sender)
            PatForm.MenuPrint()
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuFormula_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditFormula.Click, _
            mnuFormula1.Click, mnuFormula2.Click, mnuFormula3.Click, mnuFormula4.Click
        Try
            Dim CmdNo As Integer = GetTag(sender)
            ' On a single-line If, the statement after the colon belongs to the Else part. So tags
            ' 1 to 4 run both SepaFormula and MenuFormula, and tag 0 runs neither.
            If CmdNo = 0 Then ShowForm(FormFormula) Else FormFormula.SepaFormula() : FormNameList.MenuFormula(CmdNo)
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuPicture_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditPicture.Click, _
            mnuPicture1.Click, mnuPicture2.Click, mnuPicture3.Click, mnuPicture4.Click
        Try
            Dim CmdNo As Integer = GetTag(sender)
            ' The same single-line If shape applies here: SepaPicLib and MenuPic both run only for
            ' a nonzero tag.
            If CmdNo = 0 Then ShowForm(FormPicLib) Else FormPicLib.SepaPicLib() : FormNameList.MenuPic(CmdNo)
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuTool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChangeFolder.Click, _
            mnuCopySec.Click, mnuMoveSec.Click, mnuFileNo.Click, mnuSetDisplay.Click
        Try
            Select Case GetTag(sender)
                Case 1
                    FormChap.ChangeFolder()
                Case 2
                    ProCopy(1)
                Case 3
                    ProCopy(2)
                Case 4
                    ' FormNo is 1 for the chapter list and 2 for the section list.
                    Dim F As New FormFileNo
                    ' FormFileNo reads the FormNo left by the Tool menu's opening, whose item is
                    ' enabled only for the two lists.
                    F.ShowDialog()
                Case 5
                    Dim F As New FormSetDisplay
                    F.ShowDialog()
            End Select
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuWindow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuWindowChap.Click, _
            MenuWindowSec.Click, MenuWindowPat.Click, MenuWindowFormula.Click, MenuWindowPicture.Click
        Try
            Select Case GetTag(sender)
                Case 1 : ShowForm(FormChap)
                Case 2 : ShowForm(FormSec)
                ' Tag 3 shows the first pattern editor among the MDI children; its item is
                ' disabled when FirstPat finds none.
                Case 3 : ShowForm(FirstPat())
                Case 4 : ShowForm(FormFormula)
                Case 5 : ShowForm(FormPicLib)
            End Select
        Catch ex As Exception
            SystemError(ex)
        End Try
    End Sub

    Private Sub MenuHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelp.Click
        Try
            ' HelpFile was combined from SysPath at load.
            Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic)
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
End Class
