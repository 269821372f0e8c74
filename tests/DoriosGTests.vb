Imports System.Reflection

<Collection("One user")>
Public Class DoriosGTests
    <Fact>
    Public Sub StartRefusesProblemEditingInTheTrialBeforeAnyWindowOpens()
        Dim App As New DoriosG.My.MyApplication
        Dim E As New ApplicationServices.StartupEventArgs(New ObjectModel.ReadOnlyCollection(Of String)(New List(Of String)))
        Dim Startup = GetType(DoriosG.My.MyApplication).GetMethod("MyApplication_Startup", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim Windows As Integer = Application.OpenForms.Count
        Dim Licensed As Boolean = DoriosG.VBAll.UsableA
        Shown.Clear()
        Answering(Sub() Startup.Invoke(App, {App, E}))
        DoriosG.VBAll.UsableA = Licensed
        Assert.True(E.Cancel)
        Assert.StartsWith("体験版です。", Shown.First())
        Assert.Equal("体験版のため編集できません。", Shown.Last())
        Assert.Equal(Windows, Application.OpenForms.Count)
    End Sub

    <Fact>
    Public Sub BehindTheGateTheMainWindowShowsTheChapters()
        DoriosGApp.Main()
        Assert.True(DForms.FormChap.Visible)
        Assert.Same(DForms.FormMain, DForms.FormChap.MdiParent)
        Assert.Equal("正負の数", DForms.FormChap.DataGridView1.Rows(0).Cells(0).Value)
        Assert.Equal("文字式", DForms.FormChap.DataGridView1.Rows(1).Cells(0).Value)
    End Sub
End Class

''' <summary>
''' DoriosG's FormMain, created behind the licence gate: the test's own call makes the user a
''' licensed one, on a copy of the problem bank.
''' </summary>
Module DoriosGApp
    Private Started As Boolean
    ''' <summary>DoriosG's own copy of the problem bank, apart from Tepros's.</summary>
    Public DBank As String

    Public ReadOnly Property DForms As DoriosG.My.MyProject.MyForms
        Get
            Return DoriosG.My.MyProject.Forms
        End Get
    End Property

    Public Function Main() As DoriosG.FormMain
        If Not Started Then
            Started = True
            DBank = CopyBank()
            DoriosG.VBAll.UsableA = True
            Answering(Sub() DForms.FormMain.Show())
            ' Wide enough for every menu, as a user would make it.
            DForms.FormMain.Width = 1200
        End If
        ' Windows that an earlier test left open are closed first, changes dropped.
        For Each Child As Form In DForms.FormMain.MdiChildren.ToList()
            If TypeOf Child Is DoriosG.FormPat OrElse TypeOf Child Is DoriosG.FormFound Then
                Answering(Sub() Child.Close(), OnDialog:=Sub(D) CType(D, DoriosG.FormPatEnd).btnDiscard.PerformClick())
            End If
        Next
        If DForms.FormPatAux.Visible Then DForms.FormPatAux.Close()
        Return DForms.FormMain
    End Function

    ''' <summary>
    ''' Answers the section-name or the chapter-name dialog (FormInputSecName, FormInputChapName),
    ''' which both have Text1 and btnOK, with the name Name.
    ''' </summary>
    Public Function Naming(ByVal Name As String) As Action(Of Form)
        Return Sub(D)
                   D.Controls("Text1").Text = Name
                   CType(D.Controls("btnOK"), Button).PerformClick()
               End Sub
    End Function

    ''' <summary>Opens chapter ChapRow's section list with Enter and makes it the active window.</summary>
    Public Function OpenChapter(ByVal ChapRow As Integer) As DoriosG.FormSec
        Dim Chap = DForms.FormChap
        Chap.Activate()
        SelectRow(Chap.DataGridView1, ChapRow)
        Answering(Sub() PressOn(Chap.DataGridView1, Keys.Enter))
        DForms.FormSec.Activate()
        Return DForms.FormSec
    End Function

    ''' <summary>Opens section Sec of chapter ChapRow in the pattern editor.</summary>
    Public Function OpenPattern(ByVal ChapRow As Integer, ByVal Sec As Integer) As DoriosG.FormPat
        SelectRow(OpenChapter(ChapRow).DataGridView1, Sec)
        Answering(Sub() DForms.FormSec.SecSelect())
        Return DForms.FormPat
    End Function
End Module
