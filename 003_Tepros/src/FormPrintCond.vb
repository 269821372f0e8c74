' Shows a print-settings dialog, then prints or previews through PrintDocument1. The settings are
' paper styles, printer and paper size, the parts to print, and a sort order. Styles live in the
' shared PStyle array (1-based, NPaperStyle entries), and PSNo is the one shown. GetPaperStyle
' writes the controls back into PStyle(PSNo), so it must run before PSNo changes, and
' cmbStyleName_SelectedIndexChanged shows the new style. Before any print, GetOption copies
' everything into shared globals. The PrintPage handler then renders through shared counters
' (StartLine, PrintPageN, PrintDoc) that BeginPrint resets.
Imports System.Drawing.Printing

Friend Class FormPrintCond
    ''' <summary>
    ''' 1-based index into PStyle of the style whose values fill the controls; it defaults to 2
    ''' until LoadPrintStyle or the stored PrintStyleName picks another.
    ''' </summary>
    Dim PSNo As Integer
    ''' <summary>
    ''' False while Load runs and while the style list is rebuilt, so the style combo's handler only
    ''' shows PStyle(PSNo) and neither saves the controls into a style nor changes PSNo.
    ''' </summary>
    Dim LoadF As Boolean
    ''' <summary>
    ''' Slots 0 to 3 hold the four sort letters taken from SortItem after its leading "P"; slot 4 is
    ''' added to SortItem in GetOption like the others.
    ''' </summary>
    Dim SortItem1(4) As String
    Private Sub FormPrintCond_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Static InitN As Integer
        Dim s As String
        Dim i As Integer
        Dim j, n As Integer
        LoadF = False

        LoadForm(Me, Nothing)

        PageSetupDialog1.EnableMetric = True
        ' A Static local in an instance method keeps its value per form instance, so the six
        ' built-in styles are set up only on the first load of this instance.
        If InitN = 0 Then
            n = 1
            PStyle(n).PrintStyleName = "Ｂ４縦１段"
            PStyle(n).PaperKind = Printing.PaperKind.B4.ToString
            PStyle(n).PaperLand = False
            PStyle(n).MarginTop = 15
            PStyle(n).MarginBottom = 15
            PStyle(n).MarginLeft = 15
            PStyle(n).MarginRight = 15
            PStyle(n).ColN = 1
            PStyle(n).MarginCenter = 10
            PStyle(n).PrinterFontSize = 11.0F

            ' Styles 2 to 6 start from style 1 through CopyPrintStyle and then set only name,
            ' paper kind and column count, relying on the copy for margins and font size.
            CopyPrintStyle(PStyle(1), PStyle(2))
            n = 2
            PStyle(n).PrintStyleName = "Ｂ４縦２段"
            PStyle(n).PaperKind = Printing.PaperKind.B4.ToString
            PStyle(n).ColN = 2

            CopyPrintStyle(PStyle(1), PStyle(3))
            n = 3
            PStyle(n).PrintStyleName = "Ｂ５縦１段"
            PStyle(n).PaperKind = Printing.PaperKind.B5.ToString
            PStyle(n).ColN = 1

            CopyPrintStyle(PStyle(1), PStyle(4))
            n = 4
            PStyle(n).PrintStyleName = "Ｂ５縦２段"
            PStyle(n).PaperKind = Printing.PaperKind.B5.ToString
            PStyle(n).ColN = 2

            CopyPrintStyle(PStyle(1), PStyle(5))
            n = 5
            PStyle(n).PrintStyleName = "Ａ４縦１段"
            PStyle(n).PaperKind = Printing.PaperKind.A4.ToString
            PStyle(n).ColN = 1

            CopyPrintStyle(PStyle(1), PStyle(6))
            n = 6
            PStyle(n).PrintStyleName = "Ａ４縦２段"
            PStyle(n).PaperKind = Printing.PaperKind.A4.ToString
            PStyle(n).ColN = 2
            NPaperStyle = 6

            ' The defaults come first so that LoadPrintStyle can overwrite NPaperStyle, PSNo and
            ' the styles from the saved file; if reading fails partway, the values read before the
            ' failure stay.
            PSNo = 2
            LoadPrintStyle()
            InitN = 1
        End If

        ' Characters 2 to 5 of SortItem fill slots 0 to 3; for example "PAHSR" gives A, H, S, R.
        For i = 2 To 5
            SortItem1(i - 2) = Mid(SortItem, i, 1)
        Next

        SetSortItem()

        chkPro.Checked = PPro
        chkAns.Checked = PAns
        chkHint.Checked = PHnt
        chkSol.Checked = PSol

        chkRatio.Checked = PRat

        chkProNo.Checked = PNum

        chkSort.Checked = SortItemF
        SetSort()

        chkNewPro.Enabled = CheckNewProF
        chkNewPro.Checked = NewProF

        cmbStyleName.Items.Clear()
        For j = 1 To NPaperStyle
            cmbStyleName.Items.Add(PStyle(j).PrintStyleName)
        Next
        ' A stored style name picks its style by exact match; with no match, PSNo keeps the value
        ' from the file or the default.
        If PrintStyleName.Length > 0 Then
            For j = 1 To NPaperStyle
                If PStyle(j).PrintStyleName = PrintStyleName Then
                    PSNo = j
                    Exit For
                End If
            Next
        End If

        ' On first use the printer is the one PrintDocument1 starts with.
        If PrinterName Is Nothing Then
            PrinterName = PrintDocument1.PrinterSettings.PrinterName
        End If
        cmbPrinterName.Items.Clear()
        For Each s In Printing.PrinterSettings.InstalledPrinters
            cmbPrinterName.Items.Add(s)
        Next
        ' Selecting the printer fires cmbPrinterName_SelectedIndexChanged, which fills
        ' cmbPaperSize; this must happen before the style is selected below, which looks up paper
        ' sizes in that list.
        For i = 0 To cmbPrinterName.Items.Count - 1
            If cmbPrinterName.Items.Item(i).ToString = PrinterName Then
                cmbPrinterName.SelectedIndex = i
                Exit For
            End If
        Next

        If cmbPrinterName.SelectedIndex < 0 And cmbPrinterName.Items.Count > 0 Then
            ' Used when the stored printer is not installed. With no printer installed the list
            ' stays empty.
            cmbPrinterName.SelectedIndex = 0
        End If

        ' LoadF is still False here, so the style handler only shows PStyle(PSNo) without
        ' overwriting it from the still empty text boxes.
        cmbStyleName.SelectedIndex = PSNo - 1

        btnPrint.Enabled = UsableA
        btnPrinter.Enabled = UsableA
        btnPreview.Enabled = UsableB

        LoadF = True
    End Sub
    Private Sub FormPrintCond_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Keys = eventArgs.KeyCode
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            System.Windows.Forms.Help.ShowHelp(Me, HelpFile, HelpNavigator.Topic, "実行.htm")
        End If
    End Sub

    ''' <summary>
    ''' OkF is cleared whenever the form closes, whatever closed it.
    ''' </summary>
    Private Sub FormPrintCond_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        OkF = False
    End Sub

    Private Sub FormPrintCond_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        SaveForm(Me, Nothing)

    End Sub
    ''' <summary>
    ''' Refills the paper list for the chosen printer and, while adding, preselects each size whose
    ''' kind equals the current style's, so the last match wins; with no match the first size is
    ''' taken.
    ''' </summary>
    Private Sub cmbPrinterName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPrinterName.SelectedIndexChanged
        Dim p As PaperSize
        PrintDocument1.PrinterSettings.PrinterName = cmbPrinterName.Text

        With cmbPaperSize
            .Items.Clear()
            .DisplayMember = "PaperName"
            For Each p In PrintDocument1.PrinterSettings.PaperSizes
                .Items.Add(p)
                If GetPaperKind(p) = PStyle(PSNo).PaperKind Then
                    .SelectedIndex = .Items.Count - 1
                End If
            Next
            If .SelectedIndex < 0 Then
                .SelectedIndex = 0
            End If
        End With
    End Sub

    ''' <summary>
    ''' While LoadF is True the outgoing style is saved first, because GetPaperStyle still uses the
    ''' old PSNo; switching from style 2 to style 5 stores the edits in PStyle(2) and then shows
    ''' PStyle(5).
    ''' </summary>
    Private Sub cmbStyleName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbStyleName.SelectedIndexChanged
        Dim i As Integer

        If LoadF Then
            GetPaperStyle()
            PSNo = cmbStyleName.SelectedIndex + 1
        End If
        With PStyle(PSNo)
            ' Here the first matching paper size is taken; if none matches, any earlier selection
            ' stays and index 0 is used only when nothing is selected.
            For i = 0 To cmbPaperSize.Items.Count - 1
                If GetPaperKind(cmbPaperSize.Items.Item(i)) = .PaperKind Then
                    cmbPaperSize.SelectedIndex = i
                    Exit For
                End If
            Next
            If cmbPaperSize.SelectedIndex < 0 Then
                cmbPaperSize.SelectedIndex = 0
            End If

            If .PaperLand Then
                OptionLand.Checked = True
            Else
                OptionPort.Checked = True
            End If
            txtMarginTop.Text = CStr(.MarginTop)
            txtMarginBottom.Text = CStr(.MarginBottom)
            txtMarginLeft.Text = CStr(.MarginLeft)
            txtMarginRight.Text = CStr(.MarginRight)
            txtColN.Text = CStr(.ColN)
            txtMarginMiddle.Text = CStr(.MarginCenter)
            txtFontSize.Text = CStr(.PrinterFontSize)
        End With
    End Sub

    Private Sub btnStyleName_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnStyleName.Click
        Dim f As Form
        Dim i As Integer

        ' The shown settings are kept in their style before the list changes.
        GetPaperStyle()
        f = New FormPrintStyleName
        f.ShowDialog()
        f.Dispose()
        ' The style list may have changed, so the selection goes back to the first style, whose
        ' settings are shown without writing the old ones into it.
        PSNo = 1
        LoadF = False

        cmbStyleName.Items.Clear()
        For i = 1 To NPaperStyle
            cmbStyleName.Items.Add(PStyle(i).PrintStyleName)
        Next
        cmbStyleName.SelectedIndex = PSNo - 1
        LoadF = True

    End Sub
    ''' <summary>
    ''' The shown edits are stored into the current style before all styles are written to the file.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        GetPaperStyle()
        SavePrintStyle()
    End Sub
    ''' <summary>
    ''' One handler serves all five margin boxes and checks each against the range 0 to 100 through
    ''' CheckTextLeave.
    ''' </summary>
    Private Sub txtMargin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMarginTop.Leave, txtMarginBottom.Leave, txtMarginLeft.Leave, txtMarginRight.Leave, txtMarginMiddle.Leave
        Dim tb As System.Windows.Forms.TextBox = eventSender
        With tb
            CheckTextLeave(.Text, 0, 100, 0)
        End With
    End Sub
    Private Sub txtColN_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColN.Leave
        CheckTextLeave(txtColN.Text, 1, 10, 0)
    End Sub
    Private Sub txtFontSize_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFontSize.Leave

        CheckTextLeave(txtFontSize.Text, 1, 72, 0)

    End Sub
    ''' <summary>
    ''' GetOption runs first, ending with SetPage, before DoriSub.PageSetting becomes the document's
    ''' default page settings; the form closes only after printing, so cancelling the print dialog
    ''' keeps it open.
    ''' </summary>
    Private Sub btnPrinter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrinter.Click
        GetOption()

        PrintDocument1.DefaultPageSettings = DoriSub.PageSetting

        PrintDialog1.AllowPrintToFile = False
        PrintDialog1.Document = PrintDocument1
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            PrintDocument1.Print()
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Uses the same option and page-setting steps as printing, then shows the preview with the
    ''' window state and zoom saved when the preview was last closed.
    ''' </summary>
    Private Sub btnPreview_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles btnPreview.Click
        Dim s As Windows.Forms.ToolStrip
        GetOption()

        PrintDocument1.DefaultPageSettings = DoriSub.PageSetting

        PrintPreviewDialog1.StartPosition = FormStartPosition.Manual
        LoadForm(PrintPreviewDialog1, "PrintPreviewDialog1")

        With PrintPreviewDialog1
            ' GetSetting returns text, which is converted implicitly; with no saved values the
            ' window is maximized and zoom is 1.
            .WindowState = GetSetting(ProjectSubFolder, "PrintPreviewDialog1", "WindowState", CStr(FormWindowState.Maximized))
            .PrintPreviewControl.Zoom = GetSetting(ProjectSubFolder, "PrintPreviewDialog1", "Zoom", CStr(1))
        End With

        ' When printing is not allowed, the preview's own print button is found by control name
        ' and disabled; if that lookup throws, the preview is not shown at all.
        If Not UsableA Then
            Try
                s = TryCast(PrintPreviewDialog1.Controls("toolStrip1"), ToolStrip)
                If Not s Is Nothing Then
                    s.Items("printToolStripButton").Enabled = False
                End If
            Catch ex As System.Exception
                Exit Sub
            End Try
        End If

        PrintPreviewDialog1.Document = PrintDocument1
        Try
            PrintPreviewDialog1.ShowDialog()
        Catch
            MsgOkE(ErrorToString)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the window state, zoom and form position, which btnPreview_Click reads back the next
    ''' time.
    ''' </summary>
    Private Sub PrintPreviewDialog1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles PrintPreviewDialog1.FormClosing
        SaveSetting(ProjectSubFolder, "PrintPreviewDialog1", "WindowState", CStr(PrintPreviewDialog1.WindowState))
        SaveSetting(ProjectSubFolder, "PrintPreviewDialog1", "Zoom", CStr(PrintPreviewDialog1.PrintPreviewControl.Zoom))
        SaveForm(PrintPreviewDialog1, "PrintPreviewDialog1")
    End Sub
    ''' <summary>
    ''' Prints straight to the printer named in GetOption without showing a dialog; the form closes
    ''' even when printing fails, after the error is shown.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        GetOption()

        PrintDocument1.DefaultPageSettings = DoriSub.PageSetting
        PrintDialog1.Document = PrintDocument1

        Try
            PrintDocument1.Print()
        Catch
            MsgOkE(ErrorToString)
        End Try
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Moves every choice on the form into the shared variables that the printing code reads, and
    ''' ends with SetPage.
    ''' </summary>
    Private Sub GetOption()
        Dim j As Integer = 0

        PrinterName = cmbPrinterName.Text

        GetPaperStyle()

        PPro = chkPro.Checked
        PAns = chkAns.Checked
        PHnt = chkHint.Checked
        PSol = chkSol.Checked
        PRat = chkRatio.Checked
        PNum = chkProNo.Checked

        SortItemF = chkSort.Checked

        ' Each True Boolean counts as -1 in this sum, so -1 means exactly one part is checked; for
        ' example, only answers gives 0 + -1 + 0 + 0 = -1.
        If PPro + PAns + PHnt + PSol = -1 Then
            POnlyOne = True
        Else
            POnlyOne = False
        End If
        ' Rebuilds SortItem as "P" plus the current order; after moving hints above answers it
        ' becomes "PHASR".
        SortItem = "P"
        For j = 0 To 4
            SortItem = SortItem & SortItem1(j)
        Next

        NewProF = chkNewPro.Checked

        With PStyle(PSNo)
            PrintStyleName = .PrintStyleName
            PaperKind = .PaperKind
            PaperLand = .PaperLand
            MarginTopM = .MarginTop
            MarginBottomM = .MarginBottom
            MarginLeftM = .MarginLeft
            MarginRightM = .MarginRight
            ColN = .ColN
            MarginCenterM = .MarginCenter
            PrinterFontSize = .PrinterFontSize
        End With

        ' Keeps the PaperSize object chosen in the combo, not just its kind.
        PaperSize = cmbPaperSize.SelectedItem

        SetPage()

    End Sub
    ''' <summary>
    ''' Writes the controls into PStyle(PSNo). Val reads leading digits and gives 0 for text without
    ''' them, so "12mm" becomes 12 and "abc" becomes 0.
    ''' </summary>
    Private Sub GetPaperStyle()
        With PStyle(PSNo)
            .PaperKind = GetPaperKind(cmbPaperSize.SelectedItem)

            If OptionLand.Checked Then
                .PaperLand = True
            Else
                .PaperLand = False
            End If

            .MarginTop = Val(txtMarginTop.Text)
            .MarginBottom = Val(txtMarginBottom.Text)
            .MarginLeft = Val(txtMarginLeft.Text)
            .MarginRight = Val(txtMarginRight.Text)
            .ColN = Val(txtColN.Text)
            .MarginCenter = Val(txtMarginMiddle.Text)
            .PrinterFontSize = Val(txtFontSize.Text)
        End With
    End Sub
    ''' <summary>
    ''' Writes the version, the style count and the current style number, then per style its name on
    ''' its own line followed by nine values. LoadPrintStyle reads in the same order, so both must
    ''' change together; on failure the writer is closed, the error is reported and OkF is set
    ''' False.
    ''' </summary>
    Private Sub SavePrintStyle()
        Dim FNm1 As String
        Dim n As Integer

        FNm1 = System.IO.Path.Combine(LocalAppDataPath, "PrintStyle.dat")
        Try
1:          swOpen(FNm1, False)

2:          swWriteData(FileVer)

            swWriteData(NPaperStyle)
            swWriteData(PSNo)

            For n = 1 To NPaperStyle
                With PStyle(n)
                    swWriteLine(.PrintStyleName)
                    swWriteData(.PaperKind)
                    swWriteData(.PaperLand)
                    swWriteData(.MarginTop)
                    swWriteData(.MarginBottom)
                    swWriteData(.MarginLeft)
                    swWriteData(.MarginRight)
                    swWriteData(.ColN)
                    swWriteData(.MarginCenter)
                    swWriteData(.PrinterFontSize)
                End With
            Next

            swClose()

            OkF = True

        Catch
            swClose()
            ErrorSaveFile(FNm1)
            OkF = False
        End Try
    End Sub
    ''' <summary>
    ''' Reads the file written by SavePrintStyle in the same order. The first value is the file
    ''' version; any failure closes the reader without a message.
    ''' </summary>
    Private Sub LoadPrintStyle()
        Dim FNm1 As String
        Dim n As Integer
        Dim s As String = ""

        FNm1 = System.IO.Path.Combine(LocalAppDataPath, "PrintStyle.dat")
        Try
            srOpen(FNm1)
            srReadData(s)
            srReadData(NPaperStyle)
            srReadData(PSNo)

            For n = 1 To NPaperStyle
                With PStyle(n)
                    srReadLine(.PrintStyleName)
                    srReadData(.PaperKind)
                    srReadData(.PaperLand)
                    srReadData(.MarginTop)
                    srReadData(.MarginBottom)
                    srReadData(.MarginLeft)
                    srReadData(.MarginRight)
                    srReadData(.ColN)
                    srReadData(.MarginCenter)
                    srReadData(.PrinterFontSize)
                End With

            Next


            srClose()

        Catch
            srClose()

        End Try

    End Sub
    ''' <summary>
    ''' Resets the shared counters at the start of each print or preview run, so PrintPage sees
    ''' StartLine = 1 on its first page.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles PrintDocument1.BeginPrint
        StartLine = 1 'start from first line
        PrintPageN = 0
        PrintDoc = ""
    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles _
            PrintDocument1.PrintPage

        Try
            'printing a page
            PrinterObject = e
            GraphicsA = e.Graphics

            ' The print setup (SetPrint, told whether this is a preview, then SetTepros) runs only
            ' on the first page of a run.
            If StartLine = 1 Then
                SetPrint(Me.PrintDocument1, CType(sender, PrintDocument).PrintController.IsPreview)
                SetTepros()
            End If

            ' PrintDo is called repeatedly while PrintPageN stays above 0.
            While PrintPageN > 0
                PrintDo(PrintDoc)

            End While

            'has more pages?
            If StartLine > 0 Then
                PrintT()
            Else
                PrinterObject.HasMorePages = False
            End If
        Catch ex As NextPageException
            PrinterObject.HasMorePages = True

        Catch ex As PatternException
            PrinterObject.HasMorePages = False

        Catch e1 As System.Exception
            SystemError(e1)

        End Try

    End Sub

    ''' <summary>
    ''' Moves the selected sort item up one place by swapping letters, rebuilds the list and keeps
    ''' the moved item selected; row 0, or no selection (-1), does nothing.
    ''' </summary>
    Private Sub btnSortUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortUp.Click
        Dim n As Integer

        n = lstSort.SelectedIndex
        If n > 0 Then
            VBAll.Swap(SortItem1(n), SortItem1(n - 1))
            Call SetSortItem()
            lstSort.SelectedIndex = n - 1
        End If
    End Sub

    ''' <summary>
    ''' Moves the selected item down one place; row 3 is the last of the four, so it does nothing
    ''' there.
    ''' </summary>
    Private Sub btnSortDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSortDown.Click
        Dim n As Integer

        n = lstSort.SelectedIndex
        If n < 3 Then
            VBAll.Swap(SortItem1(n), SortItem1(n + 1))
            Call SetSortItem()
            lstSort.SelectedIndex = n + 1
        End If
    End Sub

    ''' <summary>
    ''' Shows the four sort letters by the captions of their check boxes (A answers, H hints, S
    ''' solutions, R ratio); any other letter adds no row, leaving the list shorter.
    ''' </summary>
    Private Sub SetSortItem()
        Dim c As String
        Dim i As Integer

        lstSort.Items.Clear()

        For i = 0 To 3
            c = SortItem1(i)
            If c = "A" Then
                lstSort.Items.Add(chkAns.Text)
            ElseIf c = "H" Then
                lstSort.Items.Add(chkHint.Text)
            ElseIf c = "S" Then
                lstSort.Items.Add(chkSol.Text)
            ElseIf c = "R" Then
                lstSort.Items.Add(chkRatio.Text)
            End If

        Next
    End Sub

    Private Sub chkSort_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSort.CheckedChanged
        SetSort()
    End Sub
    ''' <summary>
    ''' Enables the sort list and its buttons only when sorting is checked. Enabling selects the
    ''' first row so the up and down buttons have a selection, and disabling clears it.
    ''' </summary>
    Private Sub SetSort()
        Dim e As Boolean

        e = chkSort.Checked

        lstSort.Enabled = e
        btnSortUp.Enabled = e
        btnSortDown.Enabled = e

        If e Then
            lstSort.SelectedIndex = 0
        Else
            lstSort.SelectedIndex = -1
        End If
    End Sub
End Class
