''' <summary>
''' Turns pattern texts into problem, answer and related strings: it substitutes variables and
''' random digits, carries out IF, CASE, DO, RETRY and include directives, and then tidies the
''' resulting expression text. Numbers are kept exact: each value-stack slot holds, for each root
''' index R up to RN, a fraction StA/StB multiplying the square root of Rt(R), with Rt(0) = 1 for
''' the rational part. Eval through Eval3 parse with an operator stack (SOpe, P0) and a value stack
''' (P1), and Calc applies one operator at a time, while EvalOpe, EvalW and DelPa rework expression
''' text with the string stack StW. Nearly every routine shares module-wide state, so the order of
''' calls and the values they leave behind matter: the text WP, the scan position P, the current
''' character V, the terminator EndM, the stack pointers, and the scratch values R, C1 and C2.
''' SetInit fills the CH classes and Rt(0) that the parsers rely on, and MakePro runs AnalizePat
''' before converting any pattern.
''' </summary>
Module DoriEval
    Const MOpe As Integer = 100         ';The number of nests of brackets
    ''' <summary>
    ''' Scan position in WP, shared by almost every routine; GetNChr advances it before reading, so
    ''' P = 0 means the next read returns the first character, and P - 1 puts a character back.
    ''' </summary>
    Dim P As Integer                    ';Pointer
    ''' <summary>
    ''' Top of SOpe, 0 when empty; SOpe(0) is never written, so its operator code 0 (PR 10, PL 8) is
    ''' a bottom marker whose priority no real operator reaches.
    ''' </summary>
    Dim P0 As Integer                   ';Stack pointer of operator
    ''' <summary>
    ''' Character class by code, filled in SetInit: 1 digit, 2 variable letter, 3 ")", 4 "(" or R, 5
    ''' "^", 6 multiply or divide, 7 sign, 8 one further code, 9 "!"; every other code stays 0.
    ''' </summary>
    Dim CH(255) As Integer              ';Char table
    Dim SOpe(MOpe) As Integer           ';Stack of operator
    Const RM As Integer = 10            ';Maximum variable R
    Const SM As Integer = 100           ';Stack size
    ''' <summary>
    ''' Slot n holds the number sum over R = 0..RN of StA(n,R)/StB(n,R)·√Rt(R); expression values
    ''' start at slot 1 (PB), and slot 0 is the scratch accumulator of Multiply and Divide.
    ''' </summary>
    Dim StA(SM, RM) As Integer          ';Stack numerator
    Dim StB(SM, RM) As Integer          ';Stack denominator
    ''' <summary>
    ''' Indexed by the slot number stored in VarF, not by the letter; WriteLabel hands slots out
    ''' from 1 in order of first assignment.
    ''' </summary>
    Dim VarA(26, RM) As Integer         ';The numerators of the variables
    Dim VarB(26, RM) As Integer         ';The denominators of the variables
    ''' <summary>
    ''' Radicand for each root index; Rt(0) = 1 is the rational part, a negative entry is the root
    ''' of a negative number and prints with an i, and only indices 0..RN are in use.
    ''' </summary>
    Dim Rt(RM) As Integer               ';√ Numerator
    Dim Var(26) As String               ';The variables
    ''' <summary>
    ''' Per letter a..z (index Asc - 97): 0 while unassigned, otherwise the slot in VarA, VarB and
    ''' Var.
    ''' </summary>
    Dim VarF(25) As Integer             ';Flag of the variables
    ''' <summary>
    ''' Indexed by the operator codes of Eval3 (1 for + up to 20 for &lt;&gt;); a smaller number
    ''' binds tighter. Example: ^ has 3 and * has 4, so in 2*3^2 the ^ stays stacked above * and is
    ''' applied first.
    ''' </summary>
    Dim PR() As Integer = {
        10, 5, 5, 4, 4, 3, 2, 2, 2, 2, 1, 9, 9, 7, 8, 6, 6, 6, 6, 6, 6}
                                        ';Priority of operator
    Dim RandVal(19) As String           ';Defined values of #
    ''' <summary>
    ''' Entry 2d holds the digits that #d may draw and entry 2d + 1 those drawn with a minus sign;
    ''' RVC is the working copy that GetRndVal removes digits from, so no digit repeats until the
    ''' pool is refilled.
    ''' </summary>
    Dim RVC(19) As String               ';Values of # under processing

    ';Work area for Eval1
    Dim C1, B1, A1, A2, B2, C2 As Integer

    ';Special characters as global variables
    Dim EndM As String                  ';Specified symbols to stop operation

    ';Local area which are used by just a few module
    Dim PC, P2, P1 As Integer           ';Stack pointer of numerator
    ''' <summary>
    ''' PB is the slot an evaluation must end on; PT is the index of the pattern being converted,
    ''' used for the label in error messages and by MakePro1 to recognise an A pattern (PT Mod 4 =
    ''' 3).
    ''' </summary>
    Dim PB, PT As Integer               ';Which element to begin with
    ''' <summary>
    ''' TP set means an operand is expected, so + or - is a sign; TM counts RETRY requests for the
    ''' current problem; R is a root index shared by many loops; RN is the highest root index in
    ''' use.
    ''' </summary>
    Dim TP, TM, R2, R, R1, RN As Integer
    ''' <summary>
    ''' TQ set means an operand, ")" or "!" was just read, so a following digit, letter or "(" is an
    ''' implicit multiplication; MakePro1 sets TN to 0 to ask MakePro to regenerate.
    ''' </summary>
    Dim TN, TQ As Integer               ';Mode flag
    Dim V, WP As String                 ';One character, Work area
    ''' <summary>
    ''' VN counts the variable slots handed out; VA holds a letter index, a slot index or a scratch
    ''' value depending on the routine.
    ''' </summary>
    Dim VN, VA As Integer               ';The number of elements of Var
    ''' <summary>
    ''' While VF is set, lowercase letters are copied as written instead of being replaced by their
    ''' values; "@" toggles it.
    ''' </summary>
    Dim VF As Boolean                   ';Variable flag which is put out "*"
    ''' <summary>
    ''' Indexed by position in the EvalOpe operator string "R^_/+-()*･" (1 R up to 10 ･), with 11
    ''' for implicit multiplication and 12 for joining plain text; a smaller number binds tighter.
    ''' </summary>
    Dim PL() As Integer = {
        8, 1, 2, 2, 3, 4, 4, 7, 7, 3, 6, 3, 5}
                                        ';Priority of operator for EvalOpe
    Dim SC(10) As String
    ''' <summary>
    ''' In EvalOpe, VP is the operator code of the current character (0 for none) and VQ its CH
    ''' class, and TR is set while the last item pushed on StW is an operand.
    ''' </summary>
    Dim VP, TR, VQ As Integer           ';= 1:value, 2:variable
    Dim WA, WB As String                ';Character used for change, SC(), Work area
    ''' <summary>
    ''' String stack for EvalOpe, sharing the pointer P1 with the numeric stack; PaF marks entries
    ''' that ")" wrapped in parentheses, so PopW can unwrap them.
    ''' </summary>
    Dim StW(SM) As String               ';Stack string
    Dim PaF(SM) As Integer              ';Parentices Flag
    Dim Ope1(SM) As Integer             ';Operator symbol1
    Dim Ope As String                   ';Operator symbol
    Dim QW As Integer
    ''' <summary>
    ''' Builds the LB label table, the CH classes, Rt(0) and the SC symbols, and seeds the random
    ''' generator. Problem i (1..RM) gets its P, A, H and S labels at 4i-2..4i+1 and an R label at
    ''' 43+i; e.g. i = 3 puts "P03" at 10 and "A03" at 11.
    ''' </summary>
    Public Sub SetInit()
        ';Set label name and $nn name of Specified words
        Dim WX As String
        Dim i, k As Integer
        k = 2
        For i = 1 To RM
            ' Str(i) starts with a space for a positive number, so Mid(..., 2) drops it and
            ' Right("0" & ..., 2) pads to two digits: 3 gives "03" and 10 gives "10".
            WX = Microsoft.VisualBasic.Right("0" & Microsoft.VisualBasic.Mid(Str(i), 2), 2)
            LB(k) = "P" & WX : k = k + 1
            LB(k) = "A" & WX : k = k + 1
            LB(k) = "H" & WX : k = k + 1
            LB(k) = "S" & WX : k = k + 1
            LB(43 + i) = "R" & WX
        Next
        LB(0) = "DEF"
        LB(1) = "PRO"
        LB(42) = "HLP"
        LB(43) = "OPT"

        ' Classes 1 and 2 decide in Eval3 and EvalOpe1 whether a character starts a number or a
        ' variable, and whether an implicit multiplication is due after an operand.
        For k = 48 To 57 : CH(k) = 1 : Next
        For k = 97 To 122 : CH(k) = 2 : Next
        CH(7) = 2 : CH(96) = 2      'Variable, μ√
        CH(41) = 3                  'char(41) Right parentheses
        CH(40) = 4 : CH(82) = 4     'char(40) Left parentheses Supressor "("
        CH(94) = 5                  'char(94) ^
        CH(42) = 6 : CH(165) = 6 : CH(47) = 6   'Multiplication and division
        CH(43) = 7 : CH(45) = 7     'Positive value, Negative value
        CH(132) = 8                 'Special characters
        CH(33) = 9                  'Download
        Randomize()
        ' With radicand 1, index 0 is the rational part; SimplicateR sends every perfect square to
        ' index 0 by matching this entry.
        Rt(0) = 1                   ';Label of kind of operator
        ' SC gives the symbol written before each operand when EvalW mode 3 rejoins sorted
        ' operands; it is indexed by operator code.
        SC(4) = "*1/" : SC(5) = "+" : SC(6) = "-" : SC(9) = "*" : SC(10) = ","
        SetInitExp()
    End Sub
    ''' <summary>
    ''' Fills Pro with the generated texts: Pro(0) from the PRO pattern, then for each problem i in
    ''' 1..NPro its P, A, H and S texts in Pro(i), Pro(i+10), Pro(i+20) and Pro(i+30). A
    ''' PatternException has already been shown by RaiseError and only ends the run; any other
    ''' exception is shown here with the pattern label and the text up to P, and PatErrorF is set.
    ''' </summary>
    Public Sub MakePro(ByRef Pro() As String)
        ';Make codes of pattern
        Dim P0 As Integer
        Dim V As String
        Dim i, j As Integer
        Try
            PatErrorF = False
            ' AnalizePat has to come first: it sets NPro, the random digit pools, the replacement
            ' pairs and the PTD routing that the loop below reads.
            AnalizePat()
            System.Array.Clear(Pro, 0, Pro.Length)
            TM = 0
            ' PRO is converted again until it finishes without RETRY; the TM count inside MakePro1
            ' raises "Cannot retry" on the fourth RETRY.
            Do
                TN = 1 : ClearLabel() : WP = Pat(1) : PT = 1
                MakePro1()
            Loop While TN = 0
            Pro(0) = WP
            ' The local P0 keeps VN after PRO: if PRO assigned no variables, each problem starts
            ' with ClearLabel (no variables, refilled pools); otherwise variables and partly used
            ' digit pools carry over from problem to problem.
            P0 = VN
            For i = 1 To NPro
                TN = 0 : TM = 0
14980:
                ' TN counts attempts at this problem; a RETRY sets it to 0 before jumping back
                ' here, so the count starts again at 1.
                TN += 1
                If P0 = 0 Then
                    ClearLabel()
                End If
                ' The P, A, H and S texts of problem i sit at 4i-2..4i+1 in Pat, and PTD gives the
                ' slot actually used, which SetJump redirects for ;Pnn and ;Ann.
                PT = 4 * i - 2  ';P
                WP = Pat(PTD(PT))
                MakePro1()
                If TN = 0 Then GoTo 14980
                Pro(i) = WP
                ' A problem text equal to an earlier one is regenerated only while TN < 3: if
                ' attempts 1 and 2 are duplicates, attempt 3 is stored whatever it gives.
                For j = 1 To i - 1
                    If Pro(j) = WP Then
                        If TN < 3 Then
                            GoTo 14980
                        Else
                            Exit For
                        End If
                    End If
                Next
                PT = 4 * i - 1  ';A
                WP = Pat(PTD(PT))
                ' Only the text before the first "$" is converted; the part from "$" on is
                ' re-attached unchanged.
                P = InStr(WP, "$")
                If P = 0 Then V = "" Else V = Mid(WP, P) : WP = Microsoft.VisualBasic.Left(WP, P - 1)
                MakePro1()
                ' A RETRY in the A pattern regenerates from the P pattern, so both texts come from
                ' the same new variable values.
                If TN = 0 Then GoTo 14980
                Pro(i + 10) = WP & V
                ' H and S are stored whatever TN is; a RETRY in them does not regenerate the
                ' problem.
                PT = 4 * i      ';H
                WP = Pat(PTD(PT))
                MakePro1()
                Pro(i + 20) = WP
                PT = 4 * i + 1  ';S
                WP = Pat(PTD(PT))
                MakePro1()
                Pro(i + 30) = WP
            Next
        Catch ex As PatternException
        Catch ex As Exception
            ' Err.Number refers to the exception just caught, and Mid(WP, 1, P) shows the text up
            ' to where conversion stopped.
            ErrorString = ErrorToString(Err.Number) & vbCrLf & LB(PT) & ":" & Mid(WP, 1, P) & "←"
            MsgOkE(ErrorString)
            PatErrorF = True
        End Try
    End Sub
    ''' <summary>
    ''' Converts WP, the text of pattern PTD(PT), in one left-to-right pass: W1 collects the output,
    ''' while directives may rewrite the unread rest of WP and reset P to rescan it. Afterwards the
    ''' output is tidied by SeparateExp, EvalOpe mode 2, DelPa and RecoverExp, translated back by
    ''' Change2, and the Chr(7) function-name markers are removed. A RETRY returns early with TN =
    ''' 0, and the caller then discards WP.
    ''' </summary>
    Private Sub MakePro1()
        ';Convert a pattern
        Dim PTF(43), PTN(26), L(26) As Integer
        Dim W1 As String
        Dim WC As String
        Dim WD As String
        Dim PaN, SP, PTX As Integer
        Dim x, y, m, n, GD, i As Integer
        ' The pattern being converted counts as included, so an include that points back to it
        ' ends the text instead of looping.
        PTF(PTD(PT)) = 1
        ' ChangeWord turns keywords into control characters 1 to 7 so the loop below can dispatch
        ' on single characters.
        ChangeWord(WP)
        P = 1 : W1 = ""
        VF = False
        Do
            V = GetNChr(WP, P)
            If V = "" Then Exit Do
            Select Case V
                Case "@"
                    VF = Not VF
                ' Everything from this "&" through the next "&" is copied untouched.
                Case "&"
                    WC = GetNonExp(WP, P)
                    W1 += WC
                Case "\"
                    WC = GetPicName(WP, P)
                    W1 += WC
                ' A letter with a value is replaced by the value's text through SetValue, which
                ' adds brackets or a * only where the neighbours need them; an unassigned letter
                ' is copied as it is.
                Case "a" To "z"
                    VA = VarF(Asc(V) - 97)
                    If VA = 0 Or VF Then
                        W1 += V
                    Else
                        WC = Var(VA)
                        SetValue(WP, W1, WC)
                    End If
                ' The value text of the # run comes from GetRndVal and is inserted like a
                ' variable's value.
                Case "#"
                    WC = GetRndVal()
                    SetValue(WP, W1, WC)
                ' Assignments take the forms {x=e}, {a/b/c=e1/e2/e3} and {aRb=e}, and several may
                ' share one pair of braces, separated by ":". The loop relies on Eval leaving the
                ' terminator in V: "}" ends it, ":" starts the next assignment.
                Case "{"
                    Do While V <> "}"
                        V = GetNChr(WP, P)
                        VA = CheckLet(V)
                        PTN(0) = VA : V = GetNChr(WP, P)
                        Select Case V
                            ' Ratio form: each value must be an integer, and all are divided by
                            ' their greatest common divisor, signed so that a nonzero first value
                            ' comes out positive. Example {a/b=4/-6}: GD = 2, so a = 2, b = -3;
                            ' {a/b=-4/6}: GD = -2, so again a = 2, b = -3.
                            Case "/"
                                PaN = 0
                                Do
                                    V = GetNChr(WP, P)
                                    VA = CheckLet(V)
                                    PaN += 1 : PTN(PaN) = VA
                                    V = GetNChr(WP, P)
                                Loop While V = "/"
                                If V <> "=" Then RaiseError(WP, 1)
                                EndM = "/"
                                m = 0
                                ' Every value but the last is read up to "/", and the last up to
                                ' "}"; m counts the values read, PaN + 1 in all.
                                Do
                                    Eval()
                                    P2 = P1
                                    CheckI()
                                    L(m) = StA(P1, 0)
                                    m += 1
                                    If PaN < m Then Exit Do
                                    If PaN = m Then EndM = "}"
                                Loop
                                x = L(0) : m = 0
                                ' x folds the gcd over all values; while x is 0, the next value
                                ' replaces it rather than going through GCM.
                                Do
                                    m += 1
                                    y = L(m)
                                    If x = 0 Then
                                        x = y
                                    Else
                                        x = GCM(y, x)
                                    End If
                                Loop Until PaN <= m
                                If L(0) > 0 Then
                                    GD = Math.Abs(x)
                                Else
                                    GD = -Math.Abs(x)
                                End If
                                ' When all values are zero, x stays 0, GD becomes 1 and every
                                ' target is set to 0.
                                If GD = 0 Then GD = 1
                                For n = 0 To PaN
                                    StA(P1, 0) = L(n) / GD
                                    VA = PTN(n)
                                    WriteLabel()
                                Next
                            ' Root form {aRb=e}: e must reduce to a single term with an integer
                            ' coefficient; a gets the coefficient and b the radicand. Example: e =
                            ' R12 is 2·√3 after SimplicateR, so a = 2 and b = 3; e = 5 gives a = 5
                            ' and b = 1.
                            Case "R"
                                V = GetNChr(WP, P)
                                VA = CheckLet(V)
                                PTN(1) = VA : V = GetNChr(WP, P)
                                If V <> "=" Then RaiseError(WP, 1)
                                EndM = "}"
                                Eval()
                                y = 0 : x = 0
                                ' y counts the nonzero terms, and x keeps the index of the last
                                ' one.
                                For R = 0 To RN
                                    If StA(P1, R) <> 0 Then
                                        y += 1 : x = R
                                    End If
                                Next
                                If y > 1 Then RaiseError(WP, 3)
                                If StB(P1, x) <> 1 Then RaiseError(WP, 3)
                                PaN = StA(P1, x)
                                SP = Rt(x)
                                ' The slot is cleared so that each target receives a plain integer
                                ' through WriteLabel from StA(P1, 0).
                                ClearStack(P1)
                                StA(P1, 0) = PaN
                                VA = PTN(0)
                                WriteLabel()
                                StA(P1, 0) = SP
                                VA = PTN(1)
                                WriteLabel()
                            Case "="
                                EndM = "}"
                                Eval()
                                VA = PTN(0)
                                WriteLabel()
                            Case Else
                                RaiseError(WP, 1)
                        End Select
                    Loop
                ' [e] inserts the printed value of e (ReadStack), with the same bracket handling
                ' as a variable.
                Case "["
                    EndM = "]"
                    Eval()
                    WD = ReadStack()
                    SetValue(WP, W1, WD)
                Case ";"
                    ' An include ;Pnn, ;Ann, ;Hnn or ;Snn, with nn from 01 to MPro, replaces its
                    ' four characters with the referenced pattern, followed by the rest of
                    ' this text, and scanning restarts. Index example: ;A03 gives 4·3 + 2 - 3
                    ' = 11.
                    PTX = InStr("PAHS", Mid(WP, P + 1, 1))
                    If PTX > 0 Then
                        VA = Val(Mid(WP, P + 2, 2))
                        If VA >= 1 And VA <= MPro Then
                            PTX = 4 * VA + PTX - 3
                            ' A pattern already included, or the one being converted, is not
                            ' expanded again, and the rest of the text is dropped instead.
                            If PTF(PTX) = 0 Then
                                PTF(PTX) = 1
                                WD = Mid(WP, P + 4)
                                WP = Pat(PTX)
                                ' Only the included text goes through ChangeWord; the unread rest
                                ' WD has already been converted and is appended as it is.
                                ChangeWord(WP)
                                WP += WD
                                P = 1
                                VF = False
                            Else
                                WP = ""
                            End If
                        Else
                            W1 += V
                        End If
                    Else
                        W1 += V
                    End If
                Case Else
                    ' Printable characters are copied, codes 1 to 7 are the control characters
                    ' from ChangeWord, and codes 0 and 8 to 31 are dropped.
                    VA = Asc(V)
                    Select Case VA
                        Case Is < 0, Is > 31
                            W1 += V
                        ' IF(c, a, b) keeps block a when c is nonzero and block b otherwise;
                        ' StA(1, 0) is read because Eval leaves its result in slot 1. The kept
                        ' block replaces the whole IF(...), and scanning restarts on it, so it is
                        ' converted like ordinary text.
                        Case 1  ';IF
                            V = GetNChr(WP, P)
                            If V = "(" Then
                                EndM = ","
                                Eval()
                                P2 = P1
                                CheckR()
                                If StA(1, 0) <> 0 Then
                                    PaN = 1
                                Else
                                    PaN = 2
                                End If
                                ' PTX is the first position after the comma; SkipPa, with the "("
                                ' already counted, stops P on the matching ")".
                                PTX = P + 1
                                SkipPa(WP, P, 1)
                                WD = Mid(WP, P + 1)
                                WP = Mid(WP, PTX, P - PTX)
                                If Left(WD, 1) = " " Then WD = Mid(WD, 2)
                                ' GetBlock splits the argument text at top-level commas; asking
                                ' for a block past the last one gives empty text.
                                m = 0 : P = 0
                                Do
                                    WC = GetBlock(WP, P)
                                    m += 1
                                    If m = PaN Then Exit Do
                                    V = Mid(WP, P, 1)
                                    If V = "" Then
                                        WC = "" : Exit Do
                                    End If
                                    If V <> "," Then RaiseError(WP, 1)
                                Loop
                                ' The leading space fills position 1, so with P = 1 the next
                                ' GetNChr reads the first character of the kept block.
                                WP = " " & WC & WD
                                P = 1
                            Else
                                ' IF c THEN a ELSE b: the character just read is put back, and c
                                ' is read up to the THEN code. A false c skips to the ELSE at the
                                ' same depth, counting inner THENs, or drops the rest when there
                                ' is none; a true c goes on, and its ELSE (case 3) later drops
                                ' everything after it.
                                P = P - 1
                                EndM = Chr(2)
                                Eval()
                                If StA(1, 0) = 0 Then
                                    m = 0
                                    Do
                                        V = GetNChr(WP, P)
                                        Select Case V
                                            Case Chr(2) : m = m + 1
                                            Case Chr(3) : If m = 0 Then Exit Do Else m = m - 1
                                            Case ""
                                                WP = "" : Exit Do
                                        End Select
                                    Loop
                                End If
                            End If
                        Case 2 : RaiseError(WP, 1)
                        Case 3 : WP = ""   ';IF a=0
                        ' At most three RETRYs per problem are allowed, counted by TM, and the
                        ' fourth raises "Cannot retry"; TN = 0 tells MakePro to start the problem
                        ' again.
                        Case 4  ';RETRY
                            If TM = 3 Then RaiseError(WP, 6)
                            TM += 1 : TN = 0 : Exit Sub
                        ' CASE(n, b1, b2, ...) keeps block n, where n must be an integer of at
                        ' least 1; an n past the last block gives empty text.
                        Case 5  ';CASE
                            V = GetNChr(WP, P)
                            If V <> "(" Then RaiseError(WP, 1)
                            EndM = ","
                            Eval()
                            P2 = P1
                            CheckR()
                            PaN = StA(P1, 0)
                            y = StB(P1, 0)
                            If PaN < 1 Or y > 1 Then RaiseError(WP, 3)
                            PTX = P + 1
                            SkipPa(WP, P, 1)
                            WD = Mid(WP, P + 1)
                            WP = Mid(WP, PTX, P - PTX)
                            If Left(WD, 1) = " " Then WD = Mid(WD, 2)
                            m = 0 : P = 0
                            Do
                                WC = GetBlock(WP, P)
                                m += 1
                                If m = PaN Then Exit Do
                                V = Mid(WP, P, 1)
                                If V = "" Then
                                    WC = "" : Exit Do
                                End If
                                If V <> "," Then RaiseError(WP, 1)
                            Loop
                            WP = " " & WC & WD
                            P = 1
                        ' DO(v, body) repeats body as many times as v's integer value, writing
                        ' {v=1}body{v=2}body... in its place and rescanning from the start.
                        ' Example: with n = 3, DO(n,x) becomes {n=1}x{n=2}x{n=3}x, and V still
                        ' holds the letter here.
                        Case 6  ';DO
                            V = GetNChr(WP, P)
                            If V <> "(" Then RaiseError(WP, 1)
                            V = GetNChr(WP, P)
                            If V < "a" Or V > "z" Then RaiseError(WP, 3)
                            SaveVar()
                            P2 = P1
                            CheckR()
                            PaN = StA(P1, 0)
                            y = StB(P1, 0)
                            ' The count was pushed only to be checked, and popping it leaves the
                            ' value stack as before.
                            P1 -= 1
                            If PaN < 1 Or y > 1 Then RaiseError(WP, 3)
                            If GetNChr(WP, P) <> "," Then RaiseError(WP, 3)
                            PTX = P + 1
                            SkipPa(WP, P, 1)
                            WD = Mid(WP, P + 1)
                            WC = Mid(WP, PTX, P - PTX)
                            If Left(WD, 1) = " " Then WD = Mid(WD, 2)
                            WP = ""
                            For n = 1 To PaN
                                WP = WP & "{" & V & "=" & Mid(Str(n), 2) & "}" & WC
                            Next
                            WP += WD
                            P = 0
                        ' A function name marked by ChangeWord is copied whole, marker and
                        ' trailing ･ included, so its letters are never taken as variables; the
                        ' character after Chr(7) is 20 plus the name's length. Example "sin": i =
                        ' 4, so six characters are copied and P moves onto the ･.
                        Case 7  ';System defined word
                            i = Asc(GetNChr(WP, P)) - 20 + 1
                            W1 += Mid(WP, P - 1, i + 2)
                            P = P + i
                    End Select
            End Select
        Loop
        WP = W1
        WC = ""
        ' For an A pattern, a "$" part produced during conversion is kept out of the tidying and
        ' appended afterwards.
        If PT Mod 4 = 3 Then
            P = InStr(WP, "$")
            If P > 0 Then WC = Mid(WP, P) : WP = Microsoft.VisualBasic.Left(WP, P - 1)
        End If
        Dim ExpL As String = ""
        ' ExpL is filled by SeparateExp and handed back to RecoverExp after EvalOpe and DelPa have
        ' worked on WP.
        SeparateExp(WP, ExpL, 0)
        ' Mode 2, with 11 as the implicit-multiplication code, drops neutral parts such as 1·x,
        ' x^1, x+0 and 0·x from the text.
        EvalOpe(2, WP, "R^_/+-()*･", EndM, 11)
        DelPa(WP, 0)
        RecoverExp(WP, ExpL)
        WP += WC
        Change2(WP) : P = 1
        ' Removes each Chr(7) marker together with its length character and the trailing ･,
        ' keeping the name: Chr(7), Chr(23), "sin･" becomes "sin".
        Do
            P = InStr(P, WP, Chr(7))
            If P = 0 Then Exit Do
            i = Asc(Mid(WP, P + 1, 1)) - 20
            WP = Left(WP, P - 1) & Mid(WP, P + 2, i) & Mid(WP, P + i + 3)
        Loop
    End Sub
    ''' <summary>
    ''' Function names become Chr(7), a length character (20 + length), the name and a ･. Then IF,
    ''' THEN, ELSE, RETRY, CASE and DO become Chr(1)..Chr(6), while { and } are kept but lose their
    ''' surrounding spaces. Finally Change1 applies the replacement pairs read by AnalizePat.
    ''' </summary>
    Private Sub ChangeWord(ByRef WP As String)
        ';Change system defined words to control characters
        ';(Because it is difficult to analyze when remain those words as is.)
        Dim W1 As String = ""
        Dim W2 As String = ""
        Dim i, j, k As Integer
        Dim PL As String = "sin,cos,tan,log,arg,Sin,Cos,Tan,Log,Atn,Arg"
        For i = 1 To 11
            ReadData(PL, W1) : W2 = Chr(7) & Chr(20 + Len(W1)) & W1 & "･"
            Change3(WP, W1, W2)
        Next
        WP = "=" & WP
        PL = "{,{,},},IF,1,THEN,2,ELSE,3,RETRY,4,CASE,5,DO,6"
        For i = 1 To 8
            ReadData(PL, W1) : ReadData(PL, W2)
            ' Val("{") and Val("}") are 0, so the braces are written back as they are, and only
            ' their spacing changes.
            If Val(W2) > 0 Then W2 = Chr(Val(W2))
            j = 1
            Do
                j = InStr(j, WP, W1)
                If j = 0 Then Exit Do
                ' A space before the word goes with it, and so does one after it, except after IF
                ' (i = 3), where it stays; e.g. "x } y" becomes "x}y".
                V = GetBChr(WP, j) : j += 1
                k = j
                If V = " " Then k -= 1       'To make a room for adjestment of &
                j = j + Len(W1)
                If i <> 3 And Mid(WP, j, 1) = " " Then j += 1
                WP = Microsoft.VisualBasic.Left(WP, k - 1) & W2 & Mid(WP, j)
                ' Scanning resumes after the inserted text, so a replacement is never matched
                ' again.
                j = k + Len(W2)
            Loop
        Next
        Change1(WP)
    End Sub
    ''' <summary>
    ''' Returns the letter index 0..25 used with VarF; anything but a..z is a syntax error.
    ''' </summary>
    Private Function CheckLet(ByVal V As String) As Integer
        ';Check variable name
        If V < "a" Or V > "z" Then RaiseError(WP, 1)
        CheckLet = Asc(V) - 97
    End Function
    ''' <summary>
    ''' Draws one random digit per "#" in a run. A digit, or a variable with an integer value 0..9,
    ''' after # picks pool d (RVC(2d) plain, RVC(2d+1) negated); otherwise pool 0 is used. Drawn
    ''' digits are removed, and both halves refill from RandVal when the last digit is taken. A run
    ''' like ## builds a multi-digit number, and only the first digit may come from a pool that has
    ''' negated digits. P is left on the last character used.
    ''' </summary>
    Private Function GetRndVal() As String
        ';Get defined values of #
        Dim A As Integer
        Dim B, C, D As Integer
        Dim WX As String = ""
        Do
            V = GetNChr(WP, P)      'Get defined values of #
            Select Case V
                Case "0" To "9"
                    VA = Val(V)
                Case "a" To "z"
                    VA = Asc(V) - 97
                    ' The variable must be assigned, have no root terms, have denominator 1 and
                    ' lie in 0..9.
                    If VarF(VA) = 0 Then RaiseError(WP, 1)
                    VA = VarF(VA)
                    For R = 1 To RN
                        If VarA(VA, R) <> 0 Then RaiseError(WP, 3)
                    Next
                    If VarB(VA, 0) <> 1 Then RaiseError(WP, 3)
                    VA = VarA(VA, 0)
                    If VA < 0 Or VA > 9 Then RaiseError(WP, 1)
                Case Else
                    VA = 0
                    ' Anything else selects pool 0 and is put back.
                    P -= 1
            End Select
            VA = 2 * VA     'Set here for avoiding disturbing below code
            A = VA
            B = Len(RVC(VA))
            C = Len(RVC(VA + 1))
            D = B + C
            If D = 0 Then RaiseError(WP, 1)
            If WX > "" And C > 0 Then RaiseError(WP, 1)
            ' C is uniform over 1..D, and values above B draw from the negated half. Example:
            ' RVC(0) = "123" and RVC(1) = "45" give D = 5; C = 4 yields "-4" and leaves RVC(1) =
            ' "5".
            C = Int(D * Rnd(1)) + 1
            If C > B Then
                WX = "-"
                VA += 1
                C -= B
            End If
            WX += Mid(RVC(VA), C, 1)
            If D > 1 Then
                RVC(VA) = Microsoft.VisualBasic.Left(RVC(VA), C - 1) & Mid(RVC(VA), C + 1)
            Else
                RVC(A) = RandVal(A)
                RVC(A + 1) = RandVal(A + 1)
            End If
            ' Another # right after continues the number with a further digit.
            V = GetNChr(WP, P)
        Loop Until V <> "#"
        P = P - 1
        Return WX
    End Function
    ''' <summary>
    ''' Returns the next comma-separated block after P and leaves P on the comma or ")" that ends
    ''' it. Bracketed groups are copied whole so their commas do not split; a block starting with a
    ''' double quote runs to the next quote, without the quotes, and the character after the closing
    ''' quote is consumed. A block that reaches the end of the text is returned as read.
    ''' </summary>
    Function GetBlock(ByVal WP As String, ByRef P As Integer) As String
        ';Get a block until comma
        Dim C1 As String
        Dim Z0 As String
        Dim Z1, P0 As Integer

        C1 = GetNChr(WP, P)
        Select Case C1
            Case ","
                ' An empty block leaves P on its comma.
                Return ""
            Case """"
                Z0 = C1
            Case Else
                Z0 = ","
                P = P - 1
        End Select
        P0 = 1
        GetBlock = ""
        Do
            C1 = GetNChr(WP, P)
            Select Case C1
                Case ""
                    Return GetBlock
                Case Z0, ")"
                    Exit Do
                Case "("
                    'Skip parentheses
                    Z1 = P
                    SkipPa(WP, P, 1)
                    GetBlock += Mid(WP, Z1, P - Z1 + 1)
                Case Else
                    GetBlock += C1
            End Select
        Loop
        If Z0 = Chr(34) Then C1 = GetNChr(WP, P)
        Return GetBlock
    End Function
    ''' <summary>
    ''' Reads the DEF text Pat(0): first "#d=" definitions of the random digit pools, separated by
    ''' ":", then "from=to" pairs stored in E1 and E2 for Change1 and Change2. It then counts the
    ''' problems, reads the options in Pat(43) and builds the PTD routing of every P, A, H and S
    ''' slot.
    ''' </summary>
    Private Sub AnalizePat()
        ';Input and analyze pattern
        Dim PL As String
        Dim V2, WC As String
        Dim A As Integer
        Dim B As Integer
        Dim i, P0 As Integer

        For i = 0 To 19
            RandVal(i) = ""
        Next
        WP = Pat(0) : P = 0 : NX = 0 : PT = 0
        If WP > "" Then
            Do
                V = GetNChr(WP, P)
                Select Case V
                    ' #d=+digits,-digits: d selects pool pair 2d (pair 0 when no digit), a group
                    ' with - fills the negated half and any other group the plain half, and a
                    ' later group of the same kind replaces an earlier one. Example "#1=+123,-45"
                    ' sets RandVal(2) = "123" and RandVal(3) = "45".
                    Case "#"
                        V = GetNChr(WP, P)
                        If V < "0" Or V > "9" Then
                            B = 0
                        Else
                            B = Val(V) * 2
                            V = GetNChr(WP, P)
                        End If
                        If V <> "=" Then RaiseError(WP, 1)
                        Do
                            V = GetNChr(WP, P) : V2 = ""
                            Select Case V
                                Case "+" : A = 0
                                Case "-" : A = 1
                                Case Else
                                    A = 0
                                    P = P - 1
                            End Select
                            Do
                                V = GetNChr(WP, P)
                                If V < "0" Or V > "9" Then Exit Do
                                V2 = V2 & V
                            Loop
                            RandVal(B + A) = V2
                        Loop Until V <> ","
                        ' A definition ends at ":", which starts the next one, or at the end of
                        ' the text.
                        If V <> ":" Then
                            If V = "" Then Exit Do
                            RaiseError(WP, 1)
                        End If
                    ' Once a character other than # starts a pair, the rest of the text is read as
                    ' pairs only, so a # definition after it is taken as pair text.
                    Case Else
                        Do While V > ""
                            ' Each pair is from=to ending in ":", at most RM of them ("Variable
                            ' over" beyond that); a ' right after a ":" is skipped.
                            V2 = GetString("=")
                            If V <> "=" Then RaiseError(WP, 1)
                            If NX = RM Then RaiseError(WP, 4)
                            NX += 1 : E1(NX) = V2
                            V = GetNChr(WP, P)
                            V2 = GetString(":")
                            If V > "" And V <> ":" Then RaiseError(WP, 1)
                            If V2 = "" Then RaiseError(WP, 1)
                            E2(NX) = V2
                            V = GetNChr(WP, P)
                            If V = "'" Then
                                V = GetNChr(WP, P)
                            End If
                        Loop
                        Exit Do
                End Select
            Loop
        End If
        ' NPro counts problems 1, 2, ... up to the first one with an empty P pattern, at most
        ' MPro; e.g. P01 and P02 filled with P03 empty gives NPro = 2.
        B = 1
        Do
            If Pat(B * 4 - 2) = "" Then Exit Do
            B += 1
        Loop Until B > MPro
        NPro = B - 1
        HP = Pat(42)
        PL = Pat(43) : PT = 43
        ' Word options are space-separated lists taken from the OPT text in Pat(43), and an
        ' overlong list raises an error pointing at the word that overflowed.
        NA = 0
        WP = GetOpt(PL, "KWD=", P0)
        P = 0
        Do
            WC = GetWord(WP, P)
            If WC.Length = 0 Then Exit Do
            NA += 1
            ' P0 is where the option's value starts in PL, so P0 + P - 1 puts the error mark on
            ' the offending word.
            If NA > RM Then P = P0 + P - 1 : RaiseError(PL, 1)
            CA(NA) = WC
        Loop
        NB = 0
        WP = GetOpt(PL, "NKW=", P0)
        P = 0
        Do
            WC = GetWord(WP, P)
            If WC.Length = 0 Then Exit Do
            NB += 1
            If NB > RM Then P = P0 + P - 1 : RaiseError(PL, 1)
            CB(NB) = WC
        Loop
        For B = 1 To 12
            FK(B) = ""
        Next
        NK = 0
        WP = GetOpt(PL, "KEY=", P0)
        P = 0
        Do
            WC = GetWord(WP, P)
            If WC.Length = 0 Then Exit Do
            NK += 1
            If NK > 12 Then P = P0 + P - 1 : RaiseError(PL, 1)
            FK(NK) = WC
        Loop
        ' CMM, DLP and ANA are on unless given exactly OFF; with DLP off, DelPa(..., 0) returns at
        ' once.
        WC = GetOpt(PL, "CMM=")
        If WC = "OFF" Then
            CM = 0
        Else
            CM = 1
        End If
        WC = GetOpt(PL, "DLP=")
        If WC = "OFF" Then
            DP = 0
        Else
            DP = 1
        End If
        WC = GetOpt(PL, "ANA=")
        If WC = "OFF" Then
            AA = 0
        Else
            AA = 1
        End If
        WC = GetOpt(PL, "LOW=")
        If WC = "" Then
            LW = 0
        Else
            LW = Val(WC)
        End If
        ' Every slot first routes to itself; SetJump then redirects the slots whose text starts
        ' with ;Pnn or ;Ann.
        For B = 2 To 41
            PTD(B) = B
        Next
        For P = 1 To NPro
            SetJump(P * 4 - 2, 2, ";P")
            SetJump(P * 4 - 1, 3, ";A")
        Next
    End Sub
    Private Function GetString(ByVal W1 As String) As String
        ';Get a string narrowed by W1
        ';If V is W1, return empty string.
        Dim V2 As String
        If V = W1 Then Return ""
        V2 = V
        Do
            V = GetNChr(WP, P)
            Select Case V
                Case "", W1
                    Exit Do
                Case Else
                    V2 &= V
            End Select
        Loop
        Return V2
    End Function
    ''' <summary>
    ''' Finds the first occurrence of the four-character key Zc and returns its value up to the next
    ''' ":" or the end, with P set to where the value starts; a missing key gives empty text.
    ''' Example: OT = "CMM=OFF:DLP=ON" with Zc = "DLP=" returns "ON".
    ''' </summary>
    Private Function GetOpt(ByVal OT As String, ByVal Zc As String, Optional ByRef P As Integer = 0) As String
        ';Get a option and parameter
        Dim P1 As Integer
        P = InStr(OT, Zc)
        If P = 0 Then Return ""
        P += 4
        P1 = InStr(P, OT, ":")
        If P1 Then Return Mid(OT, P, P1 - P) Else Return Mid(OT, P)
    End Function
    ''' <summary>
    ''' Reads the word after P up to the next space and leaves P on that space, or at the end; an
    ''' empty result, as from two spaces in a row or the end of the text, ends the callers' loops.
    ''' </summary>
    Private Function GetWord(ByVal W As String, ByRef P As Integer) As String
        ';Get a word which separate with space
        Dim j As Integer
        P += 1
        j = InStr(P, W, " ")
        If j > 0 Then
            GetWord = Mid(W, P, j - P)
            P = j
        Else
            GetWord = Mid(W, P)
            P = W.Length
        End If
    End Function
    Private Sub SetJump(ByVal I As Integer, ByVal Q As Integer, ByVal V As String)
        ';Set jump address from P to
        Dim PL As String
        Dim P1 As Integer

        PL = Pat(I)
        If Left(PL, 2) <> V Then Exit Sub
        P1 = Val(Mid(PL, 3, 2))
        If P1 < 1 Or P1 > MPro Then Exit Sub
        P1 = (P1 - 1) * 4 + Q
        PTD(I) = P1                 ';set route letter
        If Q > 2 Then Exit Sub
        If Pat(I + 1) = "" Then PTD(I + 1) = P1 + 1
        If Pat(I + 2) = "" Then PTD(I + 2) = P1 + 2
        If Pat(I + 3) = "" Then PTD(I + 3) = P1 + 3
    End Sub
    ''' <summary>
    ''' Evaluates WP from P + 1 up to ":" or EndM, leaving the result in slot 1 (P1 = 1) and the
    ''' terminator in V.
    ''' </summary>
    Private Sub Eval()
        ';Initialize value area
        PB = 1                          ';Which is start area of StA(x,?)
        PC = 0 : P0 = 0 : P1 = 0
        Eval1()
    End Sub
    ''' <summary>
    ''' Starts a subexpression that expects an operand, without resetting the stacks; D uses it for
    ''' its first argument on top of values already stacked.
    ''' </summary>
    Private Sub Eval1()
        ';Evaluate value
        ';There are the steps that it can differ from Eval
        TP = 1 : TQ = 0
        Eval2()
    End Sub
    ''' <summary>
    ''' Feeds each character to Eval3 until ":" or EndM, skipping spaces, then applies the operators
    ''' above PC and requires exactly one value, at PB; reaching the end of the text first is a
    ''' syntax error.
    ''' </summary>
    Private Sub Eval2()
        ';Evaluate value
        Do
            V = GetNChr(WP, P)
            Select Case V
                Case ":", EndM
                    Exit Do
                Case ""
                    RaiseError(WP, 1)
                Case " "
                Case Else
                    Eval3()
            End Select
        Loop
        Do While P0 > PC : Calc() : Loop
        If P1 <> PB Then RaiseError(WP, 1)
    End Sub
    ''' <summary>
    ''' Handles one character of an expression: an operator goes on SOpe once the stacked operators
    ''' of equal or tighter priority have been applied by Calc, a value goes on the value stack, and
    ''' TP and TQ decide between a sign, a binary operator and an implicit multiplication.
    ''' </summary>
    Private Sub Eval3()
        ';Evaluate value(sub)
        Dim PX, CH1, VX, VY As Integer
        Dim VZ, PaN, Z, E As Integer
        Dim X As String

        ' PX is the operator code shared by PR and Calc: 1 + 2 - 3 * 4 / 5 ^ 6 R 7 Q 8 D 9 % 10 !
        ' 11 ( 12 ) 13 A 14 O 15 = 16 < 17 >, with 18 <=, 19 >= and 20 <> formed below.
        PX = InStr("+-*/^RQD%!()AO=<>", V)
        If Asc(V) < 0 Then RaiseError(WP, 1)
        CH1 = CH(Asc(V))
        ' After an operand, a digit, a letter, "(", R, Q, D, % or # means multiplication: the
        ' character is put back and * is handled in its place, so 3R2 reads as 3*R2.
        If TQ Then
            TQ = 0
            If CH1 = 1 Or CH1 = 2 _
            Or InStr("(RQD%#", V) > 0 Then
                P = P - 1
                PX = 3
                GoTo 9
            End If
        End If
        Select Case PX
            Case 11     ';(
                TP = 1
                PushOpe(PX) : Exit Sub
            ' ")" applies operators down to its "(" and removes it; TQ = 1 lets (1+2)(3) multiply,
            ' and a ")" without a stacked "(" is a syntax error.
            Case 12     ';)
                TP = 0 : TQ = 1
                Do
                    If P0 = PC Then RaiseError(WP, 1)
                    If SOpe(P0) = 11 Then
                        VZ = PopOpe() : Exit Do
                    End If
                    Calc()
                Loop
                Exit Sub
            ' R, Q and % are prefix operators: they are pushed at once and applied when an
            ' operator of lower priority or the end of the expression arrives.
            Case 6, 7, 9    ';R,Q,%
                TP = 0
                PushOpe(PX) : Exit Sub
            ' D(v, e, f): v's value n, an integer of at least 1, is the count; e is evaluated
            ' once, then f is evaluated n times as a continuation of the running value, with v set
            ' to 1, 2, ..., n. Example: at top level with n = 3, D(n,0,+n) gives 0+1+2+3 = 6, and
            ' v keeps the last value n.
            Case 8          ';D
                V = GetNChr(WP, P)
                If V <> "(" Then RaiseError(WP, 3)
                V = GetNChr(WP, P)
                If V < "a" Or V > "z" Then RaiseError(WP, 3)
                SaveVar()       ';Get Numerator of the variable
                VX = VA
                P2 = P1
                CheckI()
                PaN = StA(P1, 0)
                P1 -= 1
                If PaN < 1 Then RaiseError(WP, 3)
                V = GetNChr(WP, P)
                If V <> "," Then RaiseError(WP, 3)
                ' e's value goes to the slot above those already stacked, and Eval2 applies only
                ' the operators above PC.
                PB = P1 + 1
                PC = P0
                X = EndM : EndM = ","
                Eval1()
                Z = P
                E = 1
                SkipPa(WP, P, E)
                ' D's closing ")" is overwritten with the terminator "," so that each pass over f
                ' stops there; E = 0 means SkipPa found it.
                If E = 0 Then Mid(WP, P) = EndM
                PB = P1
                For VY = 1 To PaN
                    VarA(VX, 0) = VY
                    TP = 0 : TQ = 1 : P = Z
                    Eval2()
                Next
                TP = 0 : TQ = 1
                ' The D result then counts as an operand, and PB, PC and EndM go back to their
                ' top-level values.
                PB = 1 : PC = 0 : EndM = X
                Exit Sub
            Case Else   ';Values,+,-,*,/,^,!,A,O,=,<,>
                ' Where an operand is expected, + or - is a sign: a zero is pushed as the left
                ' operand, so -3 is worked out as 0-3; any other operator there is a syntax error.
                If TP > 0 Then
                    TP = 0
                    If CH1 = 7 Then     ';Sign
                        P1 += 1
                        ClearStack(P1)
                        PushOpe(PX) : Exit Sub
                    End If
                    If PX > 0 Then RaiseError(WP, 1)
                    GetVLR(CH1) : Exit Sub
                End If
                ' After a binary + - * /, TP stays clear, so the value that follows is read here.
                If PX = 0 Then GetVLR(CH1) : Exit Sub
                Select Case PX
                    ' ^, A, O and the comparisons expect an operand, so a sign may follow them:
                    ' 2^-1 is worked out as 2^(0-1) = 1/2.
                    Case 5  ';^
                        TP = 1
                    ' ! is postfix: TQ is set as after an operand, and its priority 1 makes the
                    ' next operator apply it first.
                    Case 10 ';!
                        TQ = 1
                    Case Is > 12    ';A,O,=,<,>
                        TP = 1
                        ' < and > look at the next character to form <=, <> or >=; otherwise it is
                        ' put back.
                        If PX > 15 Then
                            V = GetNChr(WP, P)
                            If PX = 16 Then
                                Select Case V
                                    Case "=" : PX = 18
                                    Case ">" : PX = 20
                                    Case Else : P -= 1
                                End Select
                            Else
                                Select Case V
                                    Case "=" : PX = 19
                                    Case Else : P -= 1
                                End Select
                            End If
                        End If
                End Select
        End Select
9:          Do While PR(SOpe(P0)) <= PR(PX) : Calc() : Loop
        ' The loop above applies every stacked operator whose priority is equal or tighter, so
        ' equal priorities go left to right; SOpe(0) (PR 10) and any "(" (PR 9) stop it.
        PushOpe(PX)
    End Sub
    ''' <summary>
    ''' Pushes one operand onto a cleared slot above P1 and sets TQ: a number, a variable's stored
    ''' value, or the integer value of a # run.
    ''' </summary>
    Private Sub GetVLR(ByVal VQ As Integer)
        ';Get value, an variable, or an random number
        Dim WC As String

        TQ = 1
        ClearStack(P1 + 1)
        Select Case VQ
            Case 1  ';Value = Asc("0") to Asc("9")
                SaveVal()
            Case 2  ';Variable = Asc("a") to Asc("z")
                SaveVar()
            Case Else   ';Random number = "#"
                If V = "#" Then
                    WC = GetRndVal()
                    C1 = Val(WC) : C2 = 1 : VA = 0 : R = 0
                    P1 += 1
                    SaveVal1()
                Else
                    RaiseError(WP, 1)
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Reads the remaining digits of an integer literal, puts the first non-digit back, and stores
    ''' the value as C1/1 at root index 0 of a new slot.
    ''' </summary>
    Private Sub SaveVal()
        ';Save value
        Dim WC As String = V
        Do
            V = GetNChr(WP, P)
            If V < "0" Or V > "9" Then Exit Do
            WC = WC & V
        Loop
        P = P - 1
        C1 = Val(WC) : C2 = 1 : VA = 0 : R = 0
        P1 += 1
        SaveVal1()
    End Sub
    ''' <summary>
    ''' Copies the variable's whole stored value, every root index 0..RM, onto a new slot; a letter
    ''' never assigned is a syntax error.
    ''' </summary>
    Private Sub SaveVar()
        ';Save variable
        Dim I As Integer

        VA = Asc(V) - 97
        If VarF(VA) = 0 Then RaiseError(WP, 1)
        P1 += 1
        VA = VarF(VA)
        For I = 0 To RM
            StA(P1, I) = VarA(VA, I)
            StB(P1, I) = VarB(VA, I)
        Next
    End Sub
    ''' <summary>
    ''' Writes C1/C2 at root index R of slot P1; callers set R, C1 and C2 first.
    ''' </summary>
    Private Sub SaveVal1()
        ';Sub process of SaveVal
        StA(P1, R) = C1
        StB(P1, R) = C2
    End Sub
    ''' <summary>
    ''' The left operand comes from slot P1 and the right one from P2, both at the same root index
    ''' R.
    ''' </summary>
    Private Sub LoadVal1()
        ';Load valiables which have to calculate
        ';Load when the numerator and in a denominator are different
        A1 = StA(P1, R)
        A2 = StB(P1, R)
        B1 = StA(P2, R)
        B2 = StB(P2, R)
    End Sub
    ''' <summary>
    ''' Like LoadVal1, but each side has its own root index, R1 for P1 and R2 for P2, as Multiply
    ''' and Divide need.
    ''' </summary>
    Private Sub LoadVal2()
        ';Load valiables which is numeratar
        A1 = StA(P1, R1)
        A2 = StB(P1, R1)
        B1 = StA(P2, R2)
        B2 = StB(P2, R2)
    End Sub
    ''' <summary>
    ''' Only indices up to RN are copied; higher ones keep whatever slot PD held.
    ''' </summary>
    Private Sub CopyStack(ByVal PS As Integer, ByVal PD As Integer)
        ';Put out the elements to until RN from PS to PD
        Dim I As Integer
        For I = 0 To RN
            StA(PD, I) = StA(PS, I)
            StB(PD, I) = StB(PS, I)
        Next
    End Sub
    ''' <summary>
    ''' Every index up to RM becomes 0/1, so Add1 and Reduct never meet a zero denominator in an
    ''' unused term.
    ''' </summary>
    Private Sub ClearStack(ByVal PS As Integer)
        ';Clear Stack
        Dim I As Integer
        For I = 0 To RM
            StA(PS, I) = 0 : StB(PS, I) = 1
        Next
    End Sub
    ''' <summary>
    ''' Refills the digit pools, forgets every variable, and drops all root indices except 0; Rt
    ''' entries above RN are reused after this.
    ''' </summary>
    Private Sub ClearLabel()
        ';Clear Label
        Dim I As Integer
        For I = 0 To 19
            RVC(I) = RandVal(I)
        Next
        For I = 0 To 25
            VarF(I) = 0
        Next
        VN = 0 : RN = 0
    End Sub
    ''' <summary>
    ''' Pops one operator and applies it. A binary operator combines slot P1 - 1 (left) with P1
    ''' (right) into P1 - 1; R, Q, % and ! reset P1 and replace the top slot. Comparisons give -1
    ''' for true and 0 for false, and A and O act bitwise on integers.
    ''' </summary>
    Private Sub Calc()
        ';Calcuration constant model
        Dim E, B, BZ As Integer
        Dim KZ As Integer

        KZ = PopOpe()
        P2 = P1
        P1 -= 1
        Select Case KZ
            Case 1      ';+
                ' Addition and subtraction work term by term: the fractions at each root index are
                ' combined, reduced and stored back. Example 1/4 + 1/6: LCM 12, numerator 1·3 +
                ' 1·2 = 5, so 5/12.
                For R = 0 To RN
                    LoadVal1()
                    Add1()
                    Reduct()
                    SaveVal1()
                Next
            Case 2      ';-
                For R = 0 To RN
                    LoadVal1()
                    Sub1()
                    Reduct()
                    SaveVal1()
                Next
            Case 3      ';*
                Multiply()
            Case 4      ';/
                Divide()
            Case 5      ';^
                CheckI()
                ' The exponent must be an integer. a^0 is 1; a negative exponent first turns the
                ' base into 1/a; the base is then multiplied in |BZ| - 1 more times. Example 2^3:
                ' P1 = 2, and two Multiply steps give 4, then 8.
                BZ = StA(P2, 0)
                If BZ = 0 Then      ';a^0
                    ClearStack(P1) : StA(P1, 0) = 1
                Else
                    If BZ < 0 Then      ';a^-x
                        CopyStack(P1, P2)
                        ClearStack(P1) : StA(P1, 0) = 1
                        Divide() : BZ = -BZ
                    End If
                    CopyStack(P1, P2)
                    Do While BZ > 1
                        Multiply() : BZ -= 1
                    Loop
                End If
            ' Root of a rational value: SimplicateR takes out square factors and finds or adds the
            ' root index, and the coefficient then replaces the value. Examples: R12 gives 2 at Rt
            ' = 3, R(1/2) gives 1/2 at Rt = 2, and R(-4) gives 2 at Rt = -1, which prints as 2i.
            Case 6          ';√
                CheckR()
                C1 = StA(P2, 0) : C2 = StB(P2, 0)
                SimplicateR()
                StA(P2, 0) = 0 : VA = 0 : P1 = P2
                SaveVal1()
            Case 7          ';Q
                P1 = P2
                CheckR()
                ' "\" truncates toward zero, so 7/2 gives 3 and -7/2 gives -3.
                StA(P1, 0) = StA(P1, 0) \ StB(P1, 0)
                StB(P1, 0) = 1
            Case 8          ';D
                RaiseError(WP, 3)
            Case 9          ';%
                P1 = P2
                CheckI()
                E = StA(P1, 0)
                If E < 1 Then RaiseError(WP, 3)
                ' The result is a random integer from 1 to the operand, which must be an integer
                ' of at least 1.
                StA(P1, 0) = Int(Rnd(1) * E) + 1
            Case 10         ';!
                P1 = P2
                CheckI()
                ' Factorial of a non-negative integer; 0 and 1 both give 1.
                E = StA(P1, 0)
                B = 1
                If E < 0 Then RaiseError(WP, 5)
                Do While E > 1
                    B = B * E : E -= 1
                Loop
                StA(P1, 0) = B
            Case 11, 12     ';No use
                RaiseError(WP, 1)
            Case 13         'and
                CheckI()
                P2 = P1
                CheckI()
                StA(P1, 0) = StA(P1, 0) And StA(P1 + 1, 0)
            Case 14         'or
                CheckI()
                P2 = P1
                CheckI()
                StA(P1, 0) = StA(P1, 0) Or StA(P1 + 1, 0)
            Case Else       ';=,<,>,<=,>=,<>
                ' Both sides must be free of roots; the sign of left minus right over their common
                ' denominator decides, with denominators kept positive by Reduct. Example 1/3 <
                ' 1/2: 1·2 - 1·3 = -1 < 0, so the result is -1, true.
                CheckR()
                P2 = P1
                CheckR()
                P2 = P1 + 1
                R = 0 : LoadVal1()
                Sub1()
                C2 = 1
                Select Case KZ
                    Case 15     ';=
                        If C1 = 0 Then C1 = -1 Else C1 = 0
                    Case 16     ';<
                        If C1 < 0 Then C1 = -1 Else C1 = 0
                    Case 17     ';>
                        If C1 > 0 Then C1 = -1 Else C1 = 0
                    Case 18     ';<=
                        If C1 <= 0 Then C1 = -1 Else C1 = 0
                    Case 19     ';>=
                        If C1 >= 0 Then C1 = -1 Else C1 = 0
                    Case 20     ';<>
                        If C1 <> 0 Then C1 = -1 Else C1 = 0
                End Select
                SaveVal1()
        End Select
    End Sub
    ''' <summary>
    ''' Multiplies slot P1 by slot P2 term by term into scratch slot 0, then copies the result to
    ''' P1. SimplicateR reduces each product √Rt(R1)·√Rt(R2) and sets R, the index the product term
    ''' is added at. Example √2·√6 = √12 = 2√3: the coefficient product is doubled and added at the
    ''' √3 index.
    ''' </summary>
    Private Sub Multiply()
        ';Multiply
        Dim B As Integer
        ClearStack(0)
        For R1 = 0 To RN
            If StA(P1, R1) Then
                For R2 = 0 To RN
                    If StA(P2, R2) Then
                        C1 = Rt(R1) * Rt(R2)
                        C2 = 1 : SimplicateR() : B = C1     'Simplication of numerator
                        ' √-a·√-b = i²√(ab) = -√(ab).
                        If Rt(R1) < 0 And Rt(R2) < 0 Then B = -B
                        LoadVal2()      'A1 = StA(P1, R1), A2 = StB(P1, R1) B1 = StA(P2, R2), B2 = StB(P2, R2)
                        C1 = A1 * B1 : C2 = A2 * B2
                        ' Add1 accumulates into slot 0, because different term pairs can land on
                        ' the same root index.
                        A1 = StA(0, R) : A2 = StB(0, R) : B1 = C1 * B : B2 = C2
                        Add1()
                        Reduct()
                        StA(0, R) = C1 : StB(0, R) = C2
                    End If
                Next
            End If
        Next
        CopyStack(0, P1)
    End Sub
    ''' <summary>
    ''' A divisor with one term is divided directly, term by term into slot 0; one with two or three
    ''' terms is first rationalised by Ration, and more than three is "Too complex". A zero divisor
    ''' raises "Division by zero" when it meets a nonzero numerator term. Example √6/√2: the ratio
    ''' 6/2 becomes I = 12, that is 2√3 with the coefficient 2/2 reduced to 1, so the result is √3.
    ''' </summary>
    Private Sub Divide()
        ';Divide
        Dim C, B As Integer
        Dim D As Integer

        D = 0
        For R = 0 To RN     'Check number of √
            ' D counts the divisor's nonzero terms, and R2 keeps the index of the last one.
            If StA(P2, R) Then D = D + 1 : R2 = R
        Next
        If D > 1 Then       'Others
            If D > 3 Then RaiseError(WP, 3)
            Ration()
        Else
            ClearStack(0)
            For R1 = 0 To RN
                If StA(P1, R1) Then
                    C1 = Rt(R1) : C2 = Rt(R2)
                    ' √-a/√-b = √a/√b.
                    If C1 < 0 And C2 < 0 Then C1 = -C1 : C2 = -C2
                    SimplicateR() : B = C1 : C = C2
                    LoadVal2()      ';Load value of p0 and p1
                    If B1 Then
                        C1 = A1 * B2 : C2 = A2 * B1
                    Else
                        RaiseError(WP, 2)
                    End If
                    C1 = C1 * B : C2 = C2 * C   ';Get value that √ is simplication
                    Reduct()
                    StA(0, R) = C1 : StB(0, R) = C2
                End If
            Next
            CopyStack(0, P1)
        End If
    End Sub
    ''' <summary>
    ''' Adds A1/A2 and B1/B2 using what LCM leaves behind, A2/g in C1 and B2/g in C2 (g their gcd);
    ''' the sum in C1/C2 is not reduced. Example 1/4 + 1/6: g = 2, C1 = 2, C2 = 3, so (1·3 + 1·2)/12
    ''' = 5/12.
    ''' </summary>
    Private Sub Add1()
        ';Basic code to add 2 numbers
        Dim R0 As Integer
        R0 = LCM(A2, B2)
        C1 = A1 * C2 + B1 * C1 : C2 = R0
    End Sub
    ''' <summary>
    ''' Same as Add1, with the right fraction subtracted.
    ''' </summary>
    Private Sub Sub1()
        ';Basic code to subtract 2 numbers
        Dim R0 As Integer
        R0 = LCM(A2, B2)
        C1 = A1 * C2 - B1 * C1 : C2 = R0
    End Sub
    ''' <summary>
    ''' Divides C1/C2 by their gcd and moves the sign to the numerator, so the denominator ends
    ''' positive: 4/-6 gives -2/3, and 0/5 gives 0/1 because GCM(0, 5) is 5.
    ''' </summary>
    Private Sub Reduct()
        ';Reduct
        Dim A, B, C As Integer
        A = Math.Sign(C1)
        B = Math.Sign(C2)
        C1 = Math.Abs(C1)
        C2 = Math.Abs(C2)
        C = GCM(C1, C2)
        C1 = (A * B * C1) / C
        C2 = C2 / C
    End Sub
    ''' <summary>
    ''' Returns the least common multiple of |A| and |B| and leaves |A|/g in C1 and |B|/g in C2,
    ''' which Add1, Sub1 and ReadStack rely on. Example A = 4, B = 6: g = 2, C1 = 2, C2 = 3, result
    ''' 12.
    ''' </summary>
    Private Function LCM(ByVal A As Integer, ByVal B As Integer) As Integer
        ';Find Least common multiple
        C1 = Math.Abs(A) : C2 = Math.Abs(B)
        A = C1 : B = C2
        B = GCM(A, B)
        C1 = C1 / B : C2 = C2 / B
        Return C1 * C2 * B
    End Function
    ''' <summary>
    ''' Euclid's algorithm by remainders: GCM(12, 18) goes 12 mod 18 = 12, swap, 18 mod 12 = 6,
    ''' swap, 12 mod 6 = 0, and returns 6; a zero B makes Mod throw.
    ''' </summary>
    Private Function GCM(ByVal A As Integer, ByVal B As Integer) As Integer
        ';Find greatest common self divisor
        ';GCM=Greatest common self divisor
        ';A and B must not be under zero
        Do
            A = A Mod B
            If A = 0 Then Exit Do
            Swap(A, B)
        Loop
        Return B
    End Function
    ''' <summary>
    ''' Checks slot P2, not P1: it must have denominator 1 at index 0 and no root terms. Through
    ''' CheckR this leaves R at RN + 1.
    ''' </summary>
    Private Sub CheckI()
        ';Check integer
        If StB(P2, 0) <> 1 Then
            RaiseError(WP, 3) : Exit Sub
        End If
        CheckR()
    End Sub
    Private Sub CheckR()
        ';Check √
        For R = 1 To RN
            If StA(P2, R) Then RaiseError(WP, 3)
        Next
    End Sub
    Private Sub SimplicateR()
        ';Simplication of √ number
        Dim I, B, L, K As Integer

        ' A zero radicand keeps C1 = 0 and maps to index 0.
        If C1 = 0 Then
            I = 1
        Else
            I = C1 * C2
            B = Math.Sign(I)
            I = Math.Abs(I)
            ' ±1 needs no root: +1 maps to index 0, and -1 to the entry whose Rt is -1, the
            ' imaginary unit.
            If I = 1 Then
                C1 = 1 : C2 = 1 : I = B    ';  One √1 is Nothing
            Else
                L = 2 : C1 = 1
                Do While True
                    K = L * L
                    If K > I Then
                        I = B * I : Exit Do
                    End If
                    Do While I Mod K = 0
                        I = I / K : C1 = C1 * L
                    Loop
                    L = L + 1
                Loop
                Reduct()
            End If
        End If
        ' R stops on a matching radicand; otherwise it ends at RN + 1, and that index is taken for
        ' the new radicand.
        For R = 0 To RN
            If I = Rt(R) Then Exit Sub
        Next
        If RN >= RM Then RaiseError(WP, 3)
        RN = R : Rt(R) = I
    End Sub
    ''' <summary>
    ''' Rationalises a divisor with several terms. For its first root term, the divisor is copied to
    ''' P2 + 1 and that term is negated in P2; then P1 and the copy are both multiplied by this
    ''' conjugate. This repeats until no root term is left, and Divide then handles the rational
    ''' divisor. Example 1/(1 + √2): the conjugate 1 - √2 gives (1 - √2)/(1 - 2) = -1 + √2.
    ''' </summary>
    Private Sub Ration()
        ';Ration
        Dim I As Integer
2:          For I = 1 To RN
            If StA(P2, I) Then
                CopyStack(P2, P2 + 1)
                StA(P2, I) = -StA(P2, I)
                Multiply()
                P1 += 1 : P2 += 1
                Multiply()
                P1 -= 1 : P2 -= 1
                GoTo 2
            End If
        Next
        Divide()
    End Sub
    ''' <summary>
    ''' Stores slot P1 in the variable with letter index VA, giving it the next free slot on first
    ''' assignment, and keeps its printed form in Var. The copy into VarA and VarB has to come
    ''' before ReadStack, which rewrites StA(P1, ·) as numerators over a common denominator.
    ''' </summary>
    Private Sub WriteLabel()
        ';Write label
        If VarF(VA) Then
            VA = VarF(VA)
        Else
            VN += 1 : VarF(VA) = VN : VA = VN
        End If
        For R = 0 To RM
            VarA(VA, R) = StA(P1, R)
            VarB(VA, R) = StB(P1, R)
        Next
        Var(VA) = ReadStack()
    End Sub
    ''' <summary>
    ''' Builds the text of slot P1. Without roots it is A or A/B. With roots, all terms are brought
    ''' to one denominator A1 through LCM and the C1 and C2 it leaves, and the numerators are
    ''' written as a signed sum, each followed by R and its radicand when that is not 1, and by i
    ''' for a negative radicand; a sum of more than one term is bracketed before "/" and A1. Example
    ''' 1/2 + √3/3: numerators 3 and 2 over 6, a two-term sum in brackets over 6.
    ''' </summary>
    Private Function ReadStack() As String
        ';Read stack
        Dim A, B, C, D As Integer
        Dim SM, PX As String

        If RN = 0 Then
            A = StA(P1, 0) : B = StB(P1, 0)
            If B = 1 Then
                SM = FNST(A)
            Else
                SM = FNST(A) & "/" & FNSP(B)
            End If
        Else
            ' A1 starts from the rational part's denominator, or from 1 when that part is zero.
            If StA(P1, 0) = 0 Then
                A1 = 1
            Else
                A1 = StB(P1, 0)
            End If
            For R = 1 To RN
                If StA(P1, R) Then
                    A = A1 : B = StB(P1, R) : C = LCM(A, B)    'Least common multiple of denominator
                    For D = 0 To R - 1
                        StA(P1, D) = C2 * StA(P1, D)
                    Next
                    StA(P1, R) = C1 * StA(P1, R)
                    A1 = C
                End If
            Next
            SM = "" : R1 = 0
            For R = 0 To RN
                A = StA(P1, R) : B = Rt(R)
                If A <> 0 And B <> 0 Then
                    R1 += 1
                    ' A negative radicand is written by its absolute value followed by i, and a
                    ' coefficient of 1 is left out except for the rational part.
                    If B < 0 Then B = -B : PX = "i" Else PX = ""
                    If A > 0 Then SM = SM & "+" Else SM = SM & "-" : A = -A
                    If A > 1 Then
                        SM = SM & FNSP(A)
                    Else
                        If Rt(R) = 1 Then SM = SM & "1"
                    End If
                    If B = 1 Then
                        SM = SM & PX
                    Else
                        SM = SM & "R" & FNSP(B) & PX
                    End If
                End If
            Next
            If SM = "" Then
                SM = "0"
            Else
                If Left(SM, 1) = "+" Then SM = Mid(SM, 2)
                If A1 > 1 Then
                    If R1 = 1 Then
                        SM &= "/" & FNSP(A1)
                    Else
                        SM = "(" & SM & ")/" & FNSP(A1)
                    End If
                End If
            End If
        End If
        Return SM
    End Function
    ''' <summary>
    ''' Reworks the expression text WP1 by operator-precedence parsing over strings: operands go on
    ''' StW, operators from Ope (code = position in Ope) go on SOpe, and EvalW rebuilds each reduced
    ''' part according to mode QW. EndM1 is the delimiter modes 1 and 3 write, and VX is the
    ''' implicit-multiplication code. WP1 changes only when everything reduces to one string.
    ''' </summary>
    Public Sub EvalOpe(ByVal QW1 As Integer, ByRef WP1 As String, ByVal Ope1 As String, ByVal EndM1 As String, ByVal VX As Integer)
        ';Evaluate operators
        QW = QW1 : Ope = Ope1 : WP = WP1 : EndM = EndM1     ';Special values
        PB = 1 : P = 0 : Dim PaN As Integer = 0                'Initialize variable area
        ' P1 starts at PB - 1 = 0, so the first pushed string lands in StW(1).
        TQ = 0 : TR = 0 : P0 = 0 : P1 = PB - 1 : WA = ""
        Do
            V = GetNChr(WP, P)
            If V = "" Then Exit Do
            EvalOpe1(PaN, VX)
        Loop
        ' If the text ended right after an operator, an empty string is pushed as its right side
        ' before everything is reduced.
        If TR = 0 Then WA = "" : PushW()
        Do While P0 > 0 : EvalW() : Loop
        If P1 = PB Then WP = StW(1)
        WP1 = WP
    End Sub
    ''' <summary>
    ''' Classifies V and acts on it: among characters with a negative Asc, full-width capitals and
    ''' Greek letters are variables and the rest are plain text; other characters get their Ope code
    ''' and CH class.
    ''' </summary>
    Private Sub EvalOpe1(ByRef PaN As Integer, ByVal VX As Integer)
        ';Evaluate operators(sub)
        If Asc(V) < 0 Then
            Select Case V
                Case "Ａ" To "Ｚ", "α" To "ω"
                    VP = 0 : VQ = 2
                Case Else
                    WA = V : ChrW() : Exit Sub
            End Select
        Else
            VP = InStr(Ope, V) : VQ = CH(Asc(V))    ';check operators
        End If

        ' After an operand, a digit, a letter or a class-4 character ("(" or R), and in mode 2
        ' also a capital letter, starts an implicit multiplication with code VX.
        If TQ Then          ';Verification characted
            TQ = 0
            If VQ = 1 Or VQ = 2 Or VQ = 4 Then
                P -= 1 : TR = 0 : VP = VX : DoEval() : Exit Sub
            End If
            If QW = 2 Then
                If V >= "A" And V <= "Z" Then
                    P -= 1 : TR = 0 : VP = VX : DoEval() : Exit Sub
                End If
            End If
        End If
        If VP = 0 Then      'Extract a value and variable
            GetVLRW()
        Else
            If VP = 1 Then
                TR = 0 : PushOpe(VP)
            Else
                If VP = 7 Then '( Left parentheses
                    PaN += 1 : TR = 0 : PushOpe(VP)
                Else
                    ' An operator with no operand before it gets an empty string as its left side,
                    ' so in mode 2 a leading -x rebuilds as -x.
                    If TR = 0 Then
                        WA = "" : PushW() : TR = 1
                    End If
                    ' ")" reduces back to its "(" and marks the result as bracketed (PaF = 1); a
                    ' ")" with no "(" stacked is kept as plain text.
                    If VP = 8 Then ') Right parentheses
                        PaN -= 1
                        Do
                            If P0 = 0 Then
                                ChrW()
                                Exit Do
                            End If
                            If SOpe(P0) = 7 Then        '(
                                P0 -= 1
                                StW(P1) = "(" & StW(P1) & ")" : PaF(P1) = 1
                                TQ = 1 : TR = 1
                                Exit Do
                            End If
                            EvalW()
                        Loop
                    Else
                        ' ･ inside brackets is kept as part of a text operand, while at top level
                        ' it is an operator.
                        If VP = 10 Then
                            If PaN = 0 Then
                                TR = 0
                            Else        'In the parentheses
                                GetVLRW() : Exit Sub
                            End If
                        Else
                            TR = 0
                        End If
                        DoEval()
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Applies stacked operators before pushing VP: modes 1 and 2 apply those of equal or tighter
    ''' priority (left to right), mode 3 only tighter ones, so a run of equal-priority operators
    ''' stays stacked for EvalW to sort.
    ''' </summary>
    Private Sub DoEval()
        ';Evaluate important one
        If QW < 3 Then
            Do While PL(SOpe(P0)) <= PL(VP)
                EvalW()
            Loop
        Else
            Do While PL(SOpe(P0)) < PL(VP)
                EvalW()
            Loop
        End If
        PushOpe(VP)
    End Sub
    ''' <summary>
    ''' Pushes an operand starting with V: digits through ValW, variables through VarW (in mode 2
    ''' capitals too), and anything else as text through ChrW.
    ''' </summary>
    Private Sub GetVLRW()
        ';Get a value and variable
        WA = V
        Select Case VQ
            Case 1 : ValW()
            Case 2 : VarW()
            Case Else
                If QW = 2 Then
                    If V >= "A" And V <= "Z" Then
                        VarW() : Exit Sub
                    End If
                End If
                ChrW()
        End Select
    End Sub
    ''' <summary>
    ''' Takes the rest of an integer, plus a trailing "!", into the operand, and sets TQ so that a
    ''' following value multiplies implicitly.
    ''' </summary>
    Private Sub ValW()
        ';A number with accompanied by decimal point
        Do
            V = GetNChr(WP, P)
            If V < "0" Or V > "9" Then Exit Do
            WA += V
        Loop
        If V = "!" Then WA += V Else P = P - 1
        TQ = 1 : TR = 1         'Verification character
        PushW()
    End Sub


    ''' <summary>
    ''' A variable is one character, or two when the first is a backquote; a trailing "!" belongs to
    ''' it.
    ''' </summary>
    Private Sub VarW()
        ';Extract of a variable
        If V = "`" Then V = GetNChr(WP, P) : WA += V
        V = GetNChr(WP, P)
        If V = "!" Then
            WA += V
        Else
            P = P - 1
        End If
        TQ = 1  'Verification character
        TR = 1
        PushW()
    End Sub
    ''' <summary>
    ''' Collects a run of characters that are neither operators nor classified characters into one
    ''' operand, with join code 12 before and after it so it abuts its neighbours without a
    ''' multiplication sign. A full-width capital or Greek letter ends the run and is put back to be
    ''' read as a variable.
    ''' </summary>
    Private Sub ChrW()
        ';Extract of characters
        If TR = 1 Then      ';Implicit multiplication
            VP = 12 : DoEval()
        End If
        WA = V
        Do
            V = GetNChr(WP, P)
            If V = "" Then Exit Do
            If Asc(V) < 0 Then
                Select Case V
                    Case "Ａ" To "Ｚ", "α" To "ω"
                        VP = 0 : VQ = 2 : Exit Do
                    Case Else
                        WA = WA & V
                End Select
            Else
                VP = InStr(Ope, V) : VQ = CH(Asc(V))   'In order not to override V
                If VP > 0 Or VQ > 0 Then Exit Do
                WA = WA & V
            End If
        Loop
        P = P - 1 : PushW()
        TQ = 0 : TR = 0
        VP = 12 : DoEval()
    End Sub

    ''' <summary>
    ''' Pops one operator and combines the top strings of StW. Modes 1 and 3 write R, ^, _ and / in
    ''' a form delimited by EndM; mode 2 writes ordinary infix text and drops neutral parts; mode 3
    ''' sorts a run of equal-priority +, -, *, / and ･ operands before joining them.
    ''' </summary>
    Private Sub EvalW()
        ';Evaluate W()
        Dim KZ, T, i, J, PA, M, N As Integer
        Dim VB, KS, X As String

        KZ = PopOpe()
        Select Case QW
            Case 1      ';[Not change variable]
                Select Case KZ
                    Case 1      'R
                        PopW() : WA = "R" & WB & EndM
                    Case 2      '^
                        PopW() : WA = StW(P1) & "^" & WB & EndM
                        P1 = P1 - 1
                    Case 3      '_
                        PopW() : WA = StW(P1) & "_" & WB & EndM
                        P1 = P1 - 1
                    Case 4      '/
                        PopW() : X = WB : PopW() : WA = "/" & WB & EndM & X & EndM
                    Case 5      '+
                        WA = StW(P1 - 1) & "+" & StW(P1) : P1 -= 2
                    Case 6      '-
                        WA = StW(P1 - 1) & "-" & StW(P1) : P1 -= 2
                    Case 7      '(
                        WA = "(" & StW(P1) : P1 -= 1
                    Case 9      '*
                        WA = StW(P1 - 1) & "*" & StW(P1) : P1 -= 2
                    Case 11, 12 'Implicit
                        WA = StW(P1 - 1) & StW(P1) : P1 -= 2
                End Select
                PushW()
            ' Mode 2 rules: R0 = 0 and R1 = 1; 0^x = 0, 1^x = x^0 = 1 and x^1 = x; 0/x = 0 and x/1
            ' = x; 0+x = x+0 = x; x-0 = x and 0-x = -x; a product with 0 is 0, 1*x = x and -1*x =
            ' -x, and other products are joined with ･.
            Case 2
                Select Case KZ
                    Case 1          'R
                        Pop1()
                        If WA = "0" Then
                            WA = "0"
                        ElseIf WA <> "1" Then
                            WA = "R" & WA
                        End If
                    Case 2          '^
                        Pop2()
                        If WA = "0" Then
                            WA = "0"
                        ElseIf WA = "1" Or WB = "0" Then
                            WA = "1"
                        ElseIf WB <> "1" Then
                            WA = WA & "^" & WB
                        End If
                    Case 3          '_
                        Pop2()
                        WA = WA & "_" & WB
                    Case 4          '/
                        Pop2()
                        If WA = "0" Then
                            WA = "0"
                        ElseIf WB <> "1" Then
                            WA = WA & "/" & WB
                        End If
                    Case 5          '+
                        Pop2()
                        If WA = "0" Then
                            WA = WB
                        ElseIf WB <> "0" Then
                            WA = WA & "+" & WB
                        End If
                    Case 6          '-
                        Pop2()
                        If WB <> "0" Then
                            If WA = "0" Then WA = "-" & WB Else WA = WA & "-" & WB
                        End If
                    Case 7          '(
                        Pop1()
                        WA = "(" & WA
                    Case 9          '*
                        Pop2()
                        If WA = "0" Or WB = "0" Then
                            WA = "0"
                        ElseIf WA = "1" Then
                            WA = WB         '1*x=x
                        ElseIf WA = "-1" Then
                            WA = "-" & WB   '-1*x=-x
                        Else
                            WA = WA & "･" & WB
                        End If
                    Case 10         '･
                        Pop2()
                        WA = WA & "･" & WB
                    Case 11         'Implicit multiplication
                        Pop2()
                        If WA = "0" Or WB = "0" Then
                            WA = "0"
                        ElseIf WA = "1" Or WA = "-1" Then
                            If WA = "1" Then
                                VB = ""
                            Else
                                VB = "-"   '-1*x=-x
                            End If
                            KS = Left(WB, 1)            'Check if next is variable
                            Select Case KS
                                Case "(", "a" To "z", "A" To "Z", "Ａ" To "Ｚ", "α" To "ω", Chr(7), "`"
                                    WA = VB & WB        'When next character is a variable
                            End Select
                        Else
                            WA = WA & WB
                        End If
                    Case 12         'No multiplication
                        Pop2()
                        WA = WA & WB
                End Select
                PushW()
            Case 3
                Select Case KZ
                    Case 1      'R
                        PopW() : WA = "R" & WB & EndM
                    Case 2      '^
                        PopW() : WA = StW(P1) & "^" & WB & EndM
                        P1 = P1 - 1
                    Case 3      '_
                        PopW() : WA = StW(P1) & "_" & WB & EndM
                        P1 = P1 - 1
                    Case 7      '(
                        WA = "(" & StW(P1) : P1 -= 1
                    Case 8      ')
                    Case 11, 12 'Implicit
                        WA = StW(P1 - 1) & StW(P1) : P1 -= 2
                    Case Else
                        Select Case KZ
                            Case 5, 6
                                J = 5
                            Case 4, 9
                                J = 9
                            Case 10
                                J = 10
                        End Select
                        ' Collects the codes of the whole run of equal-priority operators into
                        ' Ope1, each beside the operand it precedes, and puts J, the run's kind,
                        ' before the first operand.
                        i = P1
                        For T = P0 + 1 To 1 Step -1
                            If PL(KZ) <> PL(SOpe(T)) Then Exit For
                            Ope1(i) = SOpe(T)
                            i -= 1
                        Next
                        Ope1(i) = J
                        PA = i
                        WA = "" : WB = ""
                        ' Sorts the operands in string order, carrying each operator along, and
                        ' joins them; a leading SC(J) is then dropped. Example: c+a becomes a+c,
                        ' and c-a becomes -a+c.
                        For M = PA To P1 - 1      'Sort
                            If StW(M) > "" Then
                                For N = M + 1 To P1
                                    If StW(M) > StW(N) Then
                                        Swap(StW(M), StW(N))
                                        Swap(Ope1(M), Ope1(N))
                                    End If
                                Next
                                Joint(M)
                            End If
                        Next
                        Joint(M)
                        If Left(WA, 1) = SC(J) Then WA = Mid(WA, 2)
                        ' P0 drops by the rest of the run, and P1 ends just below PA, so PushW
                        ' leaves the joined string in StW(PA).
                        P0 = P0 + PA - P1 + 1
                        P1 = P1 + PA - P1 - 1
                End Select
                PushW()
        End Select
    End Sub
    Private Sub Pop1()
        ';Pop one element from the W Stock
        WA = StW(P1)
        P1 -= 1
    End Sub
    Private Sub Pop2()
        ';Pop two elements from the W Stock
        WA = StW(P1 - 1) : WB = StW(P1)
        P1 -= 2
    End Sub
    ''' <summary>
    ''' Clears WA and the bracket flag, so every pushed string starts unmarked.
    ''' </summary>
    Private Sub PushW()
        ';Push one element to the W Stock
        P1 += 1
        StW(P1) = WA : PaF(P1) = 0 : WA = ""
    End Sub
    ''' <summary>
    ''' Unlike Pop1, it strips the outer brackets added by ")", so the operands of R, ^, _ and / in
    ''' modes 1 and 3 are written without them.
    ''' </summary>
    Private Sub PopW()
        ';Pop one element from the W Stock
        ';Extract what process parentheses by using Flag
        WB = StW(P1)
        If PaF(P1) = 1 Then WB = Mid(WB, 2, Len(WB) - 2)
        P1 -= 1
    End Sub
    ''' <summary>
    ''' Appends operand J1 to WA after its operator's symbol from SC; WB keeps the previous operand,
    ''' so a division that follows an operand of exactly 1 is written as "/" instead of SC(4).
    ''' </summary>
    Private Sub Joint(ByVal J1 As Integer)
        ';Reconbination
        If WB = "1" And Ope1(J1) = 4 Then WB = "/" Else WB = SC(Ope1(J1))
        'Join with operator
        WA = WA & WB & StW(J1)
        WB = StW(J1)
    End Sub
    ''' <summary>
    ''' Removes brackets that the surrounding text does not need, working on "=" &amp; WP &amp; "="
    ''' so every bracket has neighbours on both sides, and moving the module-wide P. With PQ = 0 the
    ''' whole text is processed, and only when DP is on; with PQ ≠ 0 the scan starts at the third
    ''' character, where SetValue1 puts its bracket. K classifies the inside of each bracket: it
    ''' counts items, adds 500 for a leading minus, and is set to 1000 by other operators such as +.
    ''' The pair stays when its neighbours would change the meaning, and both characters are deleted
    ''' otherwise.
    ''' </summary>
    Public Sub DelPa(ByRef WP As String, ByVal PQ As Integer)
        ';Delete a unnecessary parentheses
        Dim V As String
        Dim PE, K As Integer
        Dim WL, WC As String
        Dim WT As String = ""


        If PQ = 0 And DP = 0 Then Exit Sub
        WP = "=" & WP & "="
        If PQ = 0 Then P = 1 Else P = 2
        Do
            V = GetNChr(WP, P)
            Select Case V
                Case ""
                    WP = Mid(WP, 2, Len(WP) - 2) : Exit Do
                Case "&"
                    WC = GetNonExp(WP, P)
                    WT += WC
                Case "\"
                    WC = V & GetNChr(WP, P)
                    WT += WC
                Case "("
                    ' A bracket after R or J is checked like a free one; one after another
                    ' capital, f or g is always kept, and in whole-text mode so is one after +
                    ' that starts with -.
                    V = Mid(WP, P - 1, 1)
                    Select Case V
                        Case "R", "J"
                        Case "A" To "Z", "f", "g"
                            GoTo 3
                        Case "+"
                            If PQ = 0 And Mid(WP, P + 1, 1) = "-" Then GoTo 3
                    End Select
                    PE = P : K = 0
                    WL = V
                    ' A "," "=", "<", ">", Chr(7) or the end of the text inside the bracket leaves
                    ' the pair as it is.
                    If Mid(WP, P + 1, 1) = "-" Then P = P + 1 : K = 500
                    Do
                        V = GetNChr(WP, P)
                        Select Case V
                            Case "", ",", "=", ">", "<", Chr(7)
                                Exit Do
                            Case "0" To "9"
                                SkipVal(WP, P) : P = P - 1 : K += 1
                            Case "a" To "z", "R", "J", "α" To "ω"
                                K += 1
                            Case "*", "/", "^", "!"
                            Case "("
                                SkipPa(WP, P, 1) : K += 1
                            Case ")"
                                ' A single item inside, as in (x), always loses its brackets. With
                                ' K ≥ 2, the pair stays after /, R, J, ^ or _, or before ^. A
                                ' leading minus keeps it after an operator other than + or "(". A
                                ' + or similar inside keeps it before an operator other than +, -
                                ' or ")", or before a capital. Example: a*(b+c) keeps its
                                ' brackets, (b+c)+d loses them.
                                If K >= 2 Then
                                    If InStr("/RJ^_", WL) > 0 Then Exit Do
                                    V = GetNChr(WP, P) : P = P - 1
                                    If V = "^" Then Exit Do '^_are arranged to the base decidedly
                                    If K >= 500 Then
                                        If Asc(WL) > 0 Then
                                            If InStr("+(", WL) = 0 And CH(Asc(WL)) > 0 Then Exit Do
                                        Else
                                            If WL >= "α" And WL <= "ω" Then Exit Do
                                        End If
                                        If K >= 1000 Then
                                            If V = "" Then Exit Do
                                            If Asc(V) > 0 Then
                                                If InStr("+-)", V) = 0 And CH(Asc(V)) > 0 Then Exit Do
                                                If V >= "A" And V <= "Z" Then Exit Do
                                            Else
                                                If V >= "α" And V <= "ω" Then Exit Do
                                            End If
                                        End If
                                    End If
                                End If
                                ' In whole-text mode, a bracket starting with a digit stays when a
                                ' digit or lowercase letter comes right before it or a digit right
                                ' after it, so 2(3) and (3)4 do not merge into one number.
                                If PQ = 0 Then
                                    V = Mid(WP, PE + 1, 1)
                                    If V >= "0" And V <= "9" Then
                                        V = Mid(WP, PE - 1, 1)
                                        Select Case V
                                            Case "0" To "9", "a" To "z" : Exit Do
                                        End Select
                                        WL = Mid(WP, P + 1, 1)
                                        If WL >= "0" And WL <= "9" Then Exit Do
                                    End If
                                End If
                                ' The ")" is deleted first so that PE still points at the "(", and
                                ' P then steps back so that scanning resumes on what followed the
                                ' "(".
                                DelCha(WP, P)
                                P = PE : DelCha(WP, P) : P = P - 1
                                GoTo 3
                            Case Else
                                K = 1000
                        End Select
                    Loop
                    ' A kept bracket is scanned again from just after its "(", so the brackets
                    ' nested inside are checked too.
                    P = PE
            End Select
3:
        Loop
    End Sub

    ''' <summary>
    ''' Splits WP at "$" into the answers before it (cut at any ";") and a template after it; with
    ''' no template, WP becomes just the answers. The answers are split at commas into WL, and in
    ''' the template #0 stands for all the answers, #d for answer d and a bare # for the answer
    ''' after the last one used. The filled text is then tidied like a converted pattern, so the
    ''' template x=#,y=# takes the first and the second answers in turn.
    ''' </summary>
    Public Sub MakeAnswer(ByRef WP As String)
        ';Make answers
        Dim WB, WA, WS As String
        Dim WL(RM * 10) As String
        Dim i As Integer

        'Get Value of condition
        P = InStr(WP, "$")
        If P = 0 Then
            WB = WP : WA = ""
        Else
            WB = Microsoft.VisualBasic.Left(WP, P - 1) : WA = Mid(WP, P + 1)
        End If
        P = InStr(WB, ";")
        If P > 0 Then WB = Microsoft.VisualBasic.Left(WB, P - 1)
        WP = WB
        If WA = "" Then Exit Sub
        i = 0
        Do
            ' WL(1), WL(2), ... hold the answers in order.
            P = InStr(WP, ",") : i += 1
            If P = 0 Then
                WL(i) = WP : Exit Do
            End If
            WL(i) = Microsoft.VisualBasic.Left(WP, P - 1)
            WP = Mid(WP, P + 1)
        Loop
        Dim A As Integer
        Dim WE, WP1, V As String

        WE = "" : WP1 = ""
        WP = WA : P = 0 : A = 0
        Do
            V = GetNChr(WP, P)
            Select Case V
                Case ""
                    WP = WE & WP1 : Exit Do
                Case "#"
                    V = GetNChr(WP, P)
                    Select Case V
                        Case "0"
                            WE = WE & WP1 & WB
                        Case "1" To "9"
                            A = Val(V) : WS = WL(A)
                            If WS > "" Then
                                WE = WE & WP1
                                SetAns(WP, WE, WS)       'If not being a equation, just add.
                            End If
                        Case Else
                            P = P - 1
                            A = A + 1 : WS = WL(A)
                            If WS > "" Then
                                WE = WE & WP1
                                SetAns(WP, WE, WS)
                            End If
                    End Select
                    WP1 = ""
                Case Else
                    WP1 = WP1 & V
            End Select
        Loop
        Change1(WP)
        EvalOpe(2, WP, "R^_/+-()*･", "", 11)
        DelPa(WP, 0)
        Change2(WP)
    End Sub
    ''' <summary>
    ''' An answer containing =, &lt;, &gt;, ≦ or ≧ is appended as written; any other answer is
    ''' inserted as a value through SetValue.
    ''' </summary>
    Private Sub SetAns(ByRef WP As String, ByRef WC As String, ByRef WA As String)
        ';See equat limitation
        Dim V As String
        Dim i, B As Integer
        Dim SA As Boolean
        SA = False : B = Len(WA)
        For i = 1 To B
            V = Mid(WA, i, 1)
            If InStr("=<>≦≧", V) > 0 Then SA = True : Exit For
        Next
        If SA = True Then WC = WC & WA Else SetValue(WP, WC, WA)
    End Sub
    ''' <summary>
    ''' Appends the value WA to WC, with brackets chosen from WC's last character (V, "=" when WC is
    ''' empty) and from the next unread character of WP. After a digit the value gets a *, unless it
    ''' keeps its brackets, so 2 followed by 3 gives 2*3. After a capital other than R or J, V
    ''' becomes a fixed other character before the check. After +, a value that now starts with -
    ''' takes the + away, so a+ with -3 gives a-3.
    ''' </summary>
    Private Sub SetValue(ByRef WP As String, ByRef WC As String, ByRef WA As String)
        ';Set value to variable area
        Dim V As String

        V = Mid("=" & WC, Len(WC) + 1, 1)
        If V >= "0" And V <= "9" Then
            SetValue1(WP, WA, V, P)
            If Left(WA, 1) = "(" Then WC = WC & WA Else WA = "*" & WA : WC = WC & WA
        Else
            If V >= "A" And V <= "Z" Then
                If InStr("RJ", V) = 0 Then V = "ｱ"      'Multiple character variable
            End If
            SetValue1(WP, WA, V, P) : If V = "+-" Then WC = Left(WC, Len(WC) - 1)
            WC = WC & WA
        End If
    End Sub
    ''' <summary>
    ''' Wraps WA as V(WA) followed by the next unread character of WP (a space at the end) and lets
    ''' DelPa decide whether the brackets stay; WA comes back with or without them, and V as the
    ''' first two characters of the result. DelPa moves the module-wide P, which is the same
    ''' variable the caller passes in as P, so it is saved in PX and restored.
    ''' </summary>
    Private Sub SetValue1(ByRef WP As String, ByRef WA As String, ByRef V As String, ByRef P As Integer)
        Dim PX As Integer

        WA = V & "(" & WA & ")" : V = GetNChr(WP, P) : P = P - 1
        If V = "" Then V = " "
        WA = WA & V
        PX = P
        DelPa(WA, PX)
        P = PX
        V = Microsoft.VisualBasic.Left(WA, 2)
        WA = Mid(WA, 2, Len(WA) - 2)
    End Sub
    ''' <summary>
    ''' Applies the replacement pairs E1 → E2 in order; Change2 applies them the other way, E2 → E1.
    ''' </summary>
    Sub Change1(ByRef WP As String)
        ';Change special characters to system characters(1)
        Dim I As Integer
        For I = 1 To NX
            Change3(WP, E1(I), E2(I))
        Next
    End Sub
    Sub Change2(ByRef WP As String)
        ';Change system characters to special characters(2)
        Dim I As Integer
        For I = 1 To NX
            Change3(WP, E2(I), E1(I))
        Next
    End Sub
    ''' <summary>
    ''' Replaces every occurrence of W1 with W2, resuming after the inserted text so that a W2
    ''' containing W1 is not replaced again.
    ''' </summary>
    Private Sub Change3(ByRef W As String, ByVal W1 As String, ByVal W2 As String)
        ';Change special characters to system characters(3)
        Dim I As Integer
        I = 1
        Do
            I = InStr(I, W, W1)
            If I = 0 Then Exit Do
            W = Microsoft.VisualBasic.Left(W, I - 1) & W2 & Mid(W, I + Len(W1))
            I = I + Len(W2)
        Loop
    End Sub
    Public Sub DelCha(ByRef WP As String, ByVal P As Integer)
        ';Delete the character which user have selected
        WP = Microsoft.VisualBasic.Left(WP, P - 1) & Mid(WP, P + 1)
    End Sub
    ''' <summary>
    ''' Inserts V before position P.
    ''' </summary>
    Public Sub InsCha(ByRef WP As String, ByVal P As Integer, ByVal V As String)
        ';Add
        WP = Microsoft.VisualBasic.Left(WP, P - 1) & V & Mid(WP, P)
    End Sub
    ''' <summary>
    ''' P ends on the first character that is not part of the number, a trailing "!" counting as
    ''' part of it; DelPa then steps back one.
    ''' </summary>
    Private Sub SkipVal(ByVal WP As String, ByRef P As Integer)
        ';Skip a number
        Dim V As String

        Do
            V = GetNChr(WP, P)       'Separate and discard a number
            If Not (V >= "0" And V <= "9") Then Exit Do
        Loop
        If V = "!" Then P = P + 1    '!
    End Sub
    ''' <summary>
    ''' Advances P to the ")" that brings PaN to zero; callers standing on a "(" pass 1. At the end
    ''' of the text, P is past the end and PaN stays above zero, which D tests.
    ''' </summary>
    Public Sub SkipPa(ByVal WP As String, ByRef P As Integer, ByRef PaN As Integer)
        ';Skip   PaN =Number of (
        Dim V1 As String

        Do
            V1 = GetNChr(WP, P)
            Select Case V1
                Case ""
                    Exit Do
                Case "("
                    PaN = PaN + 1
                Case ")"
                    PaN = PaN - 1
                    If PaN = 0 Then Exit Do
            End Select
        Loop
    End Sub
    ''' <summary>
    ''' Mirror of SkipPa going backwards: it stops on the "(" that balances PaN ")"s, and at the
    ''' start of the text it returns with P at 0.
    ''' </summary>
    Public Sub BackPa(ByVal WP As String, ByRef P As Integer, ByRef PaN As Integer)
        ';Skip   PaN = Number of )
        Dim V1 As String

        Do
            V1 = GetBChr(WP, P)
            Select Case V1
                Case ""
                    Exit Do
                Case ")"
                    PaN = PaN + 1
                Case "("
                    PaN = PaN - 1
                    If PaN = 0 Then Exit Do
            End Select
        Loop
    End Sub
    ''' <summary>
    ''' Passes the message, the current pattern's label and the text of WP up to P, followed by ←,
    ''' to MsgOkE, sets PatErrorF, and throws PatternException, which MakePro catches without
    ''' showing it again.
    ''' </summary>
    Private Sub RaiseError(ByVal WP As String, ByVal ErN As Integer)
        ';Raise Error
        Dim ErS As String = ""

        Select Case ErN
            Case 1 : ErS = "Syntax Error "
            Case 2 : ErS = "Division by zero"
            Case 3 : ErS = "Too complex"
            Case 4 : ErS = "Variable over"
            Case 5 : ErS = "Cannot calc."
            Case 6 : ErS = "Cannot retry"
        End Select
        ErrorString = ErS & vbCrLf & LB(PT) & ":" & Microsoft.VisualBasic.Left(WP, P) & "←"
        MsgOkE(ErrorString)
        PatErrorF = True
        Throw New PatternException(ErS)
    End Sub
    ''' <summary>
    ''' P0 is raised before storing, so SOpe(0) is never written and stays the bottom marker.
    ''' </summary>
    Private Sub PushOpe(ByVal VP As Integer)
        ';Push one element to the Ope Stock
        P0 += 1 : SOpe(P0) = VP
    End Sub
    Private Function PopOpe() As Integer
        ';Pop one element from the Ope Stock
        PopOpe = SOpe(P0) : P0 -= 1
    End Function
    ''' <summary>
    ''' Str puts a space before a non-negative number and "-" before a negative one; Mid(..., 2)
    ''' drops that character and the sign is put back, so -5 gives "-5" and 5 gives "5".
    ''' </summary>
    Public Function FNST(ByVal VA As Integer) As String
        ';Change integer to string
        Dim A As String

        If VA < 0 Then A = "-" Else A = ""
        Return A & Mid(Str(VA), 2)
    End Function
    Private Function FNVR(ByVal V As String) As Integer
        ';Change variables to values
        Return Asc(V) - 97
    End Function
    ''' <summary>
    ''' Advances P first and returns the character there, or empty text past the end.
    ''' </summary>
    Public Function GetNChr(ByVal WP As String, ByRef P As Integer) As String
        ';Extract one character
        P = P + 1
        Return Mid(WP, P, 1)
    End Function
    ''' <summary>
    ''' Steps P back first; at or before the start it returns empty text, with P at 0 or below.
    ''' </summary>
    Public Function GetBChr(ByVal WP As String, ByRef P As Integer) As String
        ';Extract back one character
        P = P - 1
        If P > 0 Then Return Mid(WP, P, 1) Else Return ""
    End Function
    ''' <summary>
    ''' With P on an "&amp;", returns the text through the next "&amp;" and leaves P there; without
    ''' a closing "&amp;" it returns the rest and P goes to the end.
    ''' </summary>
    Public Function GetNonExp(ByVal WP As String, ByRef P As Integer) As String
        'Get non expression in patern
        Dim p0 As Integer
        p0 = InStr(P + 1, WP, "&")
        If p0 > 0 Then
            GetNonExp = Mid(WP, P, p0 - P + 1)
            P = p0
        Else
            GetNonExp = Mid(WP, P)
            P = Len(WP)
        End If
    End Function
    ''' <summary>
    ''' With P on a backslash, returns the backslash and the name after it: \{ alone, and the words
    ''' \Else, \EndIf, \ExitDo, \Do and \Loop whole. P is left on the last character returned, so
    ''' the caller's next read continues after it.
    ''' </summary>
    Private Function GetPicName(ByRef WP As String, ByRef P As Integer) As String
        'Get picture element name
        Dim V As String
        V = GetNChr(WP, P) : GetPicName = "\" & V
        Select Case V
            Case "{"
                Exit Function
            Case "E"
                If Mid(WP, P, 4) = "Else" Then
                    GetPicName = "\Else" : P = P + 3 : Exit Function
                ElseIf Mid(WP, P, 5) = "EndIf" Then
                    GetPicName = "\EndIf" : P = P + 4 : Exit Function
                ElseIf Mid(WP, P, 6) = "ExitDo" Then
                    GetPicName = "\ExitDo" : P = P + 5 : Exit Function
                End If
            Case "D"
                If Mid(WP, P, 2) = "Do" Then GetPicName = "\Do" : P = P + 1 : Exit Function
            Case "L"
                If Mid(WP, P, 4) = "Loop" Then GetPicName = "\Loop" : P = P + 3 : Exit Function
        End Select
        ' Any other picture name is copied up to and including the next "(".
        ' A name with no "(" after it ends with the text.
        Do
            V = GetNChr(WP, P) : GetPicName = GetPicName & V
        Loop Until V = "(" Or V = ""
    End Function



End Module
