Friend Class FormNameList
  ''' <summary>
  ''' True only between Load and FormClosed.
  ''' </summary>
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
    Dim Kminashi As String : Kminashi = ""
    FormFormula.SepaFormula()
    List1.Items.Clear()
    ' Any MenuP other than 1 or 2 leaves the list empty and shows the message with a blank label.
    Select Case MenuP
      Case 1
        Kminashi = "公式名"
        For i = 1 To FormulaN
          List1.Items.Add(Formula(0, i))
        Next i
      Case 2
        Kminashi = "重複公式名"
        For i = 1 To FormulaN
          Dim Kmei As String = Formula(0, i)
          ' A name occurring n times is added n-1 times, once per occurrence with a later match.
          ' For example, A,B,A,A lists A twice.
          For j = i + 1 To FormulaN
            If (Kmei = Formula(0, j)) Then
              List1.Items.Add(Kmei) : Exit For
            End If
          Next j
        Next i
    End Select
    If List1.Items.Count > 0 Then
      Me.Text = Kminashi
      ' Count is read before this summary line is added, so three names give "（以上3個）".
      List1.Items.Add("（以上" & List1.Items.Count.ToString & "個）")
      List1.SelectedIndex = 0
      Me.ShowDialog()
    Else
      MsgOkI(Kminashi & "はありません。")
    End If
  End Sub

  Public Sub MenuPic(ByRef MenuP As Integer)
    Dim i, j As Integer
    Dim Kminashi As String : Kminashi = ""
    FormPicLib.SepaPicLib()
    List1.Items.Clear()
    Select Case MenuP
      Case 1
        Kminashi = "図形名"
        For i = 1 To PicN
          List1.Items.Add(PicName(i))
        Next i
      Case 2
        Kminashi = "重複図形名"
        For i = 1 To PicN
          Dim Kmei As String = PicName(i)
          For j = i + 1 To PicN
            If (Kmei = PicName(j)) Then
              List1.Items.Add(Kmei) : Exit For
            End If
          Next j
        Next i
    End Select
    If List1.Items.Count > 0 Then
      Me.Text = Kminashi
      List1.Items.Add("（以上" & List1.Items.Count.ToString & "個）")
      List1.SelectedIndex = 0
      Me.ShowDialog()
    Else
      MsgOkI(Kminashi & "はありません。")
    End If
  End Sub

End Class
