Imports System.Drawing.Imaging
Imports System.IO

''' <summary>
''' Checks the deck menu. Choosing a deck redraws the pile and the dealt cards. Importar builds a
''' deck from picture files through the harness's queued answers: an Action(Of Form) fills the modal
''' form, each "text:" answer types a file name into the file dialog that a button opens, and the
''' remaining answers close the messages. Each picture is painted in a single colour, so the deck a
''' card was drawn from can be read from one pixel.
''' </summary>
Public Class DeckTests

    <Fact>
    Public Sub ChoosingDaliRedrawsThePileAndTheCardsWithItsPictures()
        Start()
        Deal(Board.mnuTiradaCeleste)
        Dim dealt = Cards()
        Dim before = dealt.Select(Function(c) c.Image).ToList
        Click(Board.mnuBarajaDali)
        Assert.Equal("DALI", Board.BARAJAACTUAL)
        Assert.True(Ui(Function() Board.mnuBarajaDali.Checked AndAlso Not Board.mnuBarajaDefault.Checked))
        ' Zip pairs each card with its old image, and every pair must hold a new image that is not
        ' Nothing.
        Assert.All(dealt.Zip(before, Function(c, b) c.Image IsNot b AndAlso c.Image IsNot Nothing), Sub(redrawn) Assert.True(redrawn))
        Assert.Equal(Tarot_2.My.Resources.Text.STATUS_DECKOFCARD_SELECT & " DALI", Ui(Function() Board.lblEstado.Text))
        Click(Board.mnuBarajaDefault)
        Assert.Equal("LUDUS TRIUMPHORUM", Board.BARAJAACTUAL)
    End Sub

    ''' <summary>Pictures of one colour each (32-bit PNG, which libgdiplus draws) in a new folder.</summary>
    Private Shared Function Pictures(count As Integer) As String()
        ' Each call makes a new folder with a unique name, so pictures from earlier calls never
        ' mix in.
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "baraja-" & Guid.NewGuid.ToString("N"))).FullName
        Return Enumerable.Range(0, count).Select(Function(i)
                                                     ' The two-digit names (carta00, carta01…) sort in
                                                     ' the same order as they are created.
                                                     Dim file = Path.Combine(folder, String.Format("carta{0:00}.png", i))
                                                     Using picture As New Bitmap(83, 118, PixelFormat.Format32bppArgb)
                                                         ' The red channel is 10 times the index, so a pixel
                                                         ' tells which picture is shown; with 23 pictures the
                                                         ' highest is 220, still within 255.
                                                         Using paint = Graphics.FromImage(picture) : paint.Clear(Color.FromArgb(255, 10 * i, 100, 200)) : End Using
                                                         picture.Save(file, ImageFormat.Png)
                                                     End Using
                                                     Return file
                                                 End Function).ToArray
    End Function

    ''' <summary>Fills Importar with a name, a back and cards, then saves, answering what it asks.</summary>
    Private Shared Sub Import(name As String, back As String, cards As String(), ParamArray answers() As Object)
        ' This runs on Importar once it opens modally. The back and cards buttons each open a file
        ' dialog, answered by the two "text:" entries that follow, and Save then raises the
        ' messages answered by the caller's answers.
        Dim fill As Action(Of Form) = Sub(form)
                                          Dim importar = CType(form, Importar)
                                          importar.txtBaraja.Text = name
                                          importar.btnBackCard.PerformClick()
                                          importar.btnCards.PerformClick()
                                          importar.btnSave.PerformClick()
                                          ' If Save leaves the form open, closing it ends its
                                          ' modal loop, so the menu click returns and Run can
                                          ' finish.
                                          If importar.Visible Then importar.Close()
                                      End Sub
        ' The card files are quoted and separated by spaces, the form a multi-select file dialog
        ' accepts in its name box.
        Dim all As New List(Of Object) From {fill, "text:" & back, "text:" & String.Join(" ", cards.Select(Function(c) """" & c & """"))}
        all.AddRange(answers)
        Click(Board.mnuBarajaImportar, all.ToArray)
    End Sub

    <Fact>
    Public Sub ImportarMakesADeckFromPicturesThatIsChosenFromTheMenu()
        Start()
        ' Picture 0 becomes the back and pictures 1 to 22 become the cards.
        Dim files = Pictures(23)
        Import("Mi Baraja", files(0), files.Skip(1).ToArray, "OK")
        Assert.Contains(String.Format(Tarot_2.My.Resources.Text.IMPORT_SUCCESS, "MI BARAJA"), LastDialog)
        Dim deck = Ui(Function() Board.mnuBaraja.DropDownItems.OfType(Of ToolStripMenuItem).Single(Function(i) i.Text = "Mi Baraja"))
        Click(deck)
        Assert.Equal("MI BARAJA", Board.BARAJAACTUAL)
        ' The pile shows the back, picture 0, whose red channel is 0.
        Assert.Equal(Color.FromArgb(255, 0, 100, 200), Ui(Function() CType(Board.pbMonton.Image, Bitmap).GetPixel(5, 5)))
        Run(Sub() Board.mnuTableroIntepretacion.Checked = True)
        Deal(Board.mnuTiradaCeleste)
        Dim card = Cards()(0)
        ClickOn(card, MouseButtons.Left)
        Dim number = CInt(card.Tag)
        ' A card numbered n shows picture n + 1; for number 3 that is carta04, with red 40.
        Assert.Equal(Color.FromArgb(255, 10 * (number + 1), 100, 200), Ui(Function() CType(card.Image, Bitmap).GetPixel(5, 5)))
        ' The arcana name of the imported card must match the one for the same ID in the default
        ' deck's table.
        Dim copied = Board.GetDataTable(Nothing, Nothing, "SELECT ARCANO FROM [CLUDUS TRIUMPHORUM] WHERE ID=" & (number + 1)).Rows(0)(0)
        Assert.Equal(copied, RevealTests.Reading(Function(f) f.lblArcano.Text))
        Assert.False(RevealTests.Reading(Function(f) f.txtSignificado.ReadOnly))
        Run(Sub()
                Dim reading = OpenForms.OfType(Of frmTirada).Single
                reading.txtSignificado.Text = "Mi significado"
                reading.btnSaveCarta.PerformClick()
            End Sub)
        ' The meaning is stored in the new deck's own table, named with a C before the upper-cased
        ' deck name.
        Assert.Equal("Mi significado", Board.GetDataTable(Nothing, Nothing, "SELECT SIGNIFICADO FROM [CMI BARAJA] WHERE ID=" & (number + 1)).Rows(0)(0))
        ' Switching back to the default deck keeps later tests on the pictures they expect.
        Click(Board.mnuBarajaDefault)
    End Sub

    <Fact>
    Public Sub ImportarAsksForANameAndTwentyTwoCardsAndRefusesANameAlreadyThere()
        Start()
        ' A new dialog given a name alone, with no back and no cards chosen, refuses it.
        Run(Sub() Tarot_2.My.MyProject.Forms.Importar = Nothing)
        Dim nameOnly As Action(Of Form) = Sub(form)
                                              CType(form, Importar).txtBaraja.Text = "Sola"
                                              CType(form, Importar).btnSave.PerformClick()
                                              form.Close()
                                          End Sub
        Click(Board.mnuBarajaImportar, nameOnly, "OK")
        Assert.Contains(Tarot_2.My.Resources.Text.IMPORT_TXT, LastDialog)
        Dim files = Pictures(23)
        Import("", files(0), files.Skip(1).ToArray, "OK")
        Assert.Contains(Tarot_2.My.Resources.Text.IMPORT_TXT, LastDialog)
        ' Five cards give two messages, answered "No" and then "OK", and the minimum-count message
        ' is the one before last.
        Import("Corta", files(0), files.Skip(1).Take(5).ToArray, "No", "OK")
        Assert.Contains(String.Format(Tarot_2.My.Resources.Text.IMPORT_IMAGES_MIN, 5), Dialogs(Dialogs.Count - 2))
        Import("Dos Veces", files(0), files.Skip(1).ToArray, "OK")
        ' The same name in lower case is refused, because names are compared in upper case.
        Import("dos veces", files(0), files.Skip(1).ToArray, "OK")
        Assert.Contains(String.Format(Tarot_2.My.Resources.Text.SET_ALREADY_EXIST, "DOS VECES"), LastDialog)
    End Sub

End Class
