''' <summary>
''' Tests how clicking dealt cards turns them. Each left click reveals the next position with an
''' arcanum (Tag 0 to 21) not used before in that reading, and a click after the last card offers a
''' new deal. With interpretation on, the reading window follows the cards. Reading reads a value
''' off the visible frmTirada through Ui, and other test classes call it as well.
''' </summary>
Public Class RevealTests

    <Fact>
    Public Sub EachClickTurnsTheNextCardToAnArcanaNotDealtBeforeInTheReading()
        Dim dealt = FinishedReading()
        Dim arcana = dealt.Select(Function(c) CInt(c.Tag)).ToList
        Assert.Equal(10, arcana.Distinct.Count)
        ' The range 0 to 21 covers the 22 arcana.
        Assert.All(arcana, Sub(n) Assert.InRange(n, 0, 21))
        ' The next click offers to deal again; No keeps the finished reading.
        ClickOn(dealt(0), MouseButtons.Left, "No")
        Assert.Contains(Tarot_2.My.Resources.Text.SET_END, LastDialog)
        ' Answering "No" keeps every Tag unchanged.
        Assert.Equal(arcana, dealt.Select(Function(c) CInt(c.Tag)).ToList)
    End Sub

    <Fact>
    Public Sub WithInterpretationTheReadingWindowOpensAndARightClickShowsACardAgain()
        Start()
        Run(Sub() Board.mnuTableroIntepretacion.Checked = True)
        Deal(Board.mnuTiradaCruzCelta)
        Dim dealt = Cards()
        ClickOn(dealt(0), MouseButtons.Left)
        ' The second left click, even on the same card, turns the next position, so the window
        ' shows 2.
        ClickOn(dealt(0), MouseButtons.Left)
        Assert.Equal("2", Reading(Function(f) f.lblPosicion.Text))
        ' A right click goes back to show the clicked card again.
        ClickOn(dealt(0), MouseButtons.Right)
        Assert.Equal("1", Reading(Function(f) f.lblPosicion.Text))
        Assert.Equal(Ui(Function() Board.mnuTiradaCruzCelta.Text), "Cruz Celta")
        Run(Sub() OpenForms.OfType(Of frmTirada).Single.Close())
    End Sub

    <Fact>
    Public Sub ASpreadOf22PositionsFinishesWithThe22ArcanaTheFoolAmongThem()
        Start()
        Run(Sub() Board.mnuTableroIntepretacion.Checked = False)
        Click(Board.mnuTiradaDiseño)
        ' Twenty-two clicks on the pile make a design of 22 positions, one for each arcanum.
        For i = 1 To 22 : ClickOn(Board.pbMonton, MouseButtons.Left) : Next
        Click(Board.mnuTarotGuardar, "text:Gran Cuadro", New Action(Of Form)(Sub(f) f.Close()), "Yes", "OK")
        Deal(Ui(Function() Board.mnuTirada.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Gran Cuadro")))
        Dim dealt = Cards()
        ' Every click goes to dealt(0), yet each one turns the next card until all 22 are shown.
        For Each card In dealt : ClickOn(dealt(0), MouseButtons.Left) : Next
        Assert.Equal(Enumerable.Range(0, 22), dealt.Select(Function(c) CInt(c.Tag)).OrderBy(Function(n) n))
        ClickOn(dealt.Single(Function(c) CInt(c.Tag) = 0), MouseButtons.Right)
        Assert.Equal("0 - El Loco", Reading(Function(f) f.lblArcano.Text))
        Run(Sub() OpenForms.OfType(Of frmTirada).Single.Close())
    End Sub

    ''' <summary>Reads a value of the open reading window.</summary>
    Public Shared Function Reading(Of T)(read As Func(Of frmTirada, T)) As T
        ' Single with Visible fails when no window, or more than one, is visible.
        Return Ui(Function() read(OpenForms.OfType(Of frmTirada).Single(Function(f) f.Visible)))
    End Function

End Class
