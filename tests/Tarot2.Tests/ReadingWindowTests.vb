''' <summary>
''' Tests the reading window (frmTirada) that opens when interpretation is on and a dealt card is
''' clicked. For the own spread "Mi Tirada", the position text is editable and saved to TMI TIRADA.
''' For a predefined spread such as Celeste, the text is read-only and the navigator is hidden.
''' OwnSpreadItem finds the "Mi Tirada" entry of the Tirada menu through Ui, and other test classes
''' use it too.
''' </summary>
Public Class ReadingWindowTests

    Friend Shared Function OwnSpreadItem() As ToolStripMenuItem
        Return Ui(Function() Board.mnuTirada.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Mi Tirada"))
    End Function

    <Fact>
    Public Sub ShowsThePositionAndTheCardAndSavesTheEditedPositionOfAnOwnSpread()
        Start()
        Run(Sub() Board.mnuTableroIntepretacion.Checked = True)
        Deal(OwnSpreadItem)
        Dim dealt = Cards()
        ClickOn(dealt(0), MouseButtons.Left)
        ' Arcana are numbered from 0 in a card's Tag and from 1 in the table, so Tag 0 reads ID 1.
        Dim arcano = Board.GetDataTable(Nothing, Nothing, "SELECT ARCANO FROM [CLUDUS TRIUMPHORUM] WHERE ID=" & (CInt(dealt(0).Tag) + 1)).Rows(0)(0)
        Assert.Equal({"1", "Pasado", "Lo que fue", arcano, "False", "True"}, RevealTests.Reading(Function(f) {f.lblPosicion.Text, f.txtRepresenta.Text, f.txtExplicacion.Text, f.lblArcano.Text, f.txtRepresenta.ReadOnly.ToString, f.TiradaBindingNavigator.Visible.ToString}))
        Run(Sub()
                Dim reading = OpenForms.OfType(Of frmTirada).Single
                reading.txtRepresenta.Text = "Lo pasado"
                reading.btnSaveTirada.PerformClick()
            End Sub)
        Assert.Equal("Lo pasado", Board.GetDataTable(Nothing, Nothing, "SELECT REPRESENTA FROM [TMI TIRADA] WHERE POSICION=1").Rows(0)(0))
        ' A right click reopens the first card, which now shows the edited text read back from the
        ' table.
        ClickOn(dealt(0), MouseButtons.Right)
        Assert.Equal("Lo pasado", RevealTests.Reading(Function(f) f.txtRepresenta.Text))
    End Sub

    <Fact>
    Public Sub PredefinedSpreadIsReadOnlyAltHHidesTheWindowAndSpaceGoesOnToTheNextCard()
        Start()
        Run(Sub() Board.mnuTableroIntepretacion.Checked = True)
        Deal(Board.mnuTiradaCeleste)
        ClickOn(Cards()(0), MouseButtons.Left)
        Assert.True(RevealTests.Reading(Function(f) f.txtRepresenta.ReadOnly AndAlso Not f.TiradaBindingNavigator.Visible))
        Dim reading = OpenForms.OfType(Of frmTirada).Single
        KeyUp(reading, Keys.Alt Or Keys.H)
        ' Alt+H leaves the window open but fully transparent.
        Assert.Equal(0.0, Ui(Function() reading.Opacity))
        KeyUp(reading, Keys.Space)
        Assert.Equal("2", RevealTests.Reading(Function(f) f.lblPosicion.Text))
        ' Space turned the second card, so its Tag no longer holds -1.
        Assert.NotEqual(-1, CInt(Cards()(1).Tag))
    End Sub

End Class
