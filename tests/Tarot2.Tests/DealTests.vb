''' <summary>
''' Checks the built-in spreads as the harness deals them. Deal sets the effect and centring checks
''' on the board's thread and clicks the spread's menu item, and Cards reads the dealt picture boxes
''' sorted by their numeric names. Start gives each test a clear board in run mode, so the counts
''' and positions come from that one deal.
''' </summary>
Public Class DealTests

    <Fact>
    Public Sub CruzCeltaDealsItsCardsFaceDownAtThePositionsOfItsTable()
        Start()
        Deal(Board.mnuTiradaCruzCelta)
        Dim dealt = Cards()
        Assert.Equal(10, dealt.Length)
        Assert.Equal(New Point(480, 300), dealt(0).Location)
        Assert.Equal(New Point(850, 60), dealt(9).Location)
        ' Each dealt card starts with a Tag of -1; after a card is clicked, DeckTests reads its
        ' Tag as the card's number.
        Assert.All(dealt, Sub(card) Assert.Equal(-1, CInt(card.Tag)))
        Assert.Equal("CRUZ CELTA", Board.TIRADAACTUAL)
    End Sub

    <Fact>
    Public Sub WithTheEffectCardsTravelFromThePileToTheSamePlaces()
        Start()
        Deal(Board.mnuTiradaCruzCelta, effect:=True)
        Assert.Equal(New Point(500, 320), Cards()(1).Location)
        ' The spread menu is enabled again once the travelling cards have arrived, so the deal has
        ' finished by the time Run returns.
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
        ' 83 by 118 is a card's size, so the margins on both sides must match to within a pixel;
        ' for a width of 1000 with card lefts from 100 to 700, (1000 - 83 - 600) \ 2 = 158, so
        ' left must lie between 157 and 159.
        Assert.InRange(left - (size.Width - 83 - (right - left)) \ 2, -1, 1)
        Assert.InRange(top - (size.Height - 118 - (bottom - top)) \ 2, -1, 1)
        Assert.Equal(13, dealt.Length)
    End Sub

    <Fact>
    Public Sub BuiltInSpreadsDealEveryCardWholeOnTheBoardBelowTheMenu()
        Start()
        ' The allowed area runs from the bottom of the main menu down to the bottom of the client
        ' area.
        Dim area = Ui(Function() Rectangle.FromLTRB(0, Board.mnuPrincipal.Bottom, Board.ClientSize.Width, Board.ClientSize.Height))
        For Each spread In {Board.mnuTiradaCeleste, Board.mnuTiradaCruzCelta}
            For Each centre In {False, True}
                Deal(spread, centre:=centre)
                ' The message names the spread, the centring and the card's bounds, so a failure
                ' shows which of the four deals went wrong.
                Assert.All(Cards, Sub(card) Assert.True(area.Contains(card.Bounds), spread.Text & " " & centre & ": card " & card.Name & " at " & card.Bounds.ToString))
            Next
        Next
    End Sub

End Class
