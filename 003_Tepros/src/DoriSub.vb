''' <summary>
''' Holds the shared state and file routines for a list of chapters, each with a list of sections of
''' problem patterns, plus text-parsing and printing helpers. Chapter names come from CHAP.NAM in
''' the problem folder, and each chapter's section names come from PAT.NAM in its CHAPn subfolder. A
''' section's pattern lines load from PROBn.PAT in that subfolder, so LoadChapName must run before
''' LoadSecName, and LoadSecName before LoadPat. Formula and picture definitions are read whole into
''' FormulaText and PicLib, then split into arrays. SetPrint must run with PrinterObject set before
''' PrintOut or PrintText use its margins and cell sizes.
''' </summary>
Module DoriSub
    Public Const FileVer As String = "5.03"
    Public Const VerMajor As String = "5"
    ''' <summary>
    ''' Upper index for the chapter arrays and first index for the section arrays; the data uses
    ''' slots 1 to MC, and slot 0 is kept for flags.
    ''' </summary>
    Public Const MC As Integer = 80 'Maxchap
    Public Const MS As Integer = 80 'Maxsec
    Public Const MPro As Integer = 10 'MaxPro
    Public Const MFormula As Integer = 800
    Public Const MPic As Integer = 500
    Public Const MFnKey As Integer = 12
    Public Const cScreen As Integer = 0
    Public Const cPrinter As Integer = 1

    Public Const cProb As Integer = 0
    Public Const cStud As Integer = 1

    ''' <summary>
    ''' OLE color integers: 0 is black and &amp;HFFFFFF is white.
    ''' </summary>
    Public Const ExpForeColor As Integer = 0 '&H0
    Public Const ExpBackColor As Integer = 16777215 '&HFFFFFF

    Public DoriNo As Integer
    Public Const cDoriosG As Integer = 1 '初中
    Public Const cDoriosR As Integer = 2 '高校
    Public Const cDoriosE As Integer = 3 '物理
    Public Const cDoriosT As Integer = 4 '統計

    Public ActiveTextBox As TextBox
    Public ActiveDGV As DataGridView
    Public DeviceNo As Integer

    Public ProbPath As String
    Public RegPathDori As String 'レジストリキー名

    Public ChapNo As Integer 'ChapterNo
    Public SecNo As Integer 'SectionNo
    Public CancelF As Boolean
    Public OkF As Boolean
    Public DoriExeF As Boolean
    Public PRat As Boolean
    Public DP As Integer
    Public CM As Integer
    Public AA As Integer
    Public FS As Single
    Public FSN As Single
    Public FSS As Single
    Public PrintOutF As Boolean
    Public HP As String
    Public NPro As Integer
    Public NB As Integer
    Public LW As Integer
    Public NA As Integer
    Public NK As Integer
    Public NX As Integer
    Public PP As Integer
    Public PW As Integer
    Public PatErrorF As Boolean
    Public ErrorString As String
    Public XSpace As Single
    Public XS As Single
    Public XB As Single
    Public XP As Single
    Public YP As Single
    Public UsedX As Single
    Public UsedY As Single
    Public FontKanji As String
    Public EnableRank As Integer
    Public FormulaN As Integer
    Public FormulaLoadF As Boolean
    Public FormulaText As String
    Public PrintPageN As Integer
    ''' <summary>
    ''' Restores a minimized form to Normal before showing and activating it, so the form comes back
    ''' on screen.
    ''' </summary>
    Public Sub ShowForm(Form1 As Form)
        With Form1
            If .WindowState = FormWindowState.Minimized Then
                .WindowState = FormWindowState.Normal
            End If
            .Show()
            .Activate()
        End With
    End Sub

    ''' <summary>
    ''' ByRef replaces the caller's reference with a new font built from the screen font settings;
    ''' SetDGVFont passes a grid's Font property, which VB writes back through the setter.
    ''' </summary>
    Public Sub SetObject(ByRef Font As Font)
        Font = New Font(ScreenFontName, ScreenFontSize)
    End Sub
    Public Sub SetTextFont(Text1 As TextBox)
        With Text1
            .Font = New Font(TextFontName, TextFontSize, GetFontStyle(TextFontBold, TextFontItalic))
            .BackColor = ColorTranslator.FromOle(TextBackColor)
            .ForeColor = ColorTranslator.FromOle(TextForeColor)
        End With
    End Sub

    ''' <summary>
    ''' Combines the two flags with Or, so True, True gives Bold Or Italic and False, False stays
    ''' Regular.
    ''' </summary>
    Public Function GetFontStyle(FontBold1 As Boolean, FontItalic1 As Boolean) As FontStyle
        GetFontStyle = FontStyle.Regular
        If FontBold1 Then
            GetFontStyle = GetFontStyle Or FontStyle.Bold
        End If
        If FontItalic1 Then
            GetFontStyle = GetFontStyle Or FontStyle.Italic
        End If
    End Function
    ''' <summary>
    ''' Rows become the font height plus 6 pixels, so a font 15 high gives 21. Header, template and
    ''' existing rows all get this height, so later rows match the current ones.
    ''' </summary>
    Public Sub SetDGVFont(ByRef dgv As DataGridView)
        Dim H As Integer, I As Integer, N As Integer
        With dgv
            SetObject(.Font)
            H = .Font.Height + 6
            N = dgv.RowCount
            .ColumnHeadersHeight = H
            .RowTemplate.Height = H
            For I = 1 To N
                .Rows(I - 1).Height = H
            Next
        End With
    End Sub

    Public Structure ChapterType
        Public Name As String
        Public FileNo As Integer
        Public SecTop As Integer
        Public SecPos As Integer
    End Structure
    Public Structure SectionType
        Public Name As String
        Public Grade As String
        Public ProN As Integer
        Public FileNo As Integer
    End Structure
    ''' <summary>
    ''' Chapter(1..MC) holds chapters in list order. Section(c, 0).FileNo is used by LoadSecNameA as
    ''' a flag that chapter c's sections are already loaded.
    ''' </summary>
    Public Chapter(MC) As ChapterType
    Public Section(MC, MS) As SectionType
    ''' <summary>
    ''' Copies the four fields one by one into B.
    ''' </summary>
    Public Sub CopyChapterType(A As ChapterType, ByRef B As ChapterType)
        With B
            .Name = A.Name
            .FileNo = A.FileNo
            .SecTop = A.SecTop
            .SecPos = A.SecPos
        End With
    End Sub
    Public Sub CopySectionType(A As SectionType, ByRef B As SectionType)
        With B
            .Name = A.Name
            .Grade = A.Grade
            .ProN = A.ProN
            .FileNo = A.FileNo
        End With
    End Sub
    ''' <summary>
    ''' CF(n) = 1 marks file number n as used by a chapter; SF(c, n) = 1 does the same for sections
    ''' of chapter c. A FileNo above MC or MS raises an index error.
    ''' </summary>
    Public CF(MC) As Integer
    Public SF(MC, MS) As Integer
    Public CheckChapNameF As Boolean = False
    ''' <summary>
    ''' Only indexes 0 to 43 are saved and loaded by SavePat and LoadPat.
    ''' </summary>
    Public Pat(53) As String
    Public LB(53) As String
    Public PTD(43) As Integer
    Public CA(10) As String
    Public CB(10) As String
    Public FK(MFnKey) As String
    Public Pro(100) As String
    Public E1(10) As String
    Public E2(10) As String
    Public Formula(1, MFormula) As String
    Public PicName(MPic) As String
    Public PicDef(MPic) As String
    Public PicSub(MPic) As String
    Public PicDoF As Boolean
    Public PicN As Integer
    Public PicLibLoadF As Boolean
    Public PicLib As String
    Public ProLevel As Integer
    Public ClipT As String
    Public ClipCN As Integer
    Public ClipRN As Integer
    ''' <summary>
    ''' Cuts the first comma-separated field off W into A. "ab,cd,e" gives A = "ab" and W = "cd,e";
    ''' with no comma, A takes all of W and W becomes empty.
    ''' </summary>
    Public Sub ReadData(ByRef W As String, ByRef A As String)
        Dim P As Integer
        P = InStr(W, ",")
        If P = 0 Then
            A = W
            W = ""
        Else
            A = Left(W, P - 1)
            W = Mid(W, P + 1)
        End If
    End Sub
    ''' <summary>
    ''' Replaces every WA in WP with WB and adds the count to N1, which is never reset here. WP =
    ''' "aXbX", WA = "X", WB = "XY" gives "aXYbXY" and adds 2.
    ''' </summary>
    Public Sub ReplaceWord(ByRef WP As String, WA As String, WB As String, Optional ByRef N1 As Integer = 0)
        Dim K As Integer, LA As Integer, LB As Integer
        LA = Len(WA)
        LB = Len(WB)
        K = 1
        Do
            K = InStr(K, WP, WA)
            If K = 0 Then Exit Do
            WP = Left(WP, K - 1) & WB & Mid(WP, K + LA)
            ' The search resumes after the inserted WB, so a WB that contains WA is not matched
            ' again.
            K = K + LB
            N1 = N1 + 1
        Loop
    End Sub
    ''' <summary>
    ''' Millimetres to hundredths of an inch at 3.937 per mm, so 10 gives 39.37. FNSX and FNSY use
    ''' the same conversion.
    ''' </summary>
    Public Function FNmmToInch(A As Integer) As Single
        FNmmToInch = CSng(A * 3.937)
    End Function
    Public Function FNSX(A As Integer) As Single
        FNSX = CSng(A * 3.937)
    End Function
    Public Function FNSY(A As Integer) As Single
        FNSY = CSng(A * 3.937)
    End Function
    ''' <summary>
    ''' Str gives a non-negative number a leading space, and Mid from 2 drops it, so 12 gives "12".
    ''' </summary>
    Public Function FNSP(A As Integer) As String
        FNSP = Mid(Str(A), 2)
    End Function
    ''' <summary>
    ''' Right-aligns A in L characters. FNUN(7, 2): Space(2) &amp; " 7" is "   7", and its right 2
    ''' characters are " 7".
    ''' </summary>
    Public Function FNUN(A As Integer, L As Integer) As String
        FNUN = Right(Space(L) & Str(A), L)
    End Function
    Public Function FnProNo(M As Integer) As String
        FnProNo = "(" & Mid(Str(M), 2) & ")"
    End Function
    Public Function FNFC(A As Integer) As String
        FNFC = "CHAP" & FNSP(A)
    End Function
    ''' <summary>
    ''' Turns list positions into stored file numbers, so a chapter with FileNo 3 and a section with
    ''' FileNo 12 give CHAP3\PROB12.PAT whatever their places in the lists.
    ''' </summary>
    Public Function FNFP(A As Integer, B As Integer) As String
        FNFP = FNFQ(Chapter(A).FileNo, Section(A, B).FileNo)
    End Function
    Public Function FNFQ(A As Integer, B As Integer) As String
        FNFQ = IO.Path.Combine(FNFC(A), "PROB" & FNSP(B) & ".PAT")
    End Function
    ''' <summary>
    ''' The index is right-aligned in two characters, so 3 gives " 3." followed by the name.
    ''' </summary>
    Public Function FNListChap(I As Integer, A As ChapterType) As String
        FNListChap = Right(" " & Mid(Str(I), 2), 2) & "." & A.Name
    End Function
    ''' <summary>
    ''' Builds a fixed-width label: two-character index, a dot, the first grade character (or a
    ''' space), then two characters for the problem count. Grade "AB" with ProN 3 gives " 4.A3B";
    ''' ProN 12 gives " 4.A12"; ProN 0 gives two spaces.
    ''' </summary>
    Public Function FNListSec(I As Integer, A As SectionType) As String
        Dim FNL As String, K As Integer
        FNL = FNUN(I, 2) & "." & Left(A.Grade & " ", 1)
        K = A.ProN
        Select Case K
            Case Is > 9
                ' Only the first two digits are shown, so a count over 99 is cut short.
                FNL = FNL & Mid(Str(K), 2, 2)
            Case Is > 0
                FNL = FNL & Mid(Str(K), 2, 1)
                If Len(A.Grade) > 1 Then
                    FNL = FNL & Mid(A.Grade, 2, 1)
                Else
                    FNL = FNL & " "
                End If
            Case Else
                FNL = FNL & "  "
        End Select
        FNListSec = FNL & A.Name
    End Function
    ''' <summary>
    ''' Reads the first line of RegPath.dat in SysPath into RegPathDori. If the file cannot be read,
    ''' the handler only closes the reader and RegPathDori keeps its earlier value.
    ''' </summary>
    Public Sub GetRegPath()
        Dim FN As String
        FN = IO.Path.Combine(SysPath, "RegPath.dat")

        On Error GoTo ErrRtn
        srOpen(FN)
        srReadLine(RegPathDori)
        srClose()
        Exit Sub

ErrRtn:
        srClose()
    End Sub
    ''' <summary>
    ''' The problem folder (from the registry section that RegPath.dat names when installed) and
    ''' the default screen, printer and text settings, which a settings file may then override.
    ''' </summary>
    Public Sub SetDefaults()
        If ProgramFolderF Then
            GetRegPath()
            ' GetRegPath runs first because RegPathDori names the registry section;
            ' SysPath\Problem is used when no value is stored.
            ProbPath = GetSetting("ZalvoLix", RegPathDori, _
            "ProbPath", IO.Path.Combine(SysPath, "Problem"))
        Else
            ProbPath = IO.Path.Combine(SysPath, "Problem")
        End If

        ScreenFontName = "ＭＳ ゴシック"
        ScreenFontSize = 11.0!
        DisplayWidth = 200.0!
        DisplayHeight = 800.0!
        DisplayMarginTop = 1.0!
        DisplayMarginBottom = 5.0!
        DisplayMarginLeft = 1.0!
        DisplayMarginRight = 5.0!
        DisplayFontName = "ＭＳ ゴシック"
        DisplayFontSize = 11.0!

        PaperKind = "B4"
        PaperLand = False
        PrinterMarginTop = 10.0!
        PrinterMarginBottom = 10.0!
        PrinterMarginLeft = 10.0!
        PrinterMarginRight = 10.0!
        PrinterFontName = "ＭＳ 明朝"
        PrinterFontSize = 11.0!

        TextFontName = "ＭＳ ゴシック"
        TextFontSize = 11.0!
        TextFontBold = False
        TextFontItalic = False
        ' The colors are stored as OLE color integers, the same form that LoadTepros reads back
        ' from Tepros.dat.
        TextBackColor = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.White)
        TextForeColor = System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black)
    End Sub
    Public Sub SaveChapName()
        SaveChapNameA(ProbPath, Chapter)
    End Sub
    ''' <summary>
    ''' Writes the version, then MC, then a name line and a file number for every slot 1 to MC,
    ''' including empty ones. Labels 1 and 2 let ErrorSaveFile tell an open failure from a write
    ''' failure. Erl keeps the most recent label, so failures in later writes also report 2.
    ''' </summary>
    Public Sub SaveChapNameA(FP As String, A As ChapterType())
        Dim K1 As Integer
        Dim fn As String
        fn = IO.Path.Combine(FP, "CHAP.NAM")
        On Error GoTo ErrRtn
1:      swOpen(fn, False)
2:      swWriteData(FileVer)
        swWriteData(MC)
        For K1 = 1 To MC
            swWriteLine(A(K1).Name)
            swWriteData(A(K1).FileNo)
        Next K1
        swClose()
        OkF = True
        Exit Sub

ErrRtn:
        ErrorSaveFile(fn)
        OkF = False
    End Sub
    Public Sub LoadChapName()
        ' Clearing Section also resets every Section(c, 0).FileNo flag, so each chapter's sections
        ' are read again on next use.
        Array.Clear(Chapter, 0, Chapter.Length)
        Array.Clear(CF, 0, CF.Length)
        Array.Clear(Section, 0, Section.Length)
        Array.Clear(SF, 0, SF.Length)
        Chapter(0).Name = ""
        Section(0, 0).Name = ""
        Section(0, 0).Grade = ""
        LoadChapNameA(ProbPath, Chapter, CF)
        ' Only when CheckChapNameF is set does a failed load show a message. The menu path it
        ' names depends on RvProbF; other values leave that part empty.
        If CheckChapNameF Then
            If Not OkF Then
                Dim A As String
                A = ""
                Select Case RvProbF
                    Case 1
                        A = "［ツール］―［フォルダーの変更］"
                    Case 2'トップランナー数学
                        A = "［設定］―［使用環境］"
                    Case 4'がんばろう
                        A = "［ドリオス］―［フォルダーの変更］"
                End Select
                A = "［ＯＫ］ボタンをクリックした後、" & A & "メニューから正しい問題フォルダーを指定してください。"
                ' When ProgramFolderF is set, the message also points to running SetFiles.exe.
                If ProgramFolderF Then
                    MsgOkE("問題フォルダーが見つかりません。" & vbCrLf & "このプログラムを終了した後、製品のＣＤまたはダウンロードしたフォルダー内にある SetFiles.exe を実行するか、" & A)
                Else
                    MsgOkE("問題フォルダーが見つかりません。" & vbCrLf & A)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Names 1 to MC are blanked first, so slots beyond the file's count stay empty. The version
    ''' field is read into W1 and then ignored. A count or FileNo above MC raises an error, which is
    ''' reported as a broken file.
    ''' </summary>
    Public Sub LoadChapNameA(FP As String, ByRef A As ChapterType(), ByRef B As Integer())
        Dim K1 As Integer, K2 As Integer, W1 As String
        Dim fn As String
        fn = IO.Path.Combine(FP, "CHAP.NAM")

        W1 = ""
        For K1 = 1 To MC
            A(K1).Name = ""
        Next K1
        On Error GoTo ErrRtn
1:      srOpen(fn)
2:      srReadData(W1)
        srReadData(K2)
        For K1 = 1 To K2
            srReadLine(A(K1).Name)
            srReadData(A(K1).FileNo)
            ' SecTop and SecPos are reset for every loaded chapter.
            A(K1).SecTop = 0
            A(K1).SecPos = 0
            B(A(K1).FileNo) = 1
        Next K1
        srClose()
        OkF = True
        Exit Sub

ErrRtn:
        ErrorLoadFile(fn)
        OkF = False
    End Sub
    ''' <summary>
    ''' The folder is ProbPath\CHAPn, where n is the chapter's FileNo and not its list position.
    ''' </summary>
    Public Sub SaveSecName(ChapNo As Integer)
        SaveSecNameA(IO.Path.Combine(ProbPath, FNFC(Chapter(ChapNo).FileNo)), ChapNo, Section)
    End Sub
    Public Sub SaveSecNameA(FP As String, ChapNo As Integer, A As SectionType(,))
        Dim K1 As Integer
        Dim fn As String
        fn = IO.Path.Combine(FP, "PAT.NAM")
        On Error GoTo ErrRtn
1:      swOpen(fn, False)
2:      swWriteData(FileVer)
        swWriteData(MS)

        ' Writes all MS slots, four fields each, in the order LoadSecNameA reads them back.
        For K1 = 1 To MS
            swWriteLine(A(ChapNo, K1).Name)
            swWriteData(A(ChapNo, K1).FileNo)
            swWriteData(A(ChapNo, K1).ProN)
            swWriteLine(A(ChapNo, K1).Grade)
        Next K1
        swClose()
        OkF = True
        Exit Sub

ErrRtn:
        ErrorSaveFile(fn)
        OkF = False
    End Sub
    Public Sub LoadSecName(ChapNo As Integer)
        LoadSecNameA(IO.Path.Combine(ProbPath, FNFC(Chapter(ChapNo).FileNo)), ChapNo, Section, SF)
    End Sub
    Public Sub LoadSecNameA(FP As String, ChapNo As Integer, ByRef A As SectionType(,), ByRef B As Integer(,))
        Dim K1 As Integer, k2 As Integer, fn As String, W1 As String
        fn = IO.Path.Combine(FP, "PAT.NAM")
        W1 = ""
        ' A nonzero flag means this chapter is already loaded, so the call returns at once. The
        ' flag is set only after a full read. A failure leaves it 0 and the next call retries,
        ' with no message and OkF left unchanged.
        If A(ChapNo, 0).FileNo > 0 Then Exit Sub
        For K1 = 1 To MS
            A(ChapNo, K1).Name = ""
            A(ChapNo, K1).Grade = ""
        Next K1
        On Error GoTo ErrRtn
        srOpen(fn)
        srReadData(W1)
        srReadData(k2)
        For K1 = 1 To k2
            srReadLine(A(ChapNo, K1).Name)
            srReadData(A(ChapNo, K1).FileNo)
            srReadData(A(ChapNo, K1).ProN)
            srReadLine(A(ChapNo, K1).Grade)
            B(ChapNo, A(ChapNo, K1).FileNo) = 1
        Next K1
        srClose()
        A(ChapNo, 0).FileNo = 1
        Exit Sub

ErrRtn:
        srClose()
    End Sub
    ''' <summary>
    ''' Writes the version line and then Pat(0) to Pat(43), 45 lines in all.
    ''' </summary>
    Public Sub SavePat(ChapNo As Integer, SecNo As Integer)
        Dim K1 As Integer
        Dim fn As String
        fn = IO.Path.Combine(ProbPath, FNFP(ChapNo, SecNo))
        On Error GoTo ErrRtn
1:      swOpen(fn, False)
2:      swWriteLine(FileVer)
        For K1 = 0 To 43
            swWriteLine(Pat(K1))
        Next K1
        swClose()
        OkF = True
        Exit Sub

ErrRtn:
        ErrorSaveFile(fn)
        OkF = False
    End Sub

    Public Sub LoadPat(ChapNo As Integer, SecNo As Integer)
        Dim I As Integer
        Dim W1 As String

        W1 = ""
        On Error GoTo ErrRtn
        ' Pat is cleared first, so on a failed open every entry is Nothing. The version line read
        ' into W1 is skipped.
        Array.Clear(Pat, 0, Pat.Length)
        srOpen(IO.Path.Combine(ProbPath, FNFP(ChapNo, SecNo)))
        srReadLine(W1)
        For I = 0 To 43
            Pat(I) = srReadLine()
        Next I
        srClose()
        Exit Sub
ErrRtn:
        srClose()
    End Sub

    ''' <summary>
    ''' Two header lines that start with ";" come before the text. LoadFormula skips exactly two
    ''' lines, so the header must stay two lines long.
    ''' </summary>
    Public Sub SaveFormula()
        Dim fn As String
        fn = IO.Path.Combine(ProbPath, "Formula.txt")
        On Error GoTo ErrRtn
1:      swOpen(fn, False)
2:      swWriteLine(";ProjectName=Dorios")
        swWriteLine(";FileVersion=" & FileVer)
        swWrite(FormulaText)
        swClose()
        OkF = True
        Exit Sub

ErrRtn:
        ErrorSaveFile(fn)
        OkF = False
    End Sub

    Public Sub LoadFormula()
        Dim fn As String, W1 As String, W2 As String
        ' FormulaLoadF is set only after the read and GetFormula both finish. A failed read leaves
        ' it False, so a later call tries again.
        If FormulaLoadF Then Exit Sub
        On Error GoTo ErrRtn
        fn = IO.Path.Combine(ProbPath, "Formula.txt")
        srOpen(fn)
        W1 = srReadLine()
        W2 = srReadLine()
        FormulaText = srReadToEnd()
        srClose()
        GetFormula()
        FormulaLoadF = True
        Exit Sub

ErrRtn:
        srClose()
    End Sub

    Public Sub SavePicLib()
        Dim fn As String
        fn = IO.Path.Combine(ProbPath, "Picture.txt")
        On Error GoTo ErrRtn
1:      swOpen(fn, False)
2:      swWriteLine(";ProjectName=Dorios")
        swWriteLine(";FileVersion=" & FileVer)
        swWrite(PicLib)
        swClose()
        OkF = True
        Exit Sub

ErrRtn:
        ErrorSaveFile(fn)
        OkF = False
    End Sub

    Public Sub LoadPicLib()
        Dim fn As String, W1 As String, W2 As String
        ' Same caching as LoadFormula: PicLibLoadF turns True only after GetPicCom has parsed the
        ' text.
        If PicLibLoadF Then Exit Sub
        On Error GoTo ErrRtn
        fn = IO.Path.Combine(ProbPath, "Picture.txt")
        srOpen(fn)
        W1 = srReadLine()
        W2 = srReadLine()
        PicLib = srReadToEnd()
        srClose()
        GetPicCom()
        PicLibLoadF = True
        Exit Sub

ErrRtn:
        srClose()
    End Sub

    ''' <summary>
    ''' Reads FormulaText as pairs of CRLF-separated lines: the first of each pair goes to
    ''' Formula(0, n) and the second to Formula(1, n), with n counting from 1. "a", "b", "c" gives
    ''' ("a","b") and ("c","").
    ''' </summary>
    Public Sub GetFormula()
        Dim D1 As String, P As Integer, W As String
        Array.Clear(Formula, 0, Formula.Length)
        W = FormulaText
        FormulaN = 0
        ' Comparing a string with "" is true for any non-empty text, so the loop runs until W is
        ' used up.
        Do While W > ""
            P = InStr(W, vbCrLf)
            If P > 0 Then
                D1 = Left(W, P - 1)
                W = Mid(W, P + 2)
            Else
                D1 = W
                W = ""
            End If
            ' The limit is checked before adding. Exactly MFormula pairs load with no message, and
            ' the warning appears only when more text remains.
            If FormulaN = MFormula Then
                MsgOkE("公式の数が多過ぎます。" & vbCrLf & MFormula.ToString() & "個を超えた分は無効になります。")
                Exit Sub
            End If
            FormulaN = FormulaN + 1
            Formula(0, FormulaN) = D1
            P = InStr(W, vbCrLf)
            If P > 0 Then
                D1 = Left(W, P - 1)
                W = Mid(W, P + 2)
            Else
                D1 = W
                W = ""
            End If
            Formula(1, FormulaN) = D1
        Loop
    End Sub

    ''' <summary>
    ''' Parses PicLib into blocks: "Sub Name(", the text up to the position DoriEval.SkipPa leaves
    ''' in P, then body lines up to "EndSub". Name, parameter text and body go into PicName, PicDef
    ''' and PicSub under the same index.
    ''' </summary>
    Public Sub GetPicCom()
        Dim P As Integer, D1 As String, W As String, S As String
        W = PicLib
        PicN = 0
        Do
            SkipRemark(W)
            ' Parsing stops at the first text that is neither a remark, a blank line nor "Sub ".
            ' Anything after that is ignored without a message.
            If Left(W, 4) <> "Sub " Then Exit Do
            W = Mid(W, 5)
            P = InStr(W, "(")
            If P = 0 Then Exit Do
            If PicN = MPic Then
                MsgOkE("図形名の数が多過ぎます。" & vbCrLf & MPic.ToString() & "個を超えた分は無効になります。")
                Exit Do
            End If
            PicN = PicN + 1
            PicName(PicN) = Left(W, P - 1)
            W = Mid(W, P + 1)
            P = 0
            DoriEval.SkipPa(W, P, 1)
            PicDef(PicN) = Left(W, P - 1)
            ' Skips the character at P and the two after it.
            W = Mid(W, P + 3)
            S = ""
            Do
                SkipRemark(W)
                ' "EndSub" must be written as one word. Mid from 9 drops its six letters and the
                ' CRLF after them.
                If Left(W, 6) = "EndSub" Then
                    W = Mid(W, 9)
                    Exit Do
                End If
                P = InStr(W, vbCrLf)
                If P = 0 Then
                    D1 = W
                    W = ""
                    ' The last line, with no line break after it, belongs to the body too.
                    S = S & D1
                    Exit Do
                End If
                D1 = Left(W, P - 1)
                W = Mid(W, P + 2)
                ' Body lines are joined with no separator, so "A=1" and "B=2" become "A=1B=2".
                S = S & D1
            Loop
            PicSub(PicN) = S
        Loop
    End Sub

    ''' <summary>
    ''' Drops leading spaces, whole lines that start with an apostrophe, and blank lines, stopping
    ''' at the first other text. LTrim removes spaces only, so a tab stops the skipping.
    ''' </summary>
    Private Sub SkipRemark(ByRef W As String)
        Dim P As Integer
        Do
            W = LTrim(W)
            If Left(W, 1) = "'" Then
                P = InStr(W, vbCrLf)
                If P > 0 Then
                    W = Mid(W, P + 2)
                Else
                    W = ""
                    Exit Do
                End If
            ElseIf Left(W, 2) = vbCrLf Then
                W = Mid(W, 3)
            Else
                Exit Do
            End If
        Loop While W > ""
    End Sub

    Public ScreenFontName As String
    Public ScreenFontSize As Single
    Public DisplayWidth As Single
    Public DisplayHeight As Single
    Public DisplayMarginLeft As Single
    Public DisplayMarginTop As Single
    Public DisplayMarginRight As Single
    Public DisplayMarginBottom As Single
    Public DisplayFontName As String
    Public DisplayFontSize As Single
    ''' <summary>
    ''' Gives GraphicsA a drawing surface from the start. PrintOut and FillBox draw on whatever
    ''' GraphicsA holds at the time.
    ''' </summary>
    Public BitMapA As New Bitmap(1, 1)
    Public GraphicsA As Graphics = Graphics.FromImage(BitMapA)
    Public PaperKind As String
    Public PaperLand As Boolean
    Public PrintingF As Boolean
    Public PrinterMarginLeft As Single
    Public PrinterMarginTop As Single
    Public PrinterMarginRight As Single
    Public PrinterMarginBottom As Single
    Public PrinterFontName As String
    Public PrinterFontSize As Single
    Public PageSetting As New Printing.PageSettings
    Public PrinterObject As Printing.PrintPageEventArgs
    Public SheetWidth As Integer, SheetHeight As Integer
    Public PrintableWidth As Single, PrintableHeight As Single
    Public PrintWidth As Single, PrintHeight As Single
    Public MarginRightM As Integer
    Public MarginBottomM As Integer
    Public MarginTopM As Integer
    Public MarginLeftM As Integer
    Public MarginCenterM As Integer
    Public MarginRight As Single, MarginBottom As Single
    Public MarginTop As Single, MarginLeft As Single, MarginCenter As Single
    Public ColN As Integer, ColK As Integer
    Public PrintColN As Integer, PrintRowN As Integer
    Public PrintCharW As Single, PrintCharH As Single
    Public FontA As New Font("ＭＳ ゴシック", 10)
    Public FontNoA As Integer, FontNoC As Integer
    Public FontSizeA As Single, FontSizeC As Single
    Public FontTransparentA As Boolean, FontTransparentC As Boolean
    Public PrintDoc As String
    Public DrawWidthA As Single, PenA As New Pen(ColorTranslator.FromOle(&H0))
    Public SolidBrushA As New SolidBrush(ColorTranslator.FromOle(&H0))
    Public PageNo As Integer, MenuNo As Integer
    Public TextFontName As String, TextFontSize As Single, TextFontBold As Boolean, TextFontItalic As Boolean, TextBackColor As Integer, TextForeColor As Integer
    Public CharWidth As Integer, CharHeight As Integer
    ''' <summary>
    ''' About 96 pixels per inch divided by 25.4 mm.
    ''' </summary>
    Public PixelPerXmm As Single = 3.78
    Public PixelPerYmm As Single = 3.78
    ''' <summary>
    ''' Converts millimetre margins to hundredths of an inch and rounds them with CInt, so 10 mm
    ''' becomes 39.37 and then 39. MarginCenter keeps its fraction.
    ''' </summary>
    Public Sub SetPage()
        Dim K As Single
        K = 3.937008F
        PageSetting.PaperSize = PaperSize
        PageSetting.Landscape = PaperLand
        PageSetting.Margins.Top = CInt(MarginTopM * K)
        PageSetting.Margins.Bottom = CInt(MarginBottomM * K)
        PageSetting.Margins.Left = CInt(MarginLeftM * K)
        PageSetting.Margins.Right = CInt(MarginRightM * K)
        MarginCenter = MarginCenterM * K
    End Sub
    ''' <summary>
    ''' Fits the user margins to the device. The graphics origin sits at the hard margin, so the
    ''' hard margins are subtracted. With W1 850, XD 25 and PrintableWidth 800, MW is 25; margins of
    ''' 100 give MarginLeft and MarginRight 75, and PrintWidth is 650.
    ''' </summary>
    Public Sub SetPrint(ByRef PrintDocument1 As Printing.PrintDocument, PreviewF As Boolean)
        Dim W1 As Single, H1 As Single
        Dim XD As Single, YD As Single
        Dim MW As Single, MH As Single
        Dim SizeA As SizeF
        Dim SizeB As SizeF
        FontA = New Font(PrinterFontName, PrinterFontSize)
        ' For a printer, Display units are hundredths of an inch, the same unit PaperSize and
        ' Margins use.
        PrinterObject.Graphics.PageUnit = GraphicsUnit.Display
        ' Mono draws on a printer in points whatever the page unit, while it measures in that unit:
        ' this maps hundredths of an inch onto points (text then prints at 72% of its size).
        If Not PreviewF And Type.GetType("Mono.Runtime") IsNot Nothing Then PrinterObject.Graphics.ScaleTransform(0.72F, 0.72F)
        With PrintDocument1.DefaultPageSettings
            W1 = .PaperSize.Width 'GraphicsUnit 1/100 inch
            H1 = .PaperSize.Height 'GraphicsUnit 1/100 inch
            PrintableWidth = .PrintableArea.Width 'GraphicsUnit 1/100 inch
            PrintableHeight = .PrintableArea.Height 'GraphicsUnit 1/100 inch
            ' Mono reports an empty printable area: the whole sheet is printable there.
            If PrintableWidth = 0 Then
                PrintableWidth = W1
                PrintableHeight = H1
            End If
            ' PaperSize and PrintableArea describe the sheet upright, so landscape swaps both
            ' width and height pairs.
            If .Landscape Then
                Swap(H1, W1)
                Swap(PrintableWidth, PrintableHeight)
            End If
            XD = .HardMarginX
            MW = W1 - XD - PrintableWidth
            YD = .HardMarginY
            MH = H1 - YD - PrintableHeight
            MarginLeft = .Margins.Left - XD
            MarginRight = .Margins.Right - MW
            MarginTop = .Margins.Top - YD
            MarginBottom = .Margins.Bottom - MH
        End With
        ' When a hard margin is larger than the requested margin, the difference would be
        ' negative, so it is clamped to 0.
        If MarginLeft < 0 Then MarginLeft = 0
        If MarginRight < 0 Then MarginRight = 0
        If MarginTop < 0 Then MarginTop = 0
        If MarginBottom < 0 Then MarginBottom = 0
        SheetWidth = CInt(W1) 'SingleをIntegerに変換。単位は0.01inchのまま
        SheetHeight = CInt(H1)
        PrintWidth = PrintableWidth - MarginLeft - MarginRight
        PrintHeight = PrintableHeight - MarginTop - MarginBottom

        SizeA = PrinterObject.Graphics.MeasureString("AA", FontA)
        SizeB = PrinterObject.Graphics.MeasureString("A", FontA)
        ' MeasureString adds padding once per call, so the width of "AA" minus the width of "A"
        ' gives one character. For example, 30 and 21 give 9.
        PrintCharW = SizeA.Width - SizeB.Width
        SizeB = PrinterObject.Graphics.MeasureString("A", FontA)
        ' The row height is 1.25 times the measured height, which adds spacing between lines.
        PrintCharH = CSng(SizeB.Height * 1.25)
        ' Int truncates, so 650 / 9 = 72.2 gives 72 columns.
        PrintColN = CInt(Int(PrintWidth / PrintCharW))
        PrintRowN = CInt(Int(PrintHeight / PrintCharH))
        ' In preview the page starts at the sheet corner, so the full margins replace the adjusted
        ' ones. PrintColN and PrintRowN keep the values computed above.
        If PreviewF Then
            MarginLeft = PrintDocument1.DefaultPageSettings.Margins.Left
            MarginTop = PrintDocument1.DefaultPageSettings.Margins.Top
        End If
    End Sub
    ''' <summary>
    ''' X and Y are character cells, so X = 3 starts at MarginLeft + 3 * PrintCharW. This draws on
    ''' GraphicsA, not on PrinterObject.Graphics.
    ''' </summary>
    Public Sub PrintOut(X As Integer, Y As Integer, A As String)
        Dim APX As Single, APY As Single
        APX = MarginLeft + X * PrintCharW
        APY = MarginTop + Y * PrintCharH
        GraphicsA.DrawString(A, FontA, SolidBrushA, APX, APY)
    End Sub
    ''' <summary>
    ''' Splits A on CRLF and then on each "$", ending every piece with CRLF. "ab$cd" + CRLF + "ef"
    ''' gives "ab", "cd", "ef". Empty input lines and a trailing "$" add nothing, while "$$" yields
    ''' one empty line.
    ''' </summary>
    Public Sub ArrangeText(A As String)
        Dim D1 As String, P As Integer
        PrintDoc = ""
        Do While A.Length > 0
            P = InStr(A, vbCrLf)
            If P > 0 Then
                D1 = Left(A, P - 1)
                A = Mid(A, P + 2)
            Else
                D1 = A
                A = ""
            End If
            Do While D1.Length > 0
                P = InStr(D1, "$")
                If P > 0 Then
                    PrintDoc = PrintDoc & Left(D1, P - 1) & vbCrLf
                    D1 = Mid(D1, P + 1)
                Else
                    PrintDoc = PrintDoc & D1 & vbCrLf
                    D1 = ""
                End If
            Loop
        Loop
    End Sub
    ''' <summary>
    ''' K is the number of characters that fit in MarginBounds less one font height. Those
    ''' characters are drawn in the rectangle from SetPrint and removed from A, so the caller can
    ''' pass the rest to the next page. The local FontA and SolidBrushA hide the module's own.
    ''' </summary>
    Public Sub PrintText(ByRef A As String)
        Dim FontA As New Font(PrinterFontName, PrinterFontSize)
        Dim SolidBrushA As New SolidBrush(ColorTranslator.FromOle(&H0))

        Dim RA As New RectangleF(MarginLeft, MarginTop, PrintWidth, PrintHeight)
        Dim K As Integer, L As Integer, SA As String
        Dim SizeA As New SizeF(PrinterObject.MarginBounds.Width, PrinterObject.MarginBounds.Height - FontA.Height)
        Dim SF As New StringFormat
        PrinterObject.Graphics.MeasureString(A, FontA, SizeA, SF, K, L)
        SA = A.Substring(0, K)
        PrinterObject.Graphics.DrawString(SA, FontA, SolidBrushA, RA)
        FontA.Dispose() : SolidBrushA.Dispose() : SF.Dispose()
        A = A.Substring(K)
    End Sub
    ''' <summary>
    ''' Corners are inclusive, so GX1 10 and GX2 19 fill 10 units. Color1 is an OLE color integer.
    ''' </summary>
    Public Sub FillBox(GX1 As Single, GY1 As Single, GX2 As Single, GY2 As Single, Color1 As Integer)
        Dim BrushA As New SolidBrush(ColorTranslator.FromOle(Color1))
        GraphicsA.FillRectangle(BrushA, GX1, GY1, GX2 - GX1 + 1, GY2 - GY1 + 1)
        BrushA.Dispose()
    End Sub
    ''' <summary>
    ''' Erl returns the last numbered label reached before the error: 1 is an open failure, shown
    ''' only when DoriExeF is set; 2 is a read failure. Other values give no message. The reader is
    ''' closed in every case.
    ''' </summary>
    Public Sub ErrorLoadFile(F As String)
        Select Case Erl()
            Case 1 'srOpen
                If DoriExeF Then MsgOkE(F & " が見つかりません。")
            Case 2 'srRead
                MsgOkE(F & " が壊れています。")
        End Select
        srClose()
    End Sub
    ''' <summary>
    ''' Label 1 means the file could not be opened for writing; 2 means a later write failed. The
    ''' writer is closed in every case.
    ''' </summary>
    Public Sub ErrorSaveFile(F As String)
        Select Case Erl()

            Case 1 'swOpen
                MsgOkE(F & " へ書き込みできません。")
            Case 2
                MsgOkE(F & " への書き込みが正常に終了できませんでした。")
        End Select
        swClose()
    End Sub
    Public Sub MsgOk(A As String)
        MsgBox(A, MsgBoxStyle.OkOnly, "テプロス")
    End Sub
End Module
