''' <summary>
''' Expression output. SeparateExp and RecoverExp are the real problem-making logic. Everything
''' else is a plain stand-in: it does not typeset fractions, roots or powers, nor draw the picture
''' language, but lays each expression out as lines of text on the screen bitmap or the page.
''' </summary>
Module DoriExp
    ''' <summary>
    ''' Marks left in WP in place of the n-th "&amp;…&amp;" piece: "&amp;", ChrW(PieceMark + n), "&amp;".
    ''' EvalOpe and DelPa read such a mark as plain text.
    ''' </summary>
    Private Const PieceMark As Integer = &HE000
    Private FontNameA As String = "ＭＳ 明朝"
    ''' <summary>
    ''' The printed page that output is on; another PrinterObject means a new page has begun.
    ''' </summary>
    Private PageArgs As Object

    Public Sub SetInitExp()
        FontSizeA = 10
        PrintDoc = ""
        PrintPageN = 0
    End Sub

    ''' <summary>
    ''' Takes the "&amp;…&amp;" text pieces of WP, from after position P, out into ExpL in order, so
    ''' that the expression rewriting leaves them alone. RecoverExp puts them back.
    ''' </summary>
    Public Sub SeparateExp(ByRef WP As String, ByRef ExpL As String, ByVal P As Integer)
        Dim P1 As Integer, N As Integer
        Do
            P1 = InStr(P + 1, WP, "&")
            If P1 = 0 Then Exit Do
            P = P1
            ExpL &= GetNonExp(WP, P)
            N += 1
            WP = Left(WP, P1 - 1) & "&" & ChrW(PieceMark + N) & "&" & Mid(WP, P + 1)
            P = P1 + 2
        Loop
    End Sub

    Public Sub RecoverExp(ByRef WP As String, ByVal ExpL As String)
        Dim P As Integer = 1, N As Integer
        Do While P <= Len(ExpL)
            N += 1
            WP = Replace(WP, "&" & ChrW(PieceMark + N) & "&", GetNonExp(ExpL, P))
            P += 1
        Loop
    End Sub

    Public Sub SetDoriScreen(ByVal Color1 As Integer)
        DeviceNo = cScreen
        PixelPerXmm = 96 / 25.4F
        PixelPerYmm = PixelPerXmm
        BitMapA = New Bitmap(CInt(DisplayWidth * PixelPerXmm), CInt(DisplayHeight * PixelPerYmm))
        GraphicsA = Graphics.FromImage(BitMapA)
        GraphicsA.Clear(ColorTranslator.FromOle(Color1))
        MarginLeft = DisplayMarginLeft * PixelPerXmm
        MarginRight = DisplayMarginRight * PixelPerXmm
        MarginTop = DisplayMarginTop * PixelPerYmm
        MarginBottom = DisplayMarginBottom * PixelPerYmm
        SheetWidth = BitMapA.Width
        PrintWidth = BitMapA.Width - MarginLeft - MarginRight
        PrintHeight = BitMapA.Height - MarginTop - MarginBottom
        SetFontScale(DisplayFontName, DisplayFontSize)
        StartOutput()
    End Sub

    Public Sub SetDoriPaper()
        ColN = 1
        SetPaper()
    End Sub

    ''' <summary>
    ''' Paper output for a Tepros text: the width SetPrint left is split into ColN columns that
    ''' stand MarginCenter apart.
    ''' </summary>
    Public Sub SetTepros()
        If ColN < 1 Then ColN = 1
        PrintWidth = (PrintWidth - MarginCenter * (ColN - 1)) / ColN
        SetPaper()
    End Sub

    Private Sub SetPaper()
        DeviceNo = cPrinter
        PixelPerXmm = 100 / 25.4F
        PixelPerYmm = PixelPerXmm
        PageArgs = PrinterObject
        SetFontScale(PrinterFontName, PrinterFontSize)
        StartOutput()
    End Sub

    Private Sub StartOutput()
        XS = MarginLeft
        YP = MarginTop
        XB = 0
        ColK = 0
        PrintOutF = True
        PrintDoc = ""
        PrintPageN = 0
    End Sub

    Public Sub SetFontScale(ByVal FontName As String, ByVal FontSize As Single)
        FontNameA = FontName
        SetFont(0, FontSize)
    End Sub

    Public Sub SetFont(ByVal FontNo As Integer, ByVal FontSize As Single)
        FontNoA = FontNo
        If FontSize > 0 Then FontSizeA = FontSize
        FontA = New Font(FontNameA, FontSizeA)
    End Sub

    Public Sub SetTitleFont(ByVal W As String)
        Dim FontB As Font = FontA
        FontA = New Font(FontNameA, FontSizeA * 1.5F, FontStyle.Bold)
        LayOut(W)
        FontA = FontB
    End Sub

    Public Sub InitExp()
        XB = 0
        XP = XS
    End Sub

    Public Sub StartExp(ByVal W As String)
        LayOut(W)
    End Sub

    Public Sub StartExp1(ByVal W As String)
        LayOut(W)
    End Sub

    Public Sub PrintExp(ByVal W As String)
        LayOut(W)
    End Sub

    ''' <summary>
    ''' Ends a block. On paper with lines waiting: on the page they overflowed it ends the page
    ''' with NextPageException; at the top of the next page it draws them, and ends that page too
    ''' if some still do not fit, leaving those in Doc.
    ''' </summary>
    Public Sub PrintDo(ByRef Doc As String)
        Dim Lines() As String, Line As String, T As Integer
        If DeviceNo <> cPrinter Or PrintPageN = 0 Then Exit Sub
        If PageArgs Is PrinterObject Then Throw New NextPageException("NextPage")
        PageArgs = PrinterObject
        XS = MarginLeft
        YP = MarginTop
        ColK = 0
        Lines = Split(Doc, vbCrLf)
        PrintDoc = ""
        PrintPageN = 0
        For Each Line In Lines
            T = InStr(Line, vbTab)
            If T > 0 Then PutLine(Mid(Line, T + 1), Val(Left(Line, T - 1)))
        Next
        Doc = PrintDoc
        If PrintPageN > 0 Then Throw New NextPageException("NextPage")
    End Sub

    ''' <summary>
    ''' The room kept below the drawn extent when the screen picture is cropped.
    ''' </summary>
    Public Function GetEndMargin() As Single
        Return MarginBottom
    End Function

    ''' <summary>
    ''' The stand-in draws no pictures, so there is none to check.
    ''' </summary>
    Public Sub CheckPic()
    End Sub

    ''' <summary>
    ''' The stand-in draws no pictures, so there is none to erase.
    ''' </summary>
    Public Sub ErasePic()
    End Sub

    ''' <summary>
    ''' "$" starts a new line and the "&amp;" marks are not drawn. A line wider than the column wraps.
    ''' </summary>
    Private Sub LayOut(ByVal W As String)
        Dim Part As String, N As Integer, Room As Single
        Room = PrintWidth - XSpace
        For Each Part In Split(Replace(W, "&", ""), "$")
            Do
                N = Len(Part)
                Do While N > 1 AndAlso GraphicsA.MeasureString(Left(Part, N), FontA).Width > Room
                    N -= 1
                Loop
                PutLine(Left(Part, N), XSpace)
                Part = Mid(Part, N + 1)
            Loop While Part > ""
        Next
    End Sub

    ''' <summary>
    ''' On paper a line that does not fit goes to the next column while one is left; otherwise it
    ''' waits in PrintDoc, as its indent, a tab and its text, with all that follows it.
    ''' </summary>
    Private Sub PutLine(ByVal Line As String, ByVal Indent As Single)
        Dim Size As SizeF = GraphicsA.MeasureString(Line & " ", FontA)
        If DeviceNo = cPrinter And PrintOutF Then
            If PrintPageN = 0 And YP + Size.Height > MarginTop + PrintHeight And YP > MarginTop Then
                If ColK + 1 < ColN Then
                    ColK += 1
                    XS += PrintWidth + MarginCenter
                    YP = MarginTop
                Else
                    PrintPageN = 1
                End If
            End If
            If PrintPageN > 0 Then
                PrintDoc &= Indent & vbTab & Line & vbCrLf
                Exit Sub
            End If
        End If
        If PrintOutF Then GraphicsA.DrawString(Line, FontA, SolidBrushA, XS + Indent, YP)
        XP = XS + Indent + Size.Width
        YP += Size.Height
        If DeviceNo = cScreen Then
            If XP > UsedX Then UsedX = XP
            If YP > UsedY Then UsedY = YP
        End If
    End Sub
End Module
