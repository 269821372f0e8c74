''' <summary>DoriosG's row editing, search, section copying and library jobs.</summary>
<Collection("One user")>
Public Class DoriosGToolTests
    ''' <summary>
    ''' Main closes windows that earlier tests left open and returns the shared main form.
    ''' </summary>
    Private ReadOnly F As DoriosG.FormMain = DoriosGApp.Main()
    Private ReadOnly Chap As DoriosG.FormChap = DForms.FormChap

    <Fact>
    Public Sub CopiedChapterRowsArePastedWithACopyOfTheirFolder()
        Chap.Activate()
        ' Chapter row 2 is copied and pasted into the empty row 10.
        SelectRow(Chap.DataGridView1, 2)
        Click(F.MenuEdit, F.mnuCopy)
        SelectRow(Chap.DataGridView1, 10)
        Click(F.MenuEdit, F.mnuPaste)
        Dim Copy = DoriosG.DoriSub.Chapter(10)
        Assert.Equal("文字式", Copy.Name)
        ' The pasted chapter gets its own FileNo, so its folder is a copy rather than a share of
        ' the source's folder.
        Assert.NotEqual(DoriosG.DoriSub.Chapter(2).FileNo, Copy.FileNo)
        Assert.True(File.Exists(Path.Combine(DBank, "CHAP" & Copy.FileNo, "PROB2.PAT")))
        ' Deleting an empty chapter and the copy, which holds sections, and cancelling at the
        ' copy: the empty chapter is gone from the list too.
        Chap.Activate()
        SelectRow(Chap.DataGridView1, 9)
        ' A new empty chapter is made at row 9, just above the copy.
        Answering(Sub() Chap.ChapSelect(), OnDialog:=Naming("空の章"))
        Chap.Activate()
        SelectRow(Chap.DataGridView1, 9)
        ' Grid row index 9 is chapter row 10, the copy. Selecting one of its cells as well puts
        ' both chapters into one erase.
        Chap.DataGridView1.Rows(9).Cells(0).Selected = True
        ' Cancel answers the question about the copy, which holds sections; the empty chapter
        ' above it is still removed.
        Click(F.MenuEdit, F.mnuErase, Answer:=DialogResult.Cancel)
        ' Index 8 is chapter 9, now blank, while index 9 still holds the copy.
        Assert.Equal("", CStr(Chap.DataGridView1.Rows(8).Cells(0).Value))
        Assert.Equal("文字式", CStr(Chap.DataGridView1.Rows(9).Cells(0).Value))
    End Sub

    <Fact>
    Public Sub FindListsTheSectionsWhosePatternsHoldTheWord()
        Chap.Activate()
        ' Selecting every row makes the search cover all chapters.
        Chap.DataGridView1.SelectAll()
        Click(F.MenuEdit, F.mnuFind, Sub(D)
                                         CType(D, DoriosG.FormFindCond).Combo1.Text = "分配法則"
                                         CType(D, DoriosG.FormFindCond).btnOK.PerformClick()
                                     End Sub)
        Dim Found = DForms.FormFound.DataGridView1
        ' Section 2 of chapter 2 (and of any copy of that chapter) holds the word.
        Assert.InRange(DForms.FormFound.N, 1, 2)
        ' Each of the first N result rows is checked by joining all of its cells with spaces and
        ' looking for the word.
        For I As Integer = 0 To DForms.FormFound.N - 1
            Assert.Contains("分配法則", String.Join(" ", Found.Rows(I).Cells.Cast(Of DataGridViewCell).Select(Function(C) CStr(C.Value))))
        Next
        DForms.FormFound.Close()
    End Sub

    <Fact>
    Public Sub SectionsAreCopiedIntoAnotherProblemFolder()
        Dim Other As String = Path.Combine(NewFolder(), "Problem")
        Directory.CreateDirectory(Other)
        Dim Sections As Integer = 0
        Dim Fits As Boolean = False
        ' The same handler answers each dialog of the job in turn, told apart by the form's type
        ' name.
        Click(F.MenuTool, F.mnuCopySec, Sub(D)
                                            Select Case D.GetType().Name
                                                Case "FormInputFolder"
                                                    ' FolderA is the source bank and FolderB the empty
                                                    ' target.
                                                    CType(D, DoriosG.FormInputFolder).txtFolderA.Text = DBank
                                                    CType(D, DoriosG.FormInputFolder).txtFolderB.Text = Other
                                                    CType(D, DoriosG.FormInputFolder).btnOK.PerformClick()
                                                Case "FormSelectChap"
                                                    ' Fits is recorded while the chapter picker is open
                                                    ' and checked once the job ends.
                                                    Fits = RowsFitFont(CType(D, DoriosG.FormSelectChap).List1)
                                                    PressOn(CType(D, DoriosG.FormSelectChap).List1, Keys.Enter)
                                                Case "FormSelectSec"
                                                    ' From section 1, to section 2, into section 1.
                                                    Sections += 1
                                                    ' The section pickers are counted: the first and
                                                    ' third pick index 0 and the second picks index 1,
                                                    ' so Sections ends at 3.
                                                    CType(D, DoriosG.FormSelectSec).List1.SelectedIndex = If(Sections = 2, 1, 0)
                                                    PressOn(CType(D, DoriosG.FormSelectSec).List1, Keys.Enter)
                                            End Select
                                        End Sub)
        Assert.Equal(3, Sections)
        Assert.True(Fits)
        Assert.Contains("正負の数", ReadSjis(Path.Combine(Other, "CHAP.NAM")))
        Assert.Equal(ReadSjis(Path.Combine(DBank, "CHAP1", "PROB2.PAT")), ReadSjis(Path.Combine(Other, "CHAP1", "PROB2.PAT")))
        Assert.Contains("正負の数の減法", ReadSjis(Path.Combine(Other, "CHAP1", "PAT.NAM")))
        ' The source file stays where it was, so the job is a copy and not a move.
        Assert.True(File.Exists(Path.Combine(DBank, "CHAP1", "PROB2.PAT")))
    End Sub

    <Fact>
    Public Sub FileNumbersListEachChaptersFolder()
        Chap.Activate()
        Dim Rows As New List(Of String)
        Click(F.MenuTool, F.mnuFileNo, Sub(D)
                                           Dim Grid = CType(D, DoriosG.FormFileNo).DataGridView1
                                           ' Only the first grid row is read, joined as
                                           ' name|folder.
                                           Rows.Add(CStr(Grid.Rows(0).Cells(0).Value) & "|" & CStr(Grid.Rows(0).Cells(1).Value))
                                           D.Close()
                                       End Sub)
        Assert.Equal({"正負の数|CHAP1"}, Rows)
    End Sub

    <Fact>
    Public Sub TheFormulaLibraryIsEditedAndItsNamesListed()
        ' The File menu was last opened over a pattern editor.
        Dim Pat = OpenPattern(1, 1)
        Pat.Activate()
        ' Opening and then hiding the File menu leaves it as the last menu opened over the editor.
        F.MenuFile.ShowDropDown()
        F.MenuFile.HideDropDown()
        Click(F.MenuFormula, F.mnuEditFormula)
        Dim Formula As TextBox = DForms.FormFormula.Text1
        Assert.Contains("解の公式", Formula.Text)
        ' Both libraries are edited and saved to the problem folder, the formulas with Ctrl+S.
        Formula.Select(Formula.TextLength, 0)
        ' vbCr stands for each Enter key; the saved file holds vbCrLf line breaks.
        TypeText(Formula, "円の面積" & vbCr & "S=πr^2" & vbCr)
        Answering(Sub() PressKey(Formula, Keys.Control Or Keys.S))
        Assert.Contains("円の面積" & vbCrLf & "S=πr^2", ReadSjis(Path.Combine(DBank, "Formula.txt")))
        Click(F.MenuPicture, F.mnuEditPicture)
        DForms.FormPicLib.Text1.AppendText("Sub Dot(a)" & vbCrLf & "Line(0,0)-(a,a)" & vbCrLf & "EndSub" & vbCrLf)
        ' With the picture library active, File > Save writes Picture.txt.
        Click(F.MenuFile, F.mnuSaveFile)
        Assert.Contains("Sub Dot(a)", ReadSjis(Path.Combine(DBank, "Picture.txt")))
        ' The name lists read the libraries just edited.
        Click(F.MenuFormula, F.mnuFormula1)
        ' The name lists are read back from the files just saved, so they already include the new
        ' entries.
        Assert.Contains("円の面積", DForms.FormNameList.List1.Items.Cast(Of Object).Select(Function(O) O.ToString()))
        Assert.True(RowsFitFont(DForms.FormNameList.List1))
        Click(F.MenuPicture, F.mnuPicture1)
        Assert.Contains("Dot", DForms.FormNameList.List1.Items.Cast(Of Object).Select(Function(O) O.ToString()))
        Pat.Close()
    End Sub

    <Fact>
    Public Sub NameListsShowDuplicateUndefinedAndUnusedNames()
        Dim Other As String = Path.Combine(NewFolder(), "Problem")
        Directory.CreateDirectory(Path.Combine(Other, "CHAP1"))
        ' Head is the header written at the top of both library files below.
        Const Head As String = ";ProjectName=Dorios" & vbCrLf & ";FileVersion=5.03" & vbCrLf
        WriteSjis(Path.Combine(Other, "CHAP.NAM"), "5.03,1,章" & vbCrLf & "1,")
        WriteSjis(Path.Combine(Other, "CHAP1", "PAT.NAM"), "5.03,1,節" & vbCrLf & "1,1,1")
        ' The single problem uses the formulas 解の公式 and 未定義 and the pictures 円 and 三角.
        WriteSjis(Path.Combine(Other, "CHAP1", "PROB1.PAT"), "5.03" & vbCrLf & "#=1" & vbCrLf & "&計算&" & vbCrLf & "{a=#}x;F 解の公式$+;F 未定義$\円(a)\三角(a)" & vbCrLf & "x\" & vbCrLf)
        ' 解の公式 is defined twice and 使わない公式 once, and 未定義 is not defined at all.
        WriteSjis(Path.Combine(Other, "Formula.txt"), Head & "解の公式" & vbCrLf & "x=1" & vbCrLf & "解の公式" & vbCrLf & "x=2" & vbCrLf & "使わない公式" & vbCrLf & "y=0" & vbCrLf)
        Dim Sub1 As String = "(r)" & vbCrLf & "Line(0,0)-(r,r)" & vbCrLf & "EndSub" & vbCrLf
        ' 円 is defined twice and 四角 once, each with the same parameters and body from Sub1.
        WriteSjis(Path.Combine(Other, "Picture.txt"), Head & "Sub 円" & Sub1 & "Sub 円" & Sub1 & "Sub 四角" & Sub1)
        Dim Lists As New List(Of String)
        Dim Listed As Action(Of Form) = Sub(D)
                                            ' Each list is recorded as its items joined with
                                            ' commas, ending with the count entry, and the dialog
                                            ' is then closed.
                                            Lists.Add(String.Join(",", CType(D, DoriosG.FormNameList).List1.Items.Cast(Of Object)))
                                            D.Close()
                                        End Sub
        Try
            DForms.FormChap.Activate()
            Click(F.MenuTool, F.mnuChangeFolder, ChoosingFolder(F.FolderBrowserDialog1, Other))
            ' Three formula lists and then three picture lists are produced, giving six strings in
            ' the order compared at the end.
            For Each Item In {F.mnuFormula2, F.mnuFormula3, F.mnuFormula4}
                Click(F.MenuFormula, Item, Listed)
            Next
            For Each Item In {F.mnuPicture2, F.mnuPicture3, F.mnuPicture4}
                Click(F.MenuPicture, Item, Listed)
            Next
        Finally
            DForms.FormChap.Activate()
            ' Switching back to DBank inside Finally keeps later tests on the copied bank.
            Click(F.MenuTool, F.mnuChangeFolder, ChoosingFolder(F.FolderBrowserDialog1, DBank))
        End Try
        ' A name defined twice counts its first definition only, so the second is unused.
        Assert.Equal({"解の公式,（以上1個）", "未定義,（以上1個）", "解の公式,使わない公式,（以上2個）",
                      "円,（以上1個）", "三角,（以上1個）", "円,四角,（以上2個）"}, Lists)
    End Sub
End Class
