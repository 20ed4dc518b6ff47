Public Class RevealTests

    <Fact>
    Public Sub EachClickTurnsTheNextCardToAnArcanaNotDealtBeforeInTheReading()
        Dim dealt = FinishedReading()
        Dim arcana = dealt.Select(Function(c) CInt(c.Tag)).ToList
        Assert.Equal(10, arcana.Distinct.Count)
        Assert.All(arcana, Sub(n) Assert.InRange(n, 1, 21))
        ' The next click offers to deal again; No keeps the finished reading.
        ClickOn(dealt(0), MouseButtons.Left, "No")
        Assert.Contains(Tarot_2.My.Resources.Text.SET_END, LastDialog)
        Assert.Equal(arcana, dealt.Select(Function(c) CInt(c.Tag)).ToList)
    End Sub

    <Fact>
    Public Sub WithInterpretationTheReadingWindowOpensAndARightClickShowsACardAgain()
        Start()
        Run(Sub() Board.mnuTableroIntepretacion.Checked = True)
        Deal(Board.mnuTiradaCruzCelta)
        Dim dealt = Cards()
        ClickOn(dealt(0), MouseButtons.Left)
        ClickOn(dealt(0), MouseButtons.Left)
        Assert.Equal("2", Reading(Function(f) f.lblPosicion.Text))
        ClickOn(dealt(0), MouseButtons.Right)
        Assert.Equal("1", Reading(Function(f) f.lblPosicion.Text))
        Assert.Equal(Ui(Function() Board.mnuTiradaCruzCelta.Text), "Cruz Celta")
        Run(Sub() OpenForms.OfType(Of frmTirada).Single.Close())
    End Sub

    ''' <summary>Reads a value of the open reading window.</summary>
    Public Shared Function Reading(Of T)(read As Func(Of frmTirada, T)) As T
        Return Ui(Function() read(OpenForms.OfType(Of frmTirada).Single(Function(f) f.Visible)))
    End Function

End Class
