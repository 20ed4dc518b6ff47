Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection

''' <summary>The board's tools (Tablero menu), its keys and its status line.</summary>
Public Class ToolsTests

    ''' <summary>
    ''' These are the locations of the dealt cards, in the order in which Cards returns them.
    ''' </summary>
    Private Shared Function Spots() As Point()
        Return Cards.Select(Function(c) c.Location).ToArray
    End Function

    <Fact>
    Public Sub MoveCentreAndAlignRearrangeTheDealtCards()
        Start()
        Deal(Ui(Function() Board.mnuTirada.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Mi Tirada")))
        ' Mi Tirada deals a row of three cards at x 100, 300 and 500 with y 200, and moving right
        ' shifts each by 83, so 100 becomes 183.
        Click(Board.mnuTableroMoverDerecha)
        Assert.Equal({New Point(183, 200), New Point(383, 200), New Point(583, 200)}, Spots)
        Click(Board.mnuTableroMoverIzquierda)
        Assert.Equal({New Point(100, 200), New Point(300, 200), New Point(500, 200)}, Spots)
        Dim size = Ui(Function() Board.Size)
        Click(Board.mnuTableroCentrarHorizontal)
        Click(Board.mnuTableroCentrarVertical)
        ' Centring leaves equal margins around the spread, which is 400 from the first left edge
        ' to the last plus an 83-wide card, and around a 118-high row. For example, a width of
        ' 1000 gives CInt(258.5) = 258, because CInt rounds halves to even.
        Dim left = CInt((size.Width - 83 - 400) / 2), top = CInt((size.Height - 118) / 2)
        Assert.Equal({New Point(left, top), New Point(left + 200, top), New Point(left + 400, top)}, Spots)
        ' A card moved off its row and column snaps to the nearest card above and on its left.
        Dim third = Cards()(2)
        ' The right MouseDown on the moved card comes just before the align commands, which then
        ' act on it.
        Run(Sub()
                third.Location = New Point(left + 250, top + 90)
                Mouse(third, "MouseDown", MouseButtons.Right)
            End Sub)
        Click(Board.mnuTableroAlinearVertical)
        Click(Board.mnuTableroAlinearHorizontal)
        ' Both offsets are undone, with x snapping to the second card's column and y to the row.
        Assert.Equal(New Point(left + 200, top), third.Location)
        ' Moving left a card that would cross the edge places the spread from its starting places
        ' against the edge instead.
        Run(Sub()
                ' The first card is 30 from the edge, which is less than the 83 that one move
                ' takes.
                Cards()(0).Location = New Point(30, 50)
                Cards()(1).Location = New Point(150, 50)
                Cards()(2).Location = New Point(150, 300)
            End Sub)
        Click(Board.mnuTableroMoverIzquierda)
        ' Instead of the first card going to -53, the whole spread shifts by 30, so every card
        ' keeps its place relative to the others.
        Assert.Equal({New Point(0, 50), New Point(120, 50), New Point(120, 300)}, Spots)
    End Sub

    <Fact>
    Public Sub FondoSetsABackgroundKeepsTheRecentOnesAndTheFirstEntryRestoresTheDefault()
        Start()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "Fondos-" & Guid.NewGuid.ToString("n"))).FullName
        For i = 1 To 7
            Using picture As New Bitmap(40, 40, PixelFormat.Format32bppArgb)
                ' Each picture is a red of 20 times its number, so a single pixel tells which file
                ' is shown.
                Using paint = Graphics.FromImage(picture) : paint.Clear(Color.FromArgb(255, 20 * i, 0, 0)) : End Using
                picture.Save(Path.Combine(folder, "Fondo" & i & ".png"), ImageFormat.Png)
            End Using
            Click(Board.mnuTableroFondo, "text:" & Path.Combine(folder, "Fondo" & i & ".png"))
        Next
        ' 140 is the red of Fondo7, the last background set.
        Assert.Equal(Color.FromArgb(255, 140, 0, 0), Ui(Function() CType(Board.BackgroundImage, Bitmap).GetPixel(1, 1)))
        Assert.Equal(Path.Combine(folder, "Fondo7.png"), Tarot_2.My.MySettings.Default.SettingFondo)
        Dim entries = Ui(Function() Board.mnuTableroFondo.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToList)
        ' The first entry restores the default and the other five are the latest files, oldest
        ' first, so Fondo1 and Fondo2 have dropped out.
        Assert.Equal(6, entries.Count)
        Assert.Equal(Path.Combine(folder, "Fondo3.png"), entries(1))
        ' A recent entry is chosen again.
        Click(Ui(Function() Board.mnuTableroFondo.DropDownItems(1)))
        ' 60 is the red of Fondo3.
        Assert.Equal(Color.FromArgb(255, 60, 0, 0), Ui(Function() CType(Board.BackgroundImage, Bitmap).GetPixel(1, 1)))
        Assert.Equal(entries(1), Tarot_2.My.MySettings.Default.SettingFondo)
        Click(Board.mnuFondoEstablecer)
        Assert.Equal(Color.FromArgb(255, 16, 32, 42), Ui(Function() CType(Board.BackgroundImage, Bitmap).GetPixel(1, 1)))
        Assert.True(Ui(Function() Board.mnuFondoEstablecer.Checked))
    End Sub

    <Fact>
    Public Sub TogglesReportTheirStateInTheStatusLine()
        Start()
        Dim onText = Tarot_2.My.Resources.Text.STATUS_ON_TEXT, offText = Tarot_2.My.Resources.Text.STATUS_OFF_TEXT
        ' The item is checked first so the click turns the numbers off.
        Run(Sub() Board.mnuTableroNumero.Checked = True)
        Click(Board.mnuTableroNumero)
        Assert.Equal(String.Format(Tarot_2.My.Resources.Text.STATUS_CARD_NUMBERS, offText), Ui(Function() Board.lblEstado.Text))
        Click(Board.mnuTableroNumero)
        Assert.Equal(String.Format(Tarot_2.My.Resources.Text.STATUS_CARD_NUMBERS, onText), Ui(Function() Board.lblEstado.Text))
        Run(Sub() Board.mnuTableroEfecto.Checked = False)
        Click(Board.mnuTableroEfecto)
        ' The effect toggle reports the literal "EFECTO " followed by the on text, not a resource
        ' format.
        Assert.Equal("EFECTO " & onText, Ui(Function() Board.lblEstado.Text))
        Run(Sub() Board.mnuTiradaCentrarAlCargar.Checked = False)
        Click(Board.mnuTiradaCentrarAlCargar)
        Assert.Equal(String.Format(Tarot_2.My.Resources.Text.STATUS_SELF_CENTERED, onText), Ui(Function() Board.lblEstado.Text))
    End Sub

    <Fact>
    Public Sub AltKeysToggleAndReportTheStatusLineBlinksAndTheRunIndicatorSpins()
        Start()
        Deal(Board.mnuTiradaCeleste)
        Run(Sub() Board.mnuTableroIntepretacion.Checked = True)
        Dim shortcut = GetType(Form).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance)
        Run(Sub() shortcut.Invoke(Board, New Object() {Message.Create(Board.Handle, &H104, New IntPtr(Keys.I), IntPtr.Zero), Keys.Alt Or Keys.I}))
        KeyUp(Board, Keys.Alt Or Keys.I)
        Assert.False(Ui(Function() Board.mnuTableroIntepretacion.Checked))
        Assert.Equal(String.Format(Tarot_2.My.Resources.Text.STATUS_INTERPRETATION_TEXT, Tarot_2.My.Resources.Text.STATUS_OFF_TEXT), Ui(Function() Board.lblEstado.Text))
        ' The line blinks, then stays shown a while and hides; the indicator turns meanwhile.
        Dim shown As New HashSet(Of Boolean), turns As New HashSet(Of String)
        ' The status line's visibility and the run indicator's text are sampled until the blink
        ' timer stops, with a limit of 15.
        Pump(Function()
                 shown.Add(Ui(Function() Board.lblEstado.Visible))
                 turns.Add(Ui(Function() Board.mnuRun.Text))
                 Return Not Ui(Function() Board.tmrParpadeo.Enabled)
             End Function, 15)
        ' Both shown and hidden states were seen, the line ends hidden, and the run indicator went
        ' through four different texts.
        Assert.Equal(2, shown.Count)
        Assert.False(Ui(Function() Board.lblEstado.Visible))
        Assert.Equal(4, turns.Count)
    End Sub

End Class
