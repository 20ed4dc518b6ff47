Public Class StartTests

    <Fact>
    Public Sub BoardStartsWithTheSpreadsAndDecksOfTheDatabase()
        Start()
        Assert.Equal("LUDUS TRIUMPHORUM", Board.BARAJAACTUAL)
        Assert.True(Ui(Function() Board.mnuBarajaDefault.Checked))
    End Sub

End Class
