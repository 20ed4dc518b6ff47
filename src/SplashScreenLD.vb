Option Compare Text

Public NotInheritable Class SplashScreenLD

    Private Sub SplashScreenLD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Configurar el cuadro de diálogo en tiempo de ejecución.

        If My.Application.Info.Title <> "" Then
            ApplicationTitle.Text = My.Application.Info.Title
        Else
            ' When no Title is set, the assembly name without its extension is shown instead.
            ApplicationTitle.Text = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Version.Text = String.Format("Versión: {0}", Tablero.GetVersion.ToString)
        Copyright.Text = My.Application.Info.Copyright & "-" & Convert.ToString(Year(DateTime.Now))

    End Sub

End Class
