Public Class DealTests

    <Fact>
    Public Sub CruzCeltaDealsItsCardsFaceDownAtThePositionsOfItsTable()
        Start()
        Deal(Board.mnuTiradaCruzCelta)
        Dim dealt = Cards()
        Assert.Equal(10, dealt.Length)
        Assert.Equal(New Point(480, 400), dealt(0).Location)
        Assert.Equal(New Point(850, 160), dealt(9).Location)
        Assert.All(dealt, Sub(card) Assert.Equal(-1, CInt(card.Tag)))
        Assert.Equal("CRUZ CELTA", Board.TIRADAACTUAL)
    End Sub

    <Fact>
    Public Sub WithTheEffectCardsTravelFromThePileToTheSamePlaces()
        Start()
        Deal(Board.mnuTiradaCruzCelta, effect:=True)
        Assert.Equal(New Point(500, 420), Cards()(1).Location)
        Assert.True(Ui(Function() Board.mnuTirada.Enabled))
    End Sub

    <Fact>
    Public Sub CentringOnLoadPutsTheSpreadInTheMiddleOfTheBoard()
        Start()
        Deal(Board.mnuTiradaCeleste, centre:=True)
        Dim dealt = Cards()
        Dim left = dealt.Min(Function(c) c.Left), right = dealt.Max(Function(c) c.Left)
        Dim top = dealt.Min(Function(c) c.Top), bottom = dealt.Max(Function(c) c.Top)
        Dim size = Ui(Function() Board.Size)
        Assert.InRange(left - (size.Width - 83 - (right - left)) \ 2, -1, 1)
        Assert.InRange(top - (size.Height - 118 - (bottom - top)) \ 2, -1, 1)
        Assert.Equal(13, dealt.Length)
    End Sub

End Class
