Imports Tepros.DoriSub

<Collection("One user")>
Public Class ProblemTests
    Private Function Make(ByVal Def As String, ByVal Problem As String, ByVal Answer As String) As String()
        Tepros.DoriEval.SetInit()
        Array.Clear(Pat, 0, Pat.Length)
        Pat(0) = Def : Pat(2) = Problem : Pat(3) = Answer
        Dim Pro(100) As String
        Answering(Sub() Tepros.DoriEval.MakePro(Pro))
        Return Pro
    End Function

    <Fact>
    Public Sub TextBetweenAmpersandsIsKeptAsWrittenWhileExpressionsAreRewritten()
        Dim Pro = Make("#=2", "{a=#}&1*x+0 = 2*3^1 (y)&a*x+0", "&0+x-0&[a*3]")
        Assert.Equal("&1*x+0 = 2*3^1 (y)&2･x", Pro(1))
        Assert.Equal("&0+x-0&6", Pro(11))
    End Sub

    <Fact>
    Public Sub ImaginaryRootsCoefficientsOfOneAndPictureNamesAreMadeRight()
        ' √-1·√-1 = -1, and √-2/√-8 = √(2/8) = 1/2.
        Assert.Equal("-1", Make("", "x", "[R(-1)*R(-1)]")(11))
        Assert.Equal("1/2", Make("", "x", "[R(-2)/R(-8)]")(11))
        ' A coefficient of 1 before a two-character variable leaves the variable alone.
        Assert.Equal("`x", Make("", "{a=1}a", "[a]`x")(11))
        ' A picture name with no "(" after it ends with the line.
        Assert.Equal("\図A", Make("", "\図A", "x")(1))
    End Sub
End Class
