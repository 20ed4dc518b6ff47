Imports System.IO

''' <summary>
''' Leaving ends the process, so these jobs run in a child process: the test assembly run as a
''' program (Child), which calls the methods below.
''' </summary>
Public Class LeaveTests

    ''' <summary>Runs a method of this class in a child process; returns its output.</summary>
    Private Shared Function InChild(method As String, ByRef exitCode As Integer) As String
        Dim program = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tarot2.Tests.exe")
        Dim info As New ProcessStartInfo("mono", """" & program & """ LeaveTests " & method) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        ' The program declares its own Process (stubs/Mono), so the framework's is reached by name.
        Dim child As Object = GetType(ProcessStartInfo).Assembly.GetType("System.Diagnostics.Process").GetMethod("Start", {GetType(ProcessStartInfo)}).Invoke(Nothing, {info})
        Dim errors = child.StandardError.ReadToEndAsync
        Dim output As String = child.StandardOutput.ReadToEnd & errors.Result
        child.WaitForExit()
        exitCode = child.ExitCode
        Return output
    End Function

    <Fact>
    Public Sub SalirAsksWhenUnfinishedAndClosingSavesSettingsBacksUpAndSendsTheLog()
        Dim exitCode As Integer
        Dim output = InChild("Leave", exitCode)
        Assert.True(exitCode = 0, output)
        Assert.Contains(Tarot_2.My.Resources.Text.EXIT_DESIGN_NOT_SAVED, output)
        Assert.Contains(String.Format(Tarot_2.My.Resources.Text.EXIT_SET_NOT_END, "CELESTE"), output)
        Assert.DoesNotContain("still running", output)
        Dim folder = output.Split({vbLf}, StringSplitOptions.None).Single(Function(l) l.StartsWith("folder: ")).Substring(8)
        Assert.True(File.Exists(Path.Combine(folder, "TAROT.bkp")))
        Dim logs = Directory.GetFiles(Path.Combine(Standins, "ftp-logs", "software", "logs"), "*.log")
        Assert.Contains(logs, Function(log) File.ReadAllText(log).Contains("prueba de registro"))
        Dim restarted = InChild("Restart", exitCode)
        Assert.Contains("deck: DALI True, log: True", restarted)
        Assert.Contains("Guardada", restarted)
        Assert.Contains("saved background: 1 entry, chosen True", restarted)
    End Sub

    Public Sub Leave()
        Start()
        ' A design saved now is in the Tirada menu at the next start.
        Click(Board.mnuTiradaDiseño)
        ClickOn(Board.pbMonton, MouseButtons.Left)
        Click(Board.mnuTarotGuardar, "text:Guardada", New Action(Of Form)(Sub(f) f.Close()), "Yes", "OK")
        Click(Board.mnuTiradaDiseño)
        ClickOn(Board.pbMonton, MouseButtons.Left)
        Click(Board.mnuTarotSalir, "No")
        Console.WriteLine("asked: " & LastDialog)
        Run(Sub() Board.mnuTableroIntepretacion.Checked = False)
        Click(Board.mnuTiradaCeleste, "Yes")
        ClickOn(Cards()(0), MouseButtons.Left)
        Click(Board.mnuBarajaDali)
        Call New Bitmap(8, 8).Save(Path.Combine(DataFolder, "Azul.png"))
        Click(Board.mnuTableroFondo, "text:" & Path.Combine(DataFolder, "Azul.png"))
        Run(Sub()
                Board.mnuSendLog.Checked = True
                Board.ErrorLog(New Exception("prueba de registro"))
            End Sub)
        Click(Board.mnuTarotSalir, "No")
        Console.WriteLine("asked: " & LastDialog)
        Console.WriteLine("folder: " & DataFolder)
        ' Closing ends the process (End) while this thread may still be reading the forms.
        Try
            Click(Board.mnuTarotSalir, "Yes")
        Catch ex As Exception
            Threading.Thread.Sleep(30000)
        End Try
        Console.WriteLine("still running")
    End Sub

    Public Sub Restart()
        Start()
        Console.WriteLine("deck: {0} {1}, log: {2}, spreads: {3}", Board.BARAJAACTUAL, Ui(Function() Board.mnuBarajaDali.Checked), Ui(Function() Board.mnuSendLog.Checked),
                          String.Join(", ", Ui(Function() Board.mnuTirada.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToList)))
        ' Picking the saved background again reuses the entry that the board's load added.
        Click(Board.mnuTableroFondo, "text:" & Path.Combine(DataFolder, "Azul.png"))
        Dim entries = Ui(Function() Board.mnuTableroFondo.DropDownItems.Cast(Of ToolStripMenuItem).Where(Function(i) i.Text = Path.Combine(DataFolder, "Azul.png")).ToList)
        Console.WriteLine("saved background: {0} entry, chosen {1}", entries.Count, Ui(Function() entries(0).Checked))
    End Sub

End Class
