Option Compare Text

Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Deployment.Application
Imports System.IO
Imports System.Resources
Imports System.Drawing.Imaging

Partial Public Class Tablero
    Inherits System.Windows.Forms.Form

#Region "Variables Globales"

    ''' <summary>
    ''' Being Shared, CartaActual is one PictureBox for all Tablero instances.
    ''' </summary>
    Public Shared CartaActual As PictureBox = New PictureBox

#End Region

#Region "Controles"

    Public WithEvents ToolTip1 As System.Windows.Forms.ToolTip

#End Region


    ''' <summary>
    ''' Table names starting with "T" are spreads. Under Option Compare Text, a lowercase "t" also
    ''' matches. An empty name gives "" and returns False.
    ''' </summary>
    Protected Friend Function IsSetOfCards(TableName As String)

        If IsNothing(TableName) = True Then Return False
        Return (Mid(TableName, 1, 1) = "T")

    End Function
    Protected Friend Function IsDeckOfCards(TableName As String)

        If IsNothing(TableName) = True Then Return False
        Return (Mid(TableName, 1, 1) = "C")

    End Function
    ''' <summary>
    ''' This is a substring test, so "TCRUZ CELTA 2" also counts as predefined and gets no menu
    ''' entry. An empty value returns False.
    ''' </summary>
    Protected Friend Function IsPredefined(ByVal value As String) As Boolean

        ' REMARKS: Comprueba si cualquiera de los Servicios Predefinidos está
        '          incluido en el valor pasado. Si es así devuelve True y false si no 
        '          es así. Simula el comportamiento de los "Contains" de javascript
        '
        ' PARAMS : value > Valor que obtiene del control
        '                  check. No varía.
        '
        Dim Keys() = {"DALI", "LUDUS TRIUMPHORUM", "CELESTE", "CRUZ CELTA"}
        Dim key As String
        IsPredefined = False
        If value = "" Then Exit Function

        value = value.ToUpper
        For Each key In Keys
            If value.Contains(key.ToUpper) Then
                Return True
            End If
        Next

    End Function

    ''' <summary>
    ''' ta and ds are ByRef and are replaced by new objects, so the caller keeps the adapter and
    ''' dataset that were filled. On failure the result is Nothing and the error is always logged.
    ''' The message box depends on ShowError.
    ''' </summary>
    Protected Friend Function GetDataTable(ByRef ta As OleDbDataAdapter,
                                 ByRef ds As DataSet,
                                 SelectQueryCommand As String,
                                 Optional ConnectionString As String = "",
                                 Optional ShowError As Boolean = True) As DataTable

        ' DESCRIPTION: Función para obtener la tabla solicitada.
        '              Modificado para comunicaciones multilenguaje.
        '
        ' REMARKS:     Empleada para crear la estructura evitando a los desarrolladores
        '              configuraciones en las propiedades de acceso a datos
        '
        '    INPUT:    SelectQueryCommand the SELECT Query command
        '              ConnectionString the connection to the access database
        '              ShowError if true display error message
        '
        '   OUTPUT:    - Datatable, if no error,
        '              - Nothing and the error mesage could be displayed
        '                as MsgBox (Critical) deppending on ShowError parameter
        ' *******************************************************************

        ' Witout this fix obtaining the search without 
        ' display and not active modules generates an invalid 
        ' error conection

        If ConnectionString = "" Then
            ' An empty connection string falls back to LastConnectionString.
            ConnectionString = LastConnectionString
        End If

        Try

            ta = New OleDbDataAdapter(SelectQueryCommand, ConnectionString)
            ds = New DataSet
            ta.Fill(ds)

            ' "Table" is the name Fill gives the first result set when no table name is passed.
            Return ds.Tables("Table")

        Catch ex As Exception

            GetDataTable = Nothing

            If ShowError = True Then

                MsgBox(My.Resources.Text.GET_DATA_TABLE_ERROR,
                       MsgBoxStyle.Critical,
                       My.Application.Info.Trademark
                      )

            End If

            ErrorLog(ex)

        End Try

    End Function

    Protected Friend Sub StatusTextSender(Message As String, Optional ShowNow As Boolean = False)

        ' DESCRIPTION: Debido a que la aplicación está escrita en varios idiomas para simplificar
        '              el código de los programadores y al mismo tiempo podrasobrescribirlo
        '              en otro idioma, solo usamos esta función que envía el mensaje 
        '              a la barra de estado.

        If Message = "" Then Exit Sub

        ' Win 10 Hangs workaround

        My.Application.DoEvents()

        ' The timer is stopped and the label hidden and shown again so each new message restarts
        ' the blink from the visible state.
        tmrParpadeo.Stop()
        lblEstado.Visible = False
        lblEstado.Text = Message
        lblEstado.Visible = True
        ' Refresh paints the text at once, because callers such as the closing handlers go
        ' straight on to slow work.
        lblEstado.Refresh()
        tmrParpadeo.Start()

    End Sub

    Private Sub Tablero_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Dim OriginalFile As String
        Dim BackUpFile As String

        Dim src As String

        ' A failed backup only warns and logs. It does not stop the log upload below.
        Try

            StatusTextSender(My.Resources.Text.FORM_CLOSED_BACKUP, True)

            ' Borramos el archivo de Backup si existe
            ' y salvamos el original (modificado por el programa)

            OriginalFile = GetAppPath() + GetDataBaseName(Nothing)
            ' The backup path swaps the extension by text replacement, so C:\Tarot\Cartas.mdb
            ' becomes C:\Tarot\Cartas.bkp.
            BackUpFile = OriginalFile.Replace(".mdb", ".bkp")

            With My.Computer.FileSystem
                ' CopyFile without the overwrite flag throws when the target exists, so the old
                ' backup has to be deleted first.
                If .FileExists(BackUpFile) Then .DeleteFile(BackUpFile)
                .CopyFile(OriginalFile, BackUpFile)
            End With

        Catch ex As Exception

            MsgBox(My.Resources.Text.FORM_CLOSED_ERROR,
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Trademark
                  )

            ErrorLog(ex)

        End Try

        Try

            ' If Errors found and option send log active
            ' send the information to developeing team

            If Me.mnuSendLog.CheckState = CheckState.Checked And
                       FoundErrors = True AndAlso
                       My.Computer.Network.IsAvailable Then

                StatusTextSender(My.Resources.Text.FORM_CLOSED_SEND_ERRORFILE, True)

                With My.Application.Log

                    src = .DefaultFileLogWriter.FullLogFileName
                    Dim appName As String = .DefaultFileLogWriter.BaseFileName + "_" + GetVersion.ToString.Replace(".", "_")
                    ' The log writer is closed before uploading so its buffered entries are
                    ' flushed and the file is released.
                    .DefaultFileLogWriter.Close()

                    My.Computer.Network.UploadFile(src, "ftp://ftp.logs.example/software/logs/" + appName + ".log", My.Settings.SettingLogUser, My.Settings.SettingLogPassword)

                End With

            End If

        Catch ex As Exception

            ' Upload failures are reported only in the status label and are not written to the
            ' log.
            StatusTextSender("Error al enviar el archivo de información de errores", True)

        End Try

        End

    End Sub

    Private Sub Estado(sender As Object, Optional KeyData As Integer = 0)

        ' sender is late bound and must expose Name. From KeyUp it is the form itself, so only the
        ' KeyData tests can match there.
        Dim item As String = sender.Name

        ' Key Shortcuts Menu options
        ' Interpretation up And down or clic on the menu Interpretación

        If KeyData = (Keys.Alt Or Keys.I) Or item = "mnuTableroIntepretacion" Then

            StatusTextSender(String.Format(My.Resources.Text.STATUS_INTERPRETATION_TEXT,
                                          IIf(mnuTableroIntepretacion.CheckState = CheckState.Checked,
                                          My.Resources.Text.STATUS_ON_TEXT,
                                          My.Resources.Text.STATUS_OFF_TEXT
                                          )
                                         ), True
                            )

            Exit Sub

        ElseIf KeyData = (Keys.Alt Or Keys.N) Or item = "mnuTableroNumero" Then

            StatusTextSender(String.Format(My.Resources.Text.STATUS_CARD_NUMBERS,
                                           IIf(mnuTableroNumero.CheckState = CheckState.Checked,
                                          My.Resources.Text.STATUS_ON_TEXT,
                                          My.Resources.Text.STATUS_OFF_TEXT
                                          )), True
                            )

            Exit Sub


        ElseIf KeyData = (Keys.Alt Or Keys.E) Or item = "mnuTableroEfecto" Then

            StatusTextSender(String.Format("EFECTO {0}",
                                           IIf(mnuTableroEfecto.CheckState = CheckState.Checked,
                                           My.Resources.Text.STATUS_ON_TEXT,
                                           My.Resources.Text.STATUS_OFF_TEXT
                                          )), True
                                )

            Exit Sub

        ElseIf item = "mnuTiradaCentrarAlCargar" Then

            StatusTextSender(String.Format(My.Resources.Text.STATUS_SELF_CENTERED,
                                           IIf(mnuTiradaCentrarAlCargar.CheckState = CheckState.Checked,
                                           My.Resources.Text.STATUS_ON_TEXT,
                                           My.Resources.Text.STATUS_OFF_TEXT
                                          )), False
                                )

            Exit Sub


        End If

        ' This matches any item whose Name contains "mnuTirada", not just one menu entry.
        If item.Contains("mnuTirada") And modo = Mode.Run Then

            StatusTextSender(My.Resources.Text.STATUS_RUN_MODE, True)

            Exit Sub

        ElseIf item.Contains("Diseño") = True Then

            StatusTextSender(My.Resources.Text.STATUS_DESING_MODE, True)

            Exit Sub

        End If

        If modo = Mode.Run And item = "mnuTarotGuardar" Then

            StatusTextSender(My.Resources.Text.STATUS_SAVING, True)

            Exit Sub

        ElseIf modo = Mode.Desing And item = "mnuTarotGuardar" Then

            StatusTextSender(My.Resources.Text.STATUS_NONAME, True)

        End If

    End Sub


    ''' <summary>
    ''' Tables come back as names with a one-letter prefix. The rest of the name becomes the menu
    ''' text in proper case, so "TMI TIRADA" shows as "Mi Tirada".
    ''' </summary>
    Private Sub CargarMenu()

        Dim MenuElement As ToolStripMenuItem
        Dim MenuArray As ArrayList
        Dim item As String
        Dim UnknownTable As Boolean = False

        MenuArray = GetTables("")

        If MenuArray Is Nothing Then

            Exit Sub

        Else

            ' Añade las nuevas barajas y tiradas en el menú

            For Each item In MenuArray

                ' Predefined spreads and decks already exist as fixed menu items, so matching
                ' tables are skipped rather than added twice.
                If IsSetOfCards(item) = True Then

                    ' Comprueba que el nombre no coincida con alguno de los predefinidos
                    ' en tal caso se omite (el nombre de la tirada predefinida no puede cambiarse)

                    If IsPredefined(item) = True Then

                    Else

                        MenuElement = mnuTirada.DropDownItems.Add(StrConv(Mid(item, 2), VbStrConv.ProperCase), mnuTiradaCeleste.Image)
                        MenuElement.CheckOnClick = True
                        ' Tag keeps the displayed text so click handlers can identify the entry.
                        MenuElement.Tag = MenuElement.Text
                        RemoveHandler MenuElement.Click, AddressOf mnuTiradaCeleste_Click
                        ' Every added spread shares the Celeste click handler.
                        AddHandler MenuElement.Click, AddressOf mnuTiradaCeleste_Click

                    End If

                ElseIf IsDeckOfCards(item) = True Then

                    If IsPredefined(item) = True Then

                    Else

                        MenuElement = mnuBaraja.DropDownItems.Add(StrConv(Mid(item, 2), VbStrConv.ProperCase), mnuBarajaDali.Image)
                        MenuElement.Text.ToUpperInvariant()

                        MenuElement.CheckOnClick = True
                        MenuElement.Tag = MenuElement.Text
                        RemoveHandler MenuElement.Click, AddressOf mnuBarajaDefault_Click
                        AddHandler MenuElement.Click, AddressOf mnuBarajaDefault_Click

                    End If

                Else

                    ' Ignoramos la referencia

                    UnknownTable = True

                End If

            Next


            Dim menu As ToolStripMenuItem

            ' Removing before adding keeps a single handler on each language item if CargarMenu
            ' runs more than once. The Español item is left out of the shared handler.
            For Each menu In mnuIdioma.DropDownItems

                If TypeOf menu Is ToolStripMenuItem Then

                    If menu.Text.Contains("Español") = False Then

                        RemoveHandler menu.Click, AddressOf LanguageToolStripMenuItem_Click
                        AddHandler menu.Click, AddressOf LanguageToolStripMenuItem_Click

                    End If

                End If

            Next


            If UnknownTable Then

                MsgBox(My.Resources.Text.LOAD_MENU_ERROR,
                   MsgBoxStyle.Exclamation,
                   My.Application.Info.Trademark
                  )

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the text of the first checked background item, or "" when none is checked.
    ''' Separators are skipped by the type test.
    ''' </summary>
    Private Function GetBackGroundFileName() As String

        Dim menu As Object

        GetBackGroundFileName = ""

        For Each menu In mnuTableroFondo.DropDownItems

            If TypeOf menu Is ToolStripMenuItem Then

                If menu.CheckState = CheckState.Checked Then

                    GetBackGroundFileName = menu.Text

                    Exit For

                End If

            End If

        Next

    End Function


    ''' <summary>
    ''' The edit form is closed and the board cleared before saving, so pressing ALT-F4 while
    ''' editing does not trigger the delete and save prompts. A failed save shows an error but never
    ''' cancels closing.
    ''' </summary>
    Private Sub Tablero_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' DESCRIPTION: Graba las variables del programa antes de cerrarlo.
        '              Los datos se almacenan en el archivo my_settings
        '              Permite cerrar las opciones de edición
        '
        ' If frmTirada is An edition mode open and
        ' The user clic To close the "main window" -> ALT-F4 - the program can't ask
        ' for delete the current spread and ask again for save it. Before close
        ' it we close the edit file.
        ' ******************************************************************************************

        frmTirada.Close()

        ' Borramos el tablero por si hubiese cartas

        BorrarTablero()

        Try

            With My.Settings

                .SettingEfecto = mnuTableroEfecto.Checked
                .SettingNumeros = mnuTableroNumero.Checked
                .SettingInterpretacion = Me.mnuTableroIntepretacion.Checked
                .SettingCentrar = mnuTiradaCentrarAlCargar.Checked
                ' The current deck and background are stored by their text, as shown in the menus.
                .SettingBaraja = BARAJAACTUAL
                .SettingFondo = GetBackGroundFileName()
                .SettingSendLog = mnuSendLog.Checked

                .Save()

            End With

        Catch ex As Exception

            MsgBox(My.Resources.Text.FORM_CLOSING_ERROR, MsgBoxStyle.Critical, My.Application.Info.Trademark)

            ErrorLog(ex)

        End Try

    End Sub

    Friend Sub Tablero_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        ' With no cards dealt, a key press neither selects a card nor updates the status text.
        If ArrayCount(ImgCartas) = 0 Then Exit Sub

        ' The "msgbox" tag swallows exactly one key-up, then clears itself.
        If Me.Tag = "msgbox" Then Me.Tag = "" : Exit Sub

        ' In Run mode, Space and Enter act as a left click on the card at posicion.
        If modo = Mode.Run And (e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter) Then

            If posicion <= ArrayCount(ImgCartas) - 1 Then

                ' The synthetic click carries the cursor position in screen coordinates.
                pbMonton_MouseUp(ImgCartas(posicion), New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 1, Control.MousePosition.X, Control.MousePosition.Y, 0))

            ElseIf IsNothing(ImgCartas) = False Then

                ' Once posicion is past the last index, the card before posicion is used instead.
                pbMonton_MouseUp(ImgCartas(posicion - 1), New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 1, Control.MousePosition.X, Control.MousePosition.Y, 0))

            End If


        End If

        ' The status text is refreshed for every key that reaches this point, not only Space and
        ' Enter.
        Estado(sender, e.KeyData)


    End Sub

End Class
