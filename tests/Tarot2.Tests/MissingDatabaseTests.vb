Imports System.IO

Public Class MissingDatabaseTests

    <Fact>
    Public Sub CheckDataBaseFileFindsTheFileRestoresTheBackupOrDownloadsAndInstallsIt()
        Start()
        Dim file = Path.Combine(DataFolder, "TAROT.ja-JP.mdb"), backup = Path.Combine(DataFolder, "TAROT.ja-JP.bkp")
        ' Both copies are removed so the first check starts with neither the file nor a backup.
        For Each old In {file, backup}
            If IO.File.Exists(old) Then IO.File.Delete(old)
        Next
        ' Neither file nor backup: No leaves it missing, Yes downloads it from the stand-in.
        Dim found As Boolean = True
        Run(Sub() found = Board.CheckDataBaseFile("TAROT.ja-JP.mdb"), "No")
        Assert.False(found)
        Assert.Contains(Tarot_2.My.Resources.Text.FORM_LOAD_BACKUP_ERROR, LastDialog)
        Run(Sub() found = Board.CheckDataBaseFile("TAROT.ja-JP.mdb"), "Yes", "OK")
        Assert.True(found)
        Assert.Contains(Tarot_2.My.Resources.Text.FORM_LOAD_RESTORE_SUCESS, LastDialog)
        ' The downloaded file is opened through the default connection string with only its file
        ' name swapped.
        Dim tables = Board.GetTables(Language.DefaultConnectionString.Replace("TAROT.mdb", "TAROT.ja-JP.mdb"))
        ' The tables are sorted so the comparison does not depend on the order in which they are
        ' returned.
        Assert.Equal({"CDALI", "CLUDUS TRIUMPHORUM", "TCELESTE", "TCRUZ CELTA"}, tables.Cast(Of String).OrderBy(Function(t) t))
        ' The file there.
        Run(Sub() found = Board.CheckDataBaseFile("TAROT.ja-JP.mdb"))
        Assert.True(found)
        Assert.Equal(Tarot_2.My.Resources.Text.STATUS_DATAFILE_FOUND, Ui(Function() Board.lblEstado.Text))
        ' A backup, restored in place of the missing file.
        IO.File.Move(file, backup)
        Run(Sub() found = Board.CheckDataBaseFile("TAROT.ja-JP.mdb"), "OK")
        Assert.True(found)
        Assert.Contains(Tarot_2.My.Resources.Text.FORM_LOAD_BACKUP_RESTORE, LastDialog)
        ' The restored file matches the backup byte for byte, and the backup itself is still in
        ' place.
        Assert.Equal(IO.File.ReadAllBytes(backup), IO.File.ReadAllBytes(file))
    End Sub

End Class
