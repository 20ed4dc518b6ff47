Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The connection string names |DataDirectory|, which is the user's application-data folder
        ''' where CheckDataBaseFile installs the database.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            AppDomain.CurrentDomain.SetData("DataDirectory", My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData)
        End Sub

    End Class

End Namespace
