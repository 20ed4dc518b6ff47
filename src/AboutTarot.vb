Option Compare Text

Public NotInheritable Class AboutTarot

    Private Sub AboutTarot_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Los datos del cuadro de diálogo se leen del ensamblado, como en SplashScreenLD.

        Me.Icon = Tablero.Icon
        Me.Text = String.Format("Acerca de {0}", My.Application.Info.Title)
        ApplicationTitle.Text = My.Application.Info.Title
        ' Uses Tablero.GetVersion rather than the assembly version, so a copy deployed through
        ' ClickOnce shows its deployment version.
        Version.Text = String.Format("Versión: {0}", Tablero.GetVersion.ToString)
        Copyright.Text = My.Application.Info.Copyright
        ' Trademark and description are joined by a CRLF, so they show on separate lines of the
        ' same label.
        Description.Text = My.Application.Info.Trademark & vbCrLf & My.Application.Info.Description

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
