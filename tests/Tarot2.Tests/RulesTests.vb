''' <summary>The rules the jobs rest on.</summary>
Public Class RulesTests

    <Fact>
    Public Sub AleatoryRepeatsNoNumberInAReadingEvenAfterOneLeftUnfinished()
        Start()
        For i = 1 To 5
            ' Five draws with a new reading started only on the first one leave a reading of 13
            ' unfinished.
            CallPrivate("Aleatory", 21, 13, i = 1)
        Next
        ' The third argument is True only for the first of these 13 draws, so together they form
        ' one new reading.
        Dim reading = Enumerable.Range(0, 13).Select(Function(i) CInt(CallPrivate("Aleatory", 21, 13, i = 0))).ToList
        Assert.Equal(13, reading.Distinct.Count)
        ' With 21 as the first argument, the numbers fall between 1 and 21.
        Assert.All(reading, Sub(n) Assert.InRange(n, 1, 21))
    End Sub

    <Fact>
    Public Sub TableNamesTellSpreadsFromDecksAndThePredefinedOnes()
        Start()
        Assert.Equal({True, False, False}, {Board.IsSetOfCards("TMI TIRADA"), Board.IsSetOfCards("CDALI"), Board.IsSetOfCards(Nothing)})
        Assert.Equal({True, False}, {Board.IsDeckOfCards("CMI BARAJA"), Board.IsDeckOfCards("TCELESTE")})
        ' The lower-case "cludus triumphorum" also counts as predefined, so case is ignored; an
        ' empty name is not predefined.
        Assert.Equal({True, True, True, False, False}, {Board.IsPredefined("TCRUZ CELTA"), Board.IsPredefined("cludus triumphorum"), Board.IsPredefined("CDALI"), Board.IsPredefined("TMI TIRADA"), Board.IsPredefined("")})
    End Sub

    <Fact>
    Public Sub TheDatabaseNameFollowsTheConnectionStringAndTheCulture()
        Start()
        Dim last = Language.LastConnectionString
        Assert.Equal("TAROT.mdb", Language.GetDataBaseName(Language.DefaultConnectionString))
        Assert.Equal("TAROT.fr-FR.mdb", Language.GetDataBaseName(Language.ChangeLocaleDataBaseName("fr-FR")))
        ' Nothing falls back to the last connection string, which the fr-FR call just before set,
        ' so these lines must keep their order.
        Assert.Equal("TAROT.fr-FR.mdb", Language.GetDataBaseName(Nothing))
        Assert.Equal(Language.DefaultConnectionString, Language.ChangeLocaleDataBaseName("es-ES"))
        ' The last connection string is restored because the calls above change state that other
        ' tests read.
        Language.LastConnectionString = last
    End Sub

    <Fact>
    Public Sub TypeToTextGivesTheJetTypeOfAColumn()
        Start()
        Dim jet = Function(type As Type, size As Integer) CStr(CallPrivate("TypeToText", type, size))
        ' Strings map to TEXT(50) for a size of 50 but to MEMO for 1000, while the other types are
        ' given -1 as their size.
        Assert.Equal({"TEXT(50)", "MEMO", "INT", "SMALLINT", "OLEOBJECT", "DATE", "BOOLEAN"},
                     {jet(GetType(String), 50), jet(GetType(String), 1000), jet(GetType(Integer), -1), jet(GetType(Short), -1), jet(GetType(Byte()), -1), jet(GetType(Date), -1), jet(GetType(Boolean), -1)})
    End Sub

    <Fact>
    Public Sub ArrayDelTakesOutTheCardOfAOneBasedPosition()
        Start()
        Dim cards = {New PictureBox, New PictureBox, New PictureBox}
        ' The array is passed inside an Object array so the removal made on it shows in args(0),
        ' and the clone keeps cards whole for the comparison.
        Dim args As Object() = {cards.Clone, 2}
        Assert.True(CBool(CallPrivate("ArrayDel", args)))
        Assert.Equal({cards(0), cards(2)}, CType(args(0), PictureBox()))
    End Sub

End Class
