Imports System.IO

Public Class StartTests

    <Fact>
    Public Sub BoardLoadsTheSpreadsAndDecksOfTheDatabaseAndTheChosenDeck()
        Start()
        ' The Tirada menu is filled from the database, so the own spread "Mi Tirada" is listed in
        ' it.
        Assert.Contains("Mi Tirada", Ui(Function() Board.mnuTirada.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToList))
        Assert.Equal("LUDUS TRIUMPHORUM", Board.BARAJAACTUAL)
        ' The default deck is the checked one, and the pile already has an image.
        Assert.True(Ui(Function() Board.mnuBarajaDefault.Checked AndAlso Board.pbMonton.Image IsNot Nothing))
        Assert.Equal("es-ES", Tarot_2.My.MySettings.Default.SettingIdioma)
        Assert.True(File.Exists(Path.Combine(DataFolder, "TAROT.mdb")))
    End Sub

    <Fact>
    Public Sub SplashShowsTitleVersionAndCopyrightToThisYear()
        Start()
        Dim texts = Ui(Function()
                           ' The splash is built, shown, read and closed within a single Ui call.
                           Dim splash As New SplashScreenLD
                           splash.Show()
                           Dim shown = {splash.ApplicationTitle.Text, splash.Version.Text, splash.Copyright.Text}
                           splash.Close()
                           Return shown
                       End Function)
        Assert.Equal("Ludus Triumphorum", texts(0))
        Assert.Equal("Versión: 2.0.0.0", texts(1))
        Assert.EndsWith("-" & Date.Now.Year, texts(2))
    End Sub

End Class
