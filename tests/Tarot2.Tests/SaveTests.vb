Imports System.IO

''' <summary>Saving a finished reading to a file and sharing it.</summary>
Public Class SaveTests

    ''' <summary>What each position of the reading holds: its title and its card's name.</summary>
    Private Shared Function Expected(dealt As PictureBox()) As List(Of String)
        ' Position titles come in position order, followed by each dealt card's arcanum name, so
        ' for Cruz Celta entries 0 to 9 are titles and 10 to 19 are cards.
        Dim positions = Board.GetDataTable(Nothing, Nothing, "SELECT REPRESENTA FROM [TCRUZ CELTA] ORDER BY POSICION").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)))
        ' The Tag counts arcana from 0 and the table's ID from 1, hence the +1.
        Dim arcana = dealt.Select(Function(c) CStr(Board.GetDataTable(Nothing, Nothing, "SELECT ARCANO FROM [CLUDUS TRIUMPHORUM] WHERE ID=" & (CInt(c.Tag) + 1)).Rows(0)(0)))
        Return positions.Concat(arcana).ToList
    End Function

    Private Shared Function Opened() As String
        Dim record = Path.Combine(Standins, "opened")
        ' This is empty until something has been opened.
        Return If(File.Exists(record), File.ReadAllText(record), "")
    End Function

    <Fact>
    Public Sub GuardarWritesTheReadingAsLtsHtmlOrTextAndOpensTheLastTwo()
        Dim dealt = FinishedReading()
        Dim folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath, "lecturas-" & Guid.NewGuid.ToString("N"))).FullName
        For Each name In {"lectura.lts", "lectura.html", "lectura.txt"}
            ' The "text:" answer gives the path to the file dialog, and "OK" closes the success
            ' message.
            Click(Board.mnuTarotGuardar, "text:" & Path.Combine(folder, name), "OK")
            Assert.Contains(String.Format(Tarot_2.My.Resources.Text.SAVE_RUN_SUCCESS, "CRUZ CELTA", Path.Combine(folder, name)), LastDialog)
        Next
        For Each saved In {"lectura.html", "lectura.txt"}
            Dim content = File.ReadAllText(Path.Combine(folder, saved))
            ' The HTML page holds encoded text, so each expected string is HTML-encoded before it
            ' is searched for.
            Assert.All(Expected(dealt), Sub(text) Assert.Contains(If(saved.EndsWith("html"), Net.WebUtility.HtmlEncode(text), text), content))
            ' The .html and .txt files are each opened after saving, and Pump waits for that
            ' record with a limit of 10.
            Pump(Function() Opened.Contains(Path.Combine(folder, saved)), 10)
        Next
        Assert.DoesNotContain("lectura.lts", Opened)
        ' The .lts file: a header, then five base64 fields a position, read back by IsDataLts.
        Dim lts As String = File.ReadAllText(Path.Combine(folder, "lectura.lts"))
        Assert.StartsWith("Tarot Ludus Triumphorum File" & ChrW(27), lts)
        Dim rest As String = lts.Substring(lts.IndexOf(ChrW(27)) + 1)
        Dim fields As New List(Of String)
        ' IsDataLts works on its arguments by reference: args(0) is the text still to read and
        ' args(1) receives the next field, until it returns False.
        Dim args As Object() = {rest, "", Nothing}
        Do While CBool(CallPrivate("IsDataLts", args))
            fields.Add(CStr(args(1)))
        Loop
        ' Fifty fields are ten positions of five fields each.
        Assert.Equal(50, fields.Count)
        ' What is left after the last field is two ESC characters.
        Assert.Equal(ChrW(27) & ChrW(27), args(0))
        Dim wanted = Expected(dealt)
        Assert.Equal(wanted(0), fields(0))
        ' Field 3 of a position holds its card, so for the first position that is wanted(10),
        ' while its title is field 0.
        Assert.Equal(wanted(10), fields(3))
        ' The tenth position starts at field 45, so its card is field 48, which matches
        ' wanted(19).
        Assert.Equal(wanted(19), fields(48))
        ' A position with no explanation (the third of Mi Tirada) is saved too.
        FinishedReading(ReadingWindowTests.OwnSpreadItem)
        Click(Board.mnuTarotGuardar, "text:" & Path.Combine(folder, "propia.lts"), "OK")
        Assert.Contains(String.Format(Tarot_2.My.Resources.Text.SAVE_RUN_SUCCESS, "Mi Tirada", Path.Combine(folder, "propia.lts")), LastDialog)
    End Sub

    <Fact>
    Public Sub SavingOrSharingAReadingThatIsNotFinishedIsRefused()
        Start()
        Deal(Board.mnuTiradaCruzCelta)
        ' The reading is dealt but not turned to the end, so each of the four commands shows this
        ' same refusal naming the spread.
        Dim refusal = String.Format(Tarot_2.My.Resources.Text.SAVE_RUN_SET_NOT_END, "CRUZ CELTA")
        For Each item In {Board.mnuTarotGuardar, Board.SendEmailToolStripMenuItem, Board.PublishToolStripMenuItem, Board.ClipboardToolStripMenuItem}
            Click(item, "OK")
            Assert.Contains(refusal, LastDialog)
        Next
    End Sub

    <Fact>
    Public Sub PortapapelesCopiesTheReadingAsText()
        Dim dealt = FinishedReading()
        Click(Board.ClipboardToolStripMenuItem, "OK")
        Assert.Contains(Tarot_2.My.Resources.Text.COPY_SUCCESS, LastDialog)
        Dim copied = Ui(Function() Clipboard.GetText)
        Assert.All(Expected(dealt), Sub(text) Assert.Contains(text, copied))
    End Sub

    <Fact>
    Public Sub CorreoSendsThePageOfTheReadingToTheAddressGiven()
        Dim dealt = FinishedReading()
        Dim mailbox = Path.Combine(Standins, "mail", "new")
        ' Files already in the mailbox are counted first, so only a new mail ends the wait.
        Dim before = If(Directory.Exists(mailbox), Directory.GetFiles(mailbox).Length, 0)
        Click(Board.SendEmailToolStripMenuItem, "text:consultante@example.com")
        Pump(Function() Directory.Exists(mailbox) AndAlso Directory.GetFiles(mailbox).Length > before, 30)
        ' The newest file by write time is taken as the mail just sent.
        Dim mail = File.ReadAllText(Directory.GetFiles(mailbox).OrderBy(Function(f) File.GetLastWriteTime(f)).Last)
        Assert.Contains("consultante@example.com", mail)
        Assert.Contains(".html", mail)
        Pump(Function() Ui(Function() Board.lblEstado.Text) = Tarot_2.My.Resources.Text.EMAIL_OK, 10)
    End Sub

    <Fact>
    Public Sub PublicarUploadsThePageChecksItAndShowsItsLink()
        Dim dealt = FinishedReading()
        Click(Board.PublishToolStripMenuItem)
        Dim publish = OpenForms.OfType(Of Publish).Single
        ' The form is filled and submitted in one call through Run, and "OK" closes the message
        ' that follows.
        Run(Sub()
                publish.txtWebFtp.Text = "ftp://127.0.0.1:2121/lecturas"
                publish.txtUserName.Text = "tarot"
                publish.txtPassword.Text = "secreto"
                publish.btnPublish.PerformClick()
            End Sub, "OK")
        ' The uploaded page's name starts with "velvelin_" under the target folder, and the
        ' message is printed if the assertion fails.
        Assert.True(LastDialog.Contains("ftp://127.0.0.1:2121/lecturas/velvelin_"), LastDialog)
        ' Single also checks that exactly one page was uploaded.
        Dim page = Directory.GetFiles(Path.Combine(Standins, "ftp-pub", "lecturas"), "velvelin_*.html").Single
        Assert.All(Expected(dealt), Sub(text) Assert.Contains(Net.WebUtility.HtmlEncode(text), File.ReadAllText(page)))
        Assert.Contains(Path.GetFileName(page), LastDialog)
        Assert.Equal("http://www.127.0.0.1:2121/lecturas/" & Path.GetFileName(page), Ui(Function() publish.LnkPublish.Text))
        Run(Sub() publish.Close())
    End Sub

End Class
