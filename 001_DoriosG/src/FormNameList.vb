' Lists formula names or figure names in a modal list window, in one of four modes chosen by
' MenuP: all defined names, duplicate names, names referenced in patterns but not defined, or
' defined names that no pattern references. Modes 3 and 4 walk every named chapter and section,
' load its patterns and parse the references out of each pattern string. During the scan
' FormFinding shows progress, and CancelF can stop it. Results are shown with a closing count
' line, or a message appears when none are found.
Option Strict Off
Option Explicit On
Friend Class FormNameList
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' True from Load until FormClosed, so callers can tell whether this form is currently loaded.
    ''' </summary>
    Public LoadF As Boolean
	
	Private Sub FormNameList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'------------------------------------
		LoadForm(Me)
		'------------------------------------
		SetObject(List1.Font)
		LoadF = True
	End Sub
	Private Sub FormNameList_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		'-------------------------------------
		SaveForm(Me)
		'-------------------------------------
		LoadF = False
		
	End Sub
    ''' <summary>
    ''' MenuP selects the mode: 1 lists all formula names, 2 lists duplicates, 3 lists undefined
    ''' references and any other value lists unused formulas; the title text S0 follows the same
    ''' choice.
    ''' </summary>
    Public Sub MenuFormula(ByRef MenuP As Integer)

        Dim S0 As String = ""
        ' Reference counter per formula index 1..FormulaN, used only in mode 4; it assumes
        ' FormulaN does not exceed MFormula.
        Dim CF(MFormula) As Integer

        Dim PatStr As String
        Dim Nm As String
        Dim I, Ic, K, M, P, Ke, Fp As Integer
        Dim F As String
        List1.Items.Clear()
        Select Case MenuP
            Case 1
                S0 = "公式名"
                For I = 1 To FormulaN
                    List1.Items.Add(Formula(0, I))
                Next I
            Case 2 '重複公式名 
                S0 = "重複公式名"
                ' A name is added once for each occurrence that has a later duplicate, so names
                ' A,B,A,A add A at I=1 and at I=3, listing A twice.
                For I = 1 To FormulaN
                    F = Formula(0, I)
                    For Ic = I + 1 To FormulaN
                        If F = Formula(0, Ic) Then
                            List1.Items.Add(F)
                            Exit For
                        End If
                    Next Ic
                Next I
            Case Else

                If MenuP = 3 Then
                    S0 = "未定義公式名"
                Else
                    S0 = "未使用公式名"
                End If

                ' Reset before the scan so that only a cancel during this search stops it.
                CancelF = False
                FormFinding.Text = "検索中"
                FormFinding.Show()
                For Fp = 1 To MC
                    If CancelF Then Exit For

                    If Chapter(Fp).Name > "" Then
                        LoadSecName(Fp)
                        For K = 1 To MS
                            ' Lets pending window events run on each section, which keeps the
                            ' progress window live and is where CancelF may change mid-scan.
                            System.Windows.Forms.Application.DoEvents()
                            If CancelF Then Exit For
                            If Section(Fp, K).Name > "" Then
                                FormFinding.DispName(Fp, K)
                                FormFinding.Refresh()
                                LoadPat(Fp, K)
                                ' Each section has 42 pattern strings, all of which are searched.
                                For Ic = 1 To 42
                                    PatStr = Pat(Ic)
                                    M = 1
                                    Do
                                        ' A formula reference is ";F", an optional space, then the
                                        ' name up to "$"; for "a;F x$b", ";F" is at 2, M becomes 5
                                        ' after the space, "$" is at 6, so Nm is "x" and the
                                        ' search resumes at 7.
                                        M = InStr(M, PatStr, ";F")
                                        If M = 0 Then Exit Do
                                        M = M + 2
                                        F = Mid(PatStr, M, 1)
                                        If F = " " Then M = M + 1
                                        P = InStr(M, PatStr, "$")
                                        If P > 0 Then
                                            Nm = Mid(PatStr, M, P - M)
                                            M = P + 1
                                        Else
                                            ' Without a "$" the name runs to the end, and clearing
                                            ' PatStr makes the next InStr return 0, ending the
                                            ' loop.
                                            Nm = Mid(PatStr, M)
                                            PatStr = ""
                                        End If

                                        Select Case MenuP
                                            Case 3
                                                For Ke = 1 To FormulaN
                                                    If Nm = Formula(0, Ke) Then Exit For
                                                Next Ke
                                                ' The For loop leaves Ke at FormulaN+1 only when no
                                                ' name matched, so every unmatched reference is
                                                ' added, once per occurrence.
                                                If Ke > FormulaN Then
                                                    List1.Items.Add(Nm)
                                                End If
                                            Case 4
                                                For Ke = 1 To FormulaN
                                                    If Nm = Formula(0, Ke) Then
                                                        CF(Ke) = CF(Ke) + 1
                                                        Exit For
                                                    End If
                                                Next Ke

                                        End Select

                                    Loop
                                Next Ic
                            End If
                        Next K
                    End If
                Next Fp
                ' After the whole scan, formulas whose counter is still zero were never
                ' referenced.
                If MenuP = 4 Then
                    For Ke = 1 To FormulaN
                        If CF(Ke) = 0 Then List1.Items.Add(Formula(0, Ke))
                    Next Ke
                End If
        End Select

        ' FormFinding is closed in every mode, including modes 1 and 2 where it was not shown.
        FormFinding.Close()

        ' A cancelled search shows neither results nor the empty message.
        If CancelF Then
            Exit Sub
        End If


        If List1.Items.Count > 0 Then
            Me.Text = S0
            ' The count is taken before this line is appended, so three names give a fourth line
            ' reading （以上3個）.
            List1.Items.Add("（以上" & List1.Items.Count.ToString & "個）")
            List1.SelectedIndex = 0
            ShowDialog()
        Else
            MsgOkI(S0 & "はありません。")
        End If
    End Sub
    ''' <summary>
    ''' Same four modes as MenuFormula but over PicName and PicN, with figure references parsed as a
    ''' backslash followed by the name up to "(".
    ''' </summary>
    Public Sub MenuPic(ByRef MenuP As Integer)

        Dim S0 As String = ""
        ' Reference counter per figure index 1..PicN, used only in mode 4.
        Dim CF(MPic) As Integer

        Dim PatStr As String
        Dim Nm As String
        Dim I, Ic, K, M, P, Ke, Fp As Integer
        Dim F As String
        List1.Items.Clear()
        Select Case MenuP
            Case 1
                S0 = "図形名"
                For I = 1 To PicN
                    List1.Items.Add(PicName(I))
                Next I
            Case 2 '重複図形名 
                S0 = "重複図形名"
                For I = 1 To PicN
                    F = PicName(I)
                    For Ic = I + 1 To PicN
                        If F = PicName(Ic) Then
                            List1.Items.Add(F)
                            Exit For
                        End If
                    Next Ic
                Next I
            Case Else

                If MenuP = 3 Then
                    S0 = "未定義図形名"
                Else
                    S0 = "未使用図形名"
                End If

                CancelF = False
                FormFinding.Text = "検索中"
                FormFinding.Show()
                For Fp = 1 To MC
                    If CancelF Then Exit For

                    If Chapter(Fp).Name > "" Then
                        LoadSecName(Fp)
                        For K = 1 To MS
                            System.Windows.Forms.Application.DoEvents()
                            If CancelF Then Exit For

                            If Section(Fp, K).Name > "" Then
                                FormFinding.DispName(Fp, K)
                                FormFinding.Refresh()
                                LoadPat(Fp, K)
                                For Ic = 1 To 42
                                    PatStr = Pat(Ic)
                                    M = 1
                                    Do
                                        M = InStr(M, PatStr, "\")
                                        If M = 0 Then Exit Do
                                        M = M + 1
                                        F = Mid(PatStr, M, 1)
                                        ' Only a backslash whose next character gives a negative
                                        ' Asc value starts a figure reference; any other backslash
                                        ' is skipped and the search goes on after it.
                                        If F > "" AndAlso Asc(F) < 0 Then

                                            P = InStr(M, PatStr, "(")
                                            ' With no "(" after it, the backslash yields no name
                                            ' and is neither reported nor counted.
                                            If P > 0 Then
                                                Nm = Mid(PatStr, M, P - M)
                                                M = P + 1
                                                Select Case MenuP
                                                    Case 3
                                                        For Ke = 1 To PicN
                                                            If Nm = PicName(Ke) Then Exit For
                                                        Next Ke
                                                        If Ke > PicN Then
                                                            List1.Items.Add(Nm)
                                                        End If
                                                    Case 4
                                                        For Ke = 1 To PicN
                                                            If Nm = PicName(Ke) Then
                                                                CF(Ke) = CF(Ke) + 1
                                                                Exit For
                                                            End If
                                                        Next Ke

                                                End Select
                                            End If
                                        End If
                                    Loop
                                Next Ic
                            End If
                        Next K
                    End If
                Next Fp
                If MenuP = 4 Then
                    For Ke = 1 To PicN
                        If CF(Ke) = 0 Then List1.Items.Add(PicName(Ke))
                    Next Ke
                End If
        End Select

        FormFinding.Close()

        If CancelF Then
            Exit Sub
        End If


        If List1.Items.Count > 0 Then
            Me.Text = S0
            List1.Items.Add("（以上" & List1.Items.Count.ToString & "個）")
            List1.SelectedIndex = 0
            ShowDialog()
        Else
            MsgOkI(S0 & "はありません。")
        End If
    End Sub
End Class
