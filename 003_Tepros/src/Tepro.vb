' Prints the editor text as tagged problem sheets. PrintT splits the text into lines and can
' reorder each problem's tagged lines by SortItem. It then passes the lines one at a time to
' PrintTepLine, which uses the three-character tag to decide whether and how each line is drawn.
' SetProNo and GetNo turn ■ and ● markers into running numbers held in MK, SK and ProNo. In ratio
' layout (PRat) each column is run twice: first to measure with PrintOutF off, then to draw after
' SetMargin has shared out the leftover height, while static Line, G and NLine let a later call
' resume at StartLine.
Option Explicit On
Module Tepro
    Public Const AppName = "テプロス"
    Public Const ProjectName = "Tepros"

    Public Const ProductID = "0805-1382"
    Public Const ProjectNo = 8
    Public Const RvProbF = 4 '問題フォルダーの変更は［ドリオス］―［フォルダーの変更］
    Public Const MPS = 10    'NPaper*NSize  Max　Index
    Public Const MFile = 7   'UserFile 0-7 Max Index
    Public Structure PrintStyle
        Dim PrintStyleName As String
        Dim PaperKind As String
        Dim PaperLand As Boolean
        Dim MarginTop As Integer
        Dim MarginBottom As Integer
        Dim MarginLeft As Integer
        Dim MarginRight As Integer
        Dim ColN As Integer
        Dim MarginCenter As Integer
        Dim PrinterFontSize As Single
    End Structure

    ''' <summary>
    ''' Indices run from 0 to MPS, so there are eleven entries.
    ''' </summary>
    Public PStyle(MPS) As PrintStyle  'Max 10 Styles At Tepro and Each User
    Public PrintStyleName As String = ""
    Public StartLine As Integer
    Public NPaperStyle As Integer
    Public SortItemF As Boolean = False
    ''' <summary>
    ''' The position of a tag letter in this string is its sort rank, so P comes first, then A, H, S
    ''' and R; a letter not listed ranks 0.
    ''' </summary>
    Public SortItem As String = "PAHSR"
    Public PNum As Boolean
    Public PHnt As Boolean
    Public PPro As Boolean
    Public PAns As Boolean
    Public PSol As Boolean
    Public POnlyOne As Boolean
    Public FWord As String
    Public RWord As String
    Public UserFileName(MFile) As String
    Public FilterNo As Integer = 3
    Public DirPath As String
    Public ChangedPatF As Boolean
    Public CheckNewProF As Boolean
    Public NewProF As Boolean
    Public NFile As Integer
    Public Const MReplace = 20
    Public WFind(MReplace) As String
    Public WReplace(MReplace) As String
    Public NFind As Integer
    Public NReplace As Integer

    ''' <summary>
    ''' Copies every field of A into B; B is ByRef, so the caller's variable, such as a PStyle
    ''' element, is overwritten.
    ''' </summary>
    Sub CopyPrintStyle(ByVal A As PrintStyle, ByRef B As PrintStyle)
        B.PrintStyleName = A.PrintStyleName
        B.PaperKind = A.PaperKind
        B.PaperLand = A.PaperLand
        B.MarginTop = A.MarginTop
        B.MarginBottom = A.MarginBottom
        B.MarginLeft = A.MarginLeft
        B.MarginRight = A.MarginRight
        B.ColN = A.ColN
        B.MarginCenter = A.MarginCenter
        B.PrinterFontSize = A.PrinterFontSize
    End Sub


    Public Sub PrintT()
        ' G(k) is the index in Line of the k-th line to print. G, Line, NLine and WP are Static,
        ' so a call that resumes at a later StartLine reuses the parsed and sorted text.
        Static G(1000) As Integer
        ' Entries 1 to NB hold text lines, while NB + 1 and NB + 2 are reserved for the break
        ' entries used when sorting. Both arrays are sized to the text when it is parsed.
        Static Line(1002) As String
        Dim NB As Integer
        Static NLine As Integer
        Static WP As String

        Dim F As Integer
        Dim Font As Single
        Dim FontNo As Integer
        Dim JP As Integer
        Dim LP As Integer
        Dim JS As Integer
        Dim LS As Integer
        Dim K As Integer
        Dim SepaF As Boolean
        Dim W As String
        Dim PL As Single
        Dim L, M As Integer
        Dim N() As Integer
        Dim S As String

        SepaF = False
        FormTepros.Cursor = Cursors.WaitCursor
        If StartLine = 1 Then
            FormFormula.SepaFormula()
            FormPicLib.SepaPicLib()
            SetFontScale("ＭＳ 明朝", PrinterFontSize)
            MK = 0 : SK = 0
            ProNo = ""
            With FormTepros.Text1
                If .SelectionLength = 0 Then
                    W = .Text
                Else
                    ' With numbering on, the text before the selection is passed through SetProNo
                    ' only to advance MK and SK. For example, two ■ above the selection make the
                    ' first ■ inside it 3.
                    If PNum And .SelectionStart > 0 Then
                        W = Left$(.Text, .SelectionStart)
                        SetProNo(W)
                    End If
                    W = .SelectedText
                End If
                W = W + vbCrLf
                ' The converted text is cached in WP and rebuilt only when NewProF is set;
                ' otherwise the cached copy replaces the text just read.
                If CheckNewProF Then
                    If NewProF Then
                        FormTepros.ChangePatToPro(W)
                        WP = W
                        ChangedPatF = False
                    Else
                        W = WP
                    End If
                End If
            End With
            NLine = 0
            S = ""
            ' One entry for each line end, and G has room for a break after every line.
            NB = (Len(W) - Len(Replace(W, vbCrLf, ""))) \ 2
            ReDim Line(NB + 2), G(2 * NB + 2)
            Do
                L = InStr(W, vbCrLf)
                If L = 0 Then Exit Do
                S = SkipSpace(Left$(W, L - 1))
                ' Consecutive lines that start with a backslash after leading spaces are joined
                ' into one entry. Any other line ends the run and keeps its indentation.
                If Left$(S, 1) = "\" Then
                    If Not SepaF Then
                        NLine = NLine + 1
                        Line(NLine) = S
                        SepaF = True
                    Else
                        Line(NLine) = Line(NLine) + S
                    End If
                Else
                    NLine = NLine + 1
                    Line(NLine) = S
                    SepaF = False
                End If
                W = Mid$(W, L + 2)
            Loop

            ' Drops trailing empty lines; if every line is empty, NLine ends at 0 and nothing
            ' prints. A final ";N" is also dropped, since it would otherwise set a column break
            ' after the last line.
            For NLine = NLine To 1 Step -1
                If Line(NLine) > "" Then Exit For
            Next
            If Line(NLine) = ";N" Then NLine = NLine - 1
            For LP = 1 To NLine
                G(LP) = LP
            Next
            ' Sorting works within groups, each starting at an untagged line or a ";P " line. N(i)
            ' is the rank of Line(i): 0 for untagged lines or unlisted tags, and 9 for break
            ' entries.
            If SortItemF Then
                ReDim N(NB + 2)
                ' A ";R" line that ends in N or P loses that letter, and one of these break
                ' entries is inserted after it. With rank 9, the break stays after every other
                ' line of its group whatever order the sort gives.
                Line(NB + 1) = ";R 0N" : Line(NB + 2) = ";R 0P"
                N(NB + 1) = 9 : N(NB + 2) = 9
                For LP = 2 To NLine
                    W = Left$(Line(LP), 3)
                    If Left$(W, 1) = ";" And Right$(W, 1) = " " Then
                        S = Mid$(W, 2, 1)
                        N(LP) = InStr(SortItem, S)
                        If S = "R" Then
                            S = Right$(Line(LP), 1)
                            If S = "N" Or S = "P" Then
                                Line(LP) = Left$(Line(LP), Len(Line(LP)) - 1)
                                ' Breaks put in before it have moved line LP down in G.
                                JS = Array.IndexOf(G, LP) + 1
                                For LS = NLine To JS Step -1
                                    G(LS + 1) = G(LS)
                                Next
                                If S = "N" Then
                                    G(JS) = NB + 1
                                Else
                                    G(JS) = NB + 2
                                End If
                                N(G(JS)) = 9
                                NLine = NLine + 1
                            End If
                        End If
                    End If
                Next
                ' Stable insertion sort over G, where K is the first position of the current
                ' group. Example: P, S, A, H with ranks 1, 4, 2, 3 goes from G = 1,2,3,4 to
                ' 1,3,2,4 and then to 1,3,4,2, giving P, A, H, S. The backward scan stops at the
                ' first rank that is not greater, so equal ranks keep their order.
                K = 1
                For LP = 1 To NLine
                    JP = G(LP)
                    If N(JP) < 2 Then
                        K = LP + 1
                    Else
                        JS = K
                        For LS = LP - 1 To K Step -1
                            If N(G(LS)) <= N(JP) Then
                                JS = LS + 1
                                Exit For
                            End If
                        Next
                        For LS = LP - 1 To JS Step -1
                            G(LS + 1) = G(LS)
                        Next
                        G(JS) = JP
                    End If
                Next
            End If

            Call ErasePic()
            InitExp()
            XS = MarginLeft
            PL = MarginTop
            YP = PL
            ColK = 0
        End If
        LP = StartLine

        ' Without ratio layout, lines are drawn as they come. Whenever PrintPageN is positive
        ' after a line, StartLine becomes the next line (or 0 after the last) and PrintDo is
        ' called.
        If Not PRat Then
            PrintOutF = True
            SetFont(FontNoA, FontSizeA)
            For F = LP To NLine
                PrintTepLine(Line(G(F)))
                If PrintPageN > 0 Then
                    If F < NLine Then StartLine = F + 1 Else StartLine = 0
                    PrintDo(PrintDoc)
                End If
            Next
            PrintDo(PrintDoc)
        Else
            ' Measuring pass: lines from LP run with PrintOutF off, summing the ";R" ratios and
            ' the header and footer heights, until some line sets ColP. FontNo and Font keep the
            ' font in force at the start of the column, so drawing restarts with it.
            PrintOutF = False
            XS = MarginLeft
            PL = MarginTop
            YP = PL
            ColK = 0
            ColP = 0
            MarginRatioT = 0
            HeadHeight = 0 : FootHeight = 0
            FontNo = FontNoA : Font = FontSizeA
            For F = LP To NLine
                PrintTepLine(Line(G(F)))
                If ColP > 0 Then
                    ColK = ColK + 1
                    ' Draws lines LP to F again, this time spreading the leftover height from
                    ' SetMargin over the ";R" gaps.
                    SetMargin()
                    FontNoA = FontNo : FontSizeA = Font
                    SetFont(FontNoA, FontSizeA)
                    For M = LP To F
                        PrintTepLine(Line(G(M)))
                    Next
                    ' If the break is a column break and columns remain, XS moves right by one
                    ' column plus the centre gap, and the next column is measured from the top.
                    If ColP = 1 And ColK < ColN Then
                        XS = XS + PrintWidth + MarginCenter
                        LP = F + 1
                        PrintOutF = False
                        ColP = 0 : MarginRatioT = 0
                        YP = PL
                        Call ErasePic()
                        FontNo = FontNoA : Font = FontSizeA
                    Else
                        ' The page ends here; the next call resumes at F + 1 using the static Line
                        ' and G.
                        PrintDo(PrintDoc)
                        PrinterObject.HasMorePages = True
                        StartLine = F + 1
                        Exit Sub
                    End If
                End If
            Next
            ' The lines after the last break form the final column; the loop above has already
            ' measured them, and they are drawn here.
            SetMargin()
            FontNoA = FontNo : FontSizeA = Font
            SetFont(FontNoA, FontSizeA)
            For M = LP To NLine
                PrintTepLine(Line(G(M)))
            Next
            PrintDo(PrintDoc)
        End If

        PrinterObject.HasMorePages = False
        FormTepros.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns the line left-trimmed only when its first non-space character is a backslash; every
    ''' other line comes back unchanged.
    ''' </summary>
    Private Function SkipSpace(ByVal W As String) As String
        Dim S As String
        S = LTrim$(W)
        If Left$(S, 1) = "\" Then
            Return S
        Else
            Return W
        End If
    End Function

    ''' <summary>
    ''' Holds the break set by the last line: 0 for none, 1 for the next column, 2 for a new page. A
    ''' ";R" with both N and P ends up as 2.
    ''' </summary>
    Private ColP As Integer
    ''' <summary>
    ''' MK is the running ■ number; SK counts ● sub-numbers and restarts at 0 on each ■.
    ''' </summary>
    Private MK As Integer
    Private SK As Integer
    Private HeadHeight As Single
    Private FootHeight As Single
    Private YPHead As Single
    Private YPFoot As Single
    ''' <summary>
    ''' MarginT is the column height left after the measured content, header and footer;
    ''' MarginRatioT is the sum of the positive ";R" ratios in that column.
    ''' </summary>
    Private MarginT As Single
    Private MarginRatioT As Integer
    ''' <summary>
    ''' The number text from the last marker. It is prefixed to the next answer, hint or solution
    ''' line and cleared once used.
    ''' </summary>
    Private ProNo As String

    ''' <summary>
    ''' Switches from measuring to drawing. YP still marks the bottom of the measured content, so,
    ''' for example, PrintHeight 1000, MarginTop 50, YP 650, header 40 and footer 30 leave 330. A
    ''' negative result becomes 0, so an overfull column gets no extra gaps.
    ''' </summary>
    Private Sub SetMargin()
        ErasePic()
        PrintOutF = True
        MarginT = PrintHeight + MarginTop - YP - HeadHeight - FootHeight
        If MarginT < 0 Then MarginT = 0
        YP = MarginTop + HeadHeight
        YPHead = MarginTop
        YPFoot = MarginTop + PrintHeight - FootHeight
    End Sub

    Private Sub PrintTepLine(ByVal WP As String)
        Dim A As Integer
        Dim WZan As Single
        Dim W1 As String
        Dim WB As String
        Dim YPZan As Single

        ' Numbers are filled in only while drawing, so the measuring pass over the same lines does
        ' not advance MK and SK twice.
        If PNum And PrintOutF Then SetProNo(WP)
        If Left$(WP, 1) <> "\" Then CheckPic()
        ' The first three characters form the tag; ";N" matches only when the whole line is ";N".
        W1 = Left$(WP, 3)
        WP = Mid$(WP, 4)
        XSpace = 0

        Select Case W1
            Case ";P "
                ' When PPro is off, ProNo is not cleared, so the number taken from the skipped
                ' problem line is prefixed to the next answer, hint or solution line that prints.
                If PPro Then
                    ProNo = ""
                    StartExp1(WP)
                End If
            Case ";A "
                If PAns Then
                    WB = "【答え】"
                    PrintTepLine(WP, WB)
                End If
            Case ";H "
                If PHnt Then
                    WB = "【ヒント】$"
                    PrintTepLine(WP, WB)
                End If
            Case ";S "
                If PSol Then
                    WB = "【解答】$"
                    PrintTepLine(WP, WB)
                End If
            ' While measuring, positive ratios are summed; while drawing, each gets its share of
            ' MarginT. For example, MarginT 300 with ratios 1 and 2 gives gaps of 100 and 200.
            ' MarginRatioT is nonzero here because the measuring pass already added this A;
            ' zero-ratio break entries only set ColP.
            Case ";R "
                If PRat Then
                    ProNo = ""
                    A = Val(WP)
                    If A > 0 Then
                        If Not PrintOutF Then
                            MarginRatioT = MarginRatioT + A
                        ElseIf PrintOutF = True Then
                            A = Int(MarginT / MarginRatioT * A)
                            YP = YP + A
                            Call ErasePic()
                        End If
                    End If
                    If InStr(WP, "N") > 0 Then ColP = 1
                    If InStr(WP, "P") > 0 Then ColP = 2
                End If
            Case ";N"
                If PRat Then ColP = 1
            ' The header spans the full width between the sheet margins. Its height is added to
            ' HeadHeight while measuring, and it is drawn at YPHead while drawing; PrintWidth and
            ' YP are restored either way.
            Case ";T "
                If PRat Then
                    ProNo = ""
                    WZan = PrintWidth : YPZan = YP
                    PrintWidth = SheetWidth - MarginLeft - MarginRight
                    If Not PrintOutF Then
                        SetTitleFont(WP)
                        HeadHeight = HeadHeight + YP - YPZan
                    Else
                        YP = YPHead
                        SetTitleFont(WP)
                        YPHead = YP
                    End If
                    PrintWidth = WZan : YP = YPZan
                End If
            ' Works like ";T", but uses FootHeight and YPFoot for the footer area.
            Case ";B "
                If PRat Then
                    ProNo = ""
                    WZan = PrintWidth : YPZan = YP
                    PrintWidth = SheetWidth - MarginLeft - MarginRight
                    If Not PrintOutF Then
                        SetTitleFont(WP)
                        FootHeight = FootHeight + YP - YPZan
                    Else
                        YP = YPFoot
                        SetTitleFont(WP)
                        YPFoot = YP
                    End If
                    PrintWidth = WZan : YP = YPZan
                End If
            ' Untagged lines, backslash lines included, always print, with their first three
            ' characters put back.
            Case Else
                WP = W1 + WP
                ProNo = ""
                StartExp1(WP)
        End Select


    End Sub

    ''' <summary>
    ''' With POnlyOne, a copy of WB at the start of the line is cut off. The line is indented 32
    ''' when problems also print, and ProNo is prefixed once.
    ''' </summary>
    Private Sub PrintTepLine(ByRef WP As String, ByRef WB As String)
        If POnlyOne And Left$(WP, Len(WB)) = WB Then WP = Mid$(WP, Len(WB) + 1)
        If Not PPro Then
            XSpace = 0
        Else
            XSpace = 32
        End If
        WP = ProNo + WP
        ProNo = ""
        StartExp1(WP)

    End Sub
    ''' <summary>
    ''' Scans WP and replaces each ■ with the next main number and each ● with the next bracketed
    ''' sub-number. An explicit "=n " after a marker sets the counter instead and is removed along
    ''' with the marker. For example, "■=5 Find" becomes "5．Find", and a later "●" becomes "(1) ".
    ''' </summary>
    Private Sub SetProNo(ByRef WP As String)
        Dim A As Integer
        Dim J, K As Integer
        Dim W As String
        Dim WZ As String

        J = 0
        Do
            J = J + 1
            W = Mid$(WP, J, 1)
            Select Case W
                Case "■"
                    K = J
                    A = GetNo(WP, J)
                    If J = K Then
                        MK = MK + 1
                    Else
                        MK = A
                    End If
                    SK = 0
                    ' Str puts a leading space before a non-negative number; starting Mid at 2
                    ' drops it.
                    WZ = Mid$(Str(MK), 2) + "．"
                    WP = Left$(WP, K - 1) + WZ + Mid$(WP, J + 1)
                    ' The search goes on after the inserted number.
                    J = K + Len(WZ) - 1
                    ProNo = WZ
                Case "●"
                    K = J
                    A = GetNo(WP, J)
                    If J = K Then
                        SK = SK + 1
                    Else
                        SK = A
                    End If
                    WZ = "(" + Mid(Str(SK), 2) + ") "
                    WP = Left$(WP, K - 1) + WZ + Mid$(WP, J + 1)
                    J = K + Len(WZ) - 1
                    ProNo = ProNo + WZ
            End Select
        Loop Until W = ""

    End Sub
    ''' <summary>
    ''' Reads "=" then digits then a space right after P. On success it returns the number and
    ''' leaves P on the space; otherwise it returns -1 with P unchanged, which the caller checks. "=
    ''' " with no digits gives 0, while any other character, or the end of the line, counts as
    ''' failure.
    ''' </summary>
    Private Function GetNo(ByRef WP As String, ByRef P As Integer) As Integer
        Dim J As Integer
        Dim WZ As String
        Dim Q As String

        J = P
        If Mid$(WP, P + 1, 1) = "=" Then
            P = P + 1
            WZ = ""
            Do
                P = P + 1
                Q = Mid$(WP, P, 1)
                Select Case Q
                    Case "0" To "9"
                        WZ = WZ + Q

                    Case " "
                        Return CInt(Val(WZ))
                    Case Else
                        P = J
                        Return -1
                End Select
            Loop
        End If
        Return -1
    End Function
End Module
