Imports System.ComponentModel
Imports System.Globalization
Imports System.IO

Public Class LanguageTests

    <Fact>
    Public Sub EachLanguageTurnsTheTextsAndTheDatabaseAndEspanolTurnsThemBack()
        Start()
        ' Español comes last, so the loop ends back on the default database and texts.
        For Each item In {Board.EnglishToolStripMenuItem, Board.FrancésToolStripMenuItem, Board.JaponesToolStripMenuItem, Board.EspañolToolStripMenuItem}
            ' The culture name is the five characters before the last one; for example, a text
            ' ending in "en-US)" yields "en-US".
            Dim culture As New CultureInfo(item.Text.Substring(item.Text.Length - 6, 5))
            ' Spanish uses the plain TAROT.mdb and any other culture adds its name, so fr-FR gives
            ' TAROT.fr-FR.mdb.
            Dim database = If(culture.Name = "es-ES", "TAROT.mdb", "TAROT." & culture.Name & ".mdb")
            ' English is fetched from the download stand-in; the others are there already.
            Dim download As Object() = {}
            If culture.Name = "en-US" Then
                ' The English file is removed first so that each run goes through the download,
                ' answered "Yes" and then "OK".
                If File.Exists(Path.Combine(DataFolder, database)) Then File.Delete(Path.Combine(DataFolder, database))
                download = {"Yes", "OK"}
            ElseIf Not File.Exists(Path.Combine(DataFolder, database)) Then
                ' Seed receives the name without its extension, for example "TAROT.ja-JP".
                Seed(Path.GetFileNameWithoutExtension(database))
            End If
            Click(item, download)
            ' The expected texts come from the form's resources for the same culture, so each
            ' language is checked without literal strings.
            Assert.Equal(New ComponentResourceManager(GetType(Tablero)).GetString("mnuTarotAbrir.Text", culture), Ui(Function() Board.mnuTarotAbrir.Text))
            Assert.Contains(database, Language.LastConnectionString)
            Assert.Equal(culture.Name, Tarot_2.My.MySettings.Default.SettingIdioma)
            Click(Board.mnuTarotAbrir, "OK")
            Assert.Contains(Tarot_2.My.Resources.Text.ResourceManager.GetString("DEMO_VERSION", culture), LastDialog)
            ' The reading window and Importar come up in the same language.
            Run(Sub() Board.mnuTableroIntepretacion.Checked = True)
            Deal(Board.mnuTiradaCruzCelta)
            ClickOn(Cards()(0), MouseButtons.Left)
            ' This is read through the board's current connection, which is the database of the
            ' language just chosen, so the expected text is in that language.
            Dim spread = Board.GetDataTable(Nothing, Nothing, "SELECT REPRESENTA FROM [TCRUZ CELTA] WHERE POSICION=1").Rows(0)(0)
            Assert.Equal({New ComponentResourceManager(GetType(frmTirada)).GetString("lblTecla.Text", culture), spread}, RevealTests.Reading(Function(f) {f.lblTecla.Text, f.txtRepresenta.Text}))
            Dim caption As String = Nothing
            Click(Board.mnuBarajaImportar, New Action(Of Form)(Sub(importar)
                                                                     caption = CType(importar, Importar).Label1.Text
                                                                     importar.Close()
                                                                 End Sub))
            Assert.Equal(New ComponentResourceManager(GetType(Importar)).GetString("Label1.Text", culture), caption)
        Next
        ' Back in Spanish, the own spread of the default database is listed again.
        Assert.Contains("Mi Tirada", Ui(Function() Board.mnuTirada.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToList))
    End Sub

End Class
