Imports System.IO

''' <summary>
''' Each test starts the board fresh and then drives it through its menu items, checking the
''' messages and forms that appear.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub ComprarOpensThePurchasePageAndTheRestShowTheDemoNotice()
        Start()
        Click(Board.BuyToolStripMenuItem)
        ' Pump keeps polling, with a limit of 10, until the file "opened" under Standins holds the
        ' purchase address; the file may exist before that text is in it, hence both checks.
        Pump(Function() File.Exists(Path.Combine(Standins, "opened")) AndAlso File.ReadAllText(Path.Combine(Standins, "opened")).Contains("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID"), 10)
        ' Each of these items only shows a message containing DEMO_VERSION, which the "OK" answer
        ' dismisses.
        For Each item In {Board.mnuTarotAbrir, Board.mnuTarotImprimir, Board.mnuTarotImpresion, Board.mnuAyudaContenido, Board.mnuAyudaIndice, Board.mnuAyudaBuscar}
            Click(item, "OK")
            Assert.Contains(Tarot_2.My.Resources.Text.DEMO_VERSION, LastDialog)
        Next
    End Sub

    <Fact>
    Public Sub EnviarLogTogglesWithAMessage()
        Start()
        ' The item is unchecked first so the first click always turns the log on, whatever the
        ' saved setting was.
        Run(Sub() Board.mnuSendLog.Checked = False)
        Click(Board.mnuSendLog, "OK")
        Assert.Contains(Tarot_2.My.Resources.Text.SEND_ERRORLOG_ON, LastDialog)
        Assert.True(Ui(Function() Board.mnuSendLog.Checked))
        Click(Board.mnuSendLog, "OK")
        Assert.Contains(Tarot_2.My.Resources.Text.SEND_ERRORLOG_OFF, LastDialog)
    End Sub

    <Fact>
    Public Sub AcercaDeShowsTheAssemblysTitleVersionAndCopyrightAndItsButtonClosesIt()
        Start()
        Dim shown As String() = Nothing
        ' The action gets the About form while it is open, copies its four texts and then closes
        ' it with its own button.
        Click(Board.AcercadeToolStripMenuItem, New Action(Of Form)(Sub(form)
                                                                       Dim about = CType(form, AboutTarot)
                                                                       shown = {about.ApplicationTitle.Text, about.Version.Text, about.Copyright.Text, about.Description.Text}
                                                                       about.OKButton.PerformClick()
                                                                   End Sub))
        Dim info As New Microsoft.VisualBasic.ApplicationServices.AssemblyInfo(GetType(Tablero).Assembly)
        ' Only the first three texts are compared exactly, and the version text carries the prefix
        ' "Versión: ".
        Assert.Equal({info.Title, "Versión: " & info.Version.ToString, info.Copyright}, shown.Take(3))
        Assert.Contains(info.Trademark, shown(3))
        Assert.False(OpenForms.OfType(Of AboutTarot).Any(Function(f) f.Visible))
    End Sub

End Class
