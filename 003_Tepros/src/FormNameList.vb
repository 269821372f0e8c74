''' <summary>
''' Shows a modal list of formula names or figure names, either every entry or only the repeated
''' ones, chosen by MenuP 1 or 2. Each menu method first calls its library's Sepa routine, then
''' fills List1 from the shared arrays. It appends a total line and opens the dialog, or shows a
''' message when nothing was found. LoadF is true only between Load and FormClosed.
''' </summary>
Friend Class FormNameList
  Public LoadF As Boolean
  Private Sub FormNameList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    LoadForm(Me, Nothing)
    List1.Font = New Font(ScreenFontName, ScreenFontSize)
    LoadF = True
  End Sub
  Private Sub FormNameList_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    SaveForm(Me, Nothing)
    LoadF = False
  End Sub
  Public Sub MenuFormula(ByRef MenuP As Integer)
    Dim i, j As Integer
    Dim Title As String : Title = ""
    FormFormula.SepaFormula()
    List1.Items.Clear()
    Select Case MenuP
      Case 1
        Title = "公式名"
        For i = 1 To FormulaN
          List1.Items.Add(Formula(0, i))
        Next i
      Case 2
        Title = "重複公式名"
        For i = 1 To FormulaN
          Dim ItemName As String = Formula(0, i)
          ' Scanning only later entries and stopping at the first match means a name that occurs
          ' three times is listed twice.
          For j = i + 1 To FormulaN
            If (ItemName = Formula(0, j)) Then
              List1.Items.Add(ItemName) : Exit For
            End If
          Next j
        Next i
    End Select
    ' A MenuP other than 1 or 2 leaves the list empty, so only the message appears.
    If List1.Items.Count > 0 Then
      Me.Text = Title
      ' The count is read before this line is added, so it counts names only.
      List1.Items.Add("（以上" & List1.Items.Count.ToString & "個）")
      List1.SelectedIndex = 0
      Me.ShowDialog()
    Else
      MsgOkI(Title & "はありません。")
    End If
  End Sub

  Public Sub MenuPic(ByRef MenuP As Integer)
    Dim i, j As Integer
    Dim Title As String : Title = ""
    FormPicLib.SepaPicLib()
    List1.Items.Clear()
    Select Case MenuP
      Case 1
        Title = "図形名"
        For i = 1 To PicN
          List1.Items.Add(PicName(i))
        Next i
      Case 2
        Title = "重複図形名"
        For i = 1 To PicN
          Dim ItemName As String = PicName(i)
          ' Same duplicate rule as for formulas.
          For j = i + 1 To PicN
            If (ItemName = PicName(j)) Then
              List1.Items.Add(ItemName) : Exit For
            End If
          Next j
        Next i
    End Select
    If List1.Items.Count > 0 Then
      Me.Text = Title
      List1.Items.Add("（以上" & List1.Items.Count.ToString & "個）")
      List1.SelectedIndex = 0
      Me.ShowDialog()
    Else
      MsgOkI(Title & "はありません。")
    End If
  End Sub

End Class
