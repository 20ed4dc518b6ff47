Imports System.IO
Imports System.Reflection
Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program in this process as its MyApplication does, on an STA thread: seeds its
''' database, calls its forms on their own thread and answers, in order, the dialogs they open
''' (message boxes, InputBox, file dialogs, the program's own modal forms).
''' </summary>
Public Module Harness

    ''' <summary>The texts of the dialogs answered, oldest first.</summary>
    Public ReadOnly Dialogs As New List(Of String)
    Private ReadOnly Answers As New Queue(Of Object)
    Private ReadOnly Answered As New HashSet(Of Form)
    Private _board As Tablero

    ''' <summary>A spread of the user's own, beside the predefined ones.</summary>
    Public Const OwnSpread As String =
        "CREATE TABLE [TMI TIRADA] (POSICION INT NOT NULL PRIMARY KEY, REPRESENTA TEXT(50), EXPLICACION TEXT(255), Y SMALLINT, X SMALLINT);" & vbLf &
        "INSERT INTO [TMI TIRADA] (POSICION, REPRESENTA, EXPLICACION, Y, X) VALUES (1, 'Pasado', 'Lo que fue', 200, 100);" & vbLf &
        "INSERT INTO [TMI TIRADA] (POSICION, REPRESENTA, EXPLICACION, Y, X) VALUES (2, 'Presente', 'Lo que es', 200, 300);" & vbLf &
        "INSERT INTO [TMI TIRADA] (POSICION, REPRESENTA, EXPLICACION, Y, X) VALUES (3, 'Futuro', '', 200, 500);" & vbLf

    Public ReadOnly Property Board As Tablero
        Get
            Return _board
        End Get
    End Property

    ''' <summary>The program's data folder (GetAppPath): the user's application data.</summary>
    Public ReadOnly Property DataFolder As String
        Get
            Return Application.UserAppDataPath
        End Get
    End Property

    Public ReadOnly Property Standins As String
        Get
            Return Environment.GetEnvironmentVariable("TAROT_STANDINS")
        End Get
    End Property

    Public ReadOnly Property SqlFolder As String
        Get
            Dim folder As String = AppDomain.CurrentDomain.BaseDirectory
            Do Until Directory.Exists(Path.Combine(folder, "src", "Data"))
                folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
            Loop
            Return Path.Combine(folder, "src", "Data")
        End Get
    End Property

    ''' <summary>Builds the database of a language (TAROT, TAROT.en-US...) into the data folder.</summary>
    Public Sub Seed(Optional name As String = "TAROT", Optional extraSql As String = "")
        Dim sql As String = Path.GetTempFileName
        File.WriteAllText(sql, File.ReadAllText(Path.Combine(SqlFolder, name & ".sql")) & vbLf & extraSql)
        DownloadServer.BuildDatabase(sql, Path.Combine(DataFolder, name & ".mdb"))
    End Sub

    ''' <summary>
    ''' Starts the program once per process, answering the dialogs it opens while it loads.
    ''' </summary>
    Public Sub Start(ParamArray answersAtStart() As Object)
        If _board IsNot Nothing Then
            ' Each test begins on a clear board in run mode, with no reading window open.
            Run(Sub()
                    For Each other In OpenForms.Where(Function(f) f IsNot Board) : other.Dispose() : Next
                    Board.mnuTableroEfecto.Checked = False
                    Board.modo = Tablero.Mode.Run
                    Board.BorrarTablero()
                    Board.Tag = ""
                End Sub)
            Exit Sub
        End If
        If Not File.Exists(Path.Combine(DataFolder, "TAROT.mdb")) AndAlso answersAtStart.Length = 0 Then Seed(extraSql:=OwnSpread)
        For Each reply In answersAtStart : Answers.Enqueue(reply) : Next
        Dim ui As New Thread(Sub() Tarot_2.My.MyProject.Application.Run(New String() {}))
        ui.SetApartmentState(ApartmentState.STA)
        ui.IsBackground = True
        ui.Start()
        ' The program's thread ends before the tests' application domain is unloaded, which could
        ' not stop it in the middle of its message loop.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                             Board.BeginInvoke(Sub() Thread.CurrentThread.Abort())
                                                             ui.Join(5000)
                                                         End Sub
        Pump(Function()
                 Dim found = OpenForms().OfType(Of Tablero).FirstOrDefault
                 If found Is Nothing OrElse Not found.IsHandleCreated Then Return False
                 ' Tablero_Load ends by setting the run indicator's tooltip.
                 If Not CBool(found.Invoke(Function() found.mnuRun.ToolTipText <> "")) Then Return False
                 _board = found
                 Return True
             End Function)
    End Sub

    ''' <summary>
    ''' Runs action on the board's thread and answers the dialogs it opens with the given answers:
    ''' "Yes", "No", "OK", "Cancel", "text:..." to type into the dialog (a file name, an InputBox
    ''' value) before accepting it, or an Action(Of Form) run on a form of the program that opens
    ''' modally (it may open further dialogs, answered by the next answers).
    ''' </summary>
    Public Sub Run(action As Action, ParamArray answersInOrder() As Object)
        For Each reply In answersInOrder : Answers.Enqueue(reply) : Next
        Dim finished As New ManualResetEventSlim
        Dim failure As Exception = Nothing
        Board.BeginInvoke(Sub()
                              Try
                                  action()
                              Catch ex As Exception
                                  failure = ex
                              Finally
                                  finished.Set()
                              End Try
                          End Sub)
        Pump(Function() finished.IsSet)
        If failure IsNot Nothing Then Throw New Exception("on the board's thread: " & failure.ToString, failure)
        Dim left = Answers.ToArray
        Answers.Clear()
        Assert.True(left.Length = 0, "dialogs expected but not opened: " & String.Join(", ", left))
    End Sub

    ''' <summary>Reads a value on the board's thread.</summary>
    Public Function Ui(Of T)(read As Func(Of T)) As T
        Return CType(Board.Invoke(read), T)
    End Function

    ''' <summary>Clicks a menu item of the board, as the user does.</summary>
    Public Sub Click(item As ToolStripItem, ParamArray answersInOrder() As Object)
        Run(Sub() item.PerformClick(), answersInOrder)
    End Sub

    ''' <summary>Raises a mouse event (MouseDown, MouseMove, MouseUp) on a control.</summary>
    Public Sub Mouse(target As Control, eventName As String, Optional button As MouseButtons = MouseButtons.Left, Optional x As Integer = 5, Optional y As Integer = 5)
        Dim raise = GetType(Control).GetMethod("On" & eventName, BindingFlags.NonPublic Or BindingFlags.Instance)
        raise.Invoke(target, New Object() {New MouseEventArgs(button, 1, x, y, 0)})
    End Sub

    ''' <summary>Mouse down and up on a control: a click.</summary>
    Public Sub ClickOn(target As Control, button As MouseButtons, ParamArray answersInOrder() As Object)
        Run(Sub()
                Mouse(target, "MouseDown", button)
                Mouse(target, "MouseUp", button)
            End Sub, answersInOrder)
    End Sub

    ''' <summary>Raises KeyUp on a form, as a released key does.</summary>
    Public Sub KeyUp(target As Form, keyData As Keys, ParamArray answersInOrder() As Object)
        Run(Sub() GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(target, New Object() {New KeyEventArgs(keyData)}), answersInOrder)
    End Sub

    ''' <summary>Calls a private member of the board.</summary>
    Public Function CallPrivate(name As String, ParamArray args() As Object) As Object
        Dim method = GetType(Tablero).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance)
        Return Ui(Function() method.Invoke(Board, args))
    End Function

    ''' <summary>The cards dealt or placed on the board, in order.</summary>
    Public Function Cards() As PictureBox()
        Return Ui(Function() Board.Controls.OfType(Of PictureBox).Where(Function(p) p.Name <> "pbMonton").OrderBy(Function(p) CInt(p.Name)).ToArray)
    End Function

    ''' <summary>Deals a spread from its menu item, with the effect and centring as given.</summary>
    Public Sub Deal(item As ToolStripMenuItem, Optional effect As Boolean = False, Optional centre As Boolean = False)
        Run(Sub()
                Board.mnuTableroEfecto.Checked = effect
                Board.mnuTiradaCentrarAlCargar.Checked = centre
            End Sub)
        Click(item)
    End Sub

    ''' <summary>Deals Cruz Celta, or the spread given, and turns all its cards over, the reading window off.</summary>
    Public Function FinishedReading(Optional spread As ToolStripMenuItem = Nothing) As PictureBox()
        Start()
        Run(Sub() Board.mnuTableroIntepretacion.Checked = False)
        Deal(If(spread, Board.mnuTiradaCruzCelta))
        Dim dealt = Cards()
        For Each card In dealt
            ClickOn(dealt(0), MouseButtons.Left)
        Next
        Return dealt
    End Function

    Public Function OpenForms() As List(Of Form)
        Try
            Return Application.OpenForms.Cast(Of Form).ToList
        Catch ex As InvalidOperationException
            Return New List(Of Form)
        End Try
    End Function

    ''' <summary>
    ''' Waits until done, answering every dialog that opens meanwhile; a dialog with no answer
    ''' left is closed and fails the test.
    ''' </summary>
    Public Sub Pump(done As Func(Of Boolean), Optional seconds As Integer = 90)
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until done()
            If Date.Now > limit Then Throw New TimeoutException("the program did not finish; open: " & String.Join(", ", OpenForms.Select(Function(f) f.Name & " " & f.Text)) & "; answered: " & String.Join(" / ", Dialogs.Skip(Math.Max(0, Dialogs.Count - 3))) & "; left: " & Answers.Count)
            Answered.RemoveWhere(Function(f) f.IsDisposed OrElse Not f.Visible)
            For Each dialog In OpenForms.Where(Function(f) f.Visible AndAlso Not Answered.Contains(f) AndAlso (f.Modal OrElse f.GetType.Assembly IsNot GetType(Tablero).Assembly))
                AnswerDialog(dialog)
            Next
            Thread.Sleep(50)
        Loop
    End Sub

    Private Sub AnswerDialog(dialog As Form)
        Dim text As String = CStr(dialog.Invoke(Function() DialogText(dialog)))
        If Answers.Count = 0 Then
            dialog.Invoke(Sub() dialog.Close())
            Throw New Exception("unexpected dialog: " & text)
        End If
        Dim reply As Object = Answers.Dequeue
        Dialogs.Add(text)
        If TypeOf reply Is Action(Of Form) Then
            Answered.Add(dialog)
            dialog.BeginInvoke(reply, dialog)
            Exit Sub
        End If
        Dim answer As String = CStr(reply)
        dialog.Invoke(Sub()
                          Dim result As DialogResult = DialogResult.OK
                          If answer.StartsWith("text:") Then
                              Dim box = AllControls(dialog).First(Function(c) c.Visible AndAlso ((TypeOf c Is TextBox AndAlso Not CType(c, TextBox).ReadOnly) OrElse (TypeOf c Is ComboBox AndAlso CType(c, ComboBox).DropDownStyle = ComboBoxStyle.DropDown)))
                              box.Text = answer.Substring(5)
                          Else
                              result = CType([Enum].Parse(GetType(DialogResult), answer), DialogResult)
                          End If
                          Dim button = AllControls(dialog).OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = result AndAlso b.Visible)
                          If button Is Nothing Then button = AllControls(dialog).OfType(Of Button).First(Function(b) {answer, "OK", "Open", "Save"}.Contains(b.Text.Replace("&", "")))
                          button.PerformClick()
                      End Sub)
    End Sub

    Private Function DialogText(dialog As Form) As String
        Dim message = dialog.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim parts As New List(Of String) From {dialog.Text}
        If message IsNot Nothing Then parts.Add(CStr(message.GetValue(dialog)))
        parts.AddRange(AllControls(dialog).OfType(Of Label).Select(Function(l) l.Text))
        Return String.Join(" | ", parts)
    End Function

    Public Function AllControls(parent As Control) As IEnumerable(Of Control)
        Return parent.Controls.Cast(Of Control).SelectMany(Function(c) {c}.Concat(AllControls(c)))
    End Function

    ''' <summary>The last dialog answered.</summary>
    Public Function LastDialog() As String
        Return Dialogs.Last
    End Function

End Module
