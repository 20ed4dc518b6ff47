' Handles the board form's menu commands and reading files: picking a deck and reloading its card
' images, picking and remembering a background, switching the interface language, and saving the
' current reading as text, HTML or a delimited .lts file that ReadFileLts parses back. Card images
' and reading texts come from tables named after the current spread (T prefix) and deck (C
' prefix). A card's Tag serves as its zero-based index, and -1 marks the pile. Failures go through
' ErrorLog, which sets FoundErrors and appends to the application log. Option Compare Text makes
' the = and <> string comparisons here, such as the extension checks, ignore case.
Option Compare Text

Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports System.Threading

Partial Public Class Tablero
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the picture for a card box, or Nothing when no box is given; Tag -1 asks for the
    ''' pile image.
    ''' </summary>
    Friend Function GetImageCard(BarName As String, c As Object) As Image
        Dim da As OleDbDataAdapter = Nothing
        Dim ds1 As DataSet = Nothing
        Dim image As Image

        If IsNothing(c) Then
            Return Nothing
        End If


        ' String.Contains is an ordinal .NET call, so these deck-name checks stay case-sensitive
        ' despite Option Compare Text.
        If (BarName.Contains("LUDUS TRIUMPHORUM")) Then
            BarName = "LUDUSTRIUMPHORUM"

        End If

        ' These two decks come from embedded resources named deck plus a two-digit tag, e.g. tag 7
        ' gives "DALI07" and tag 12 gives "DALI12"; the pile is deck plus "MONTON".
        If (BarName.Contains("DALI") Or BarName.Contains("LUDUSTRIUMPHORUM")) Then

            If c.tag = -1 Then
                image = My.Resources.Resources.ResourceManager.GetObject(BarName & "MONTON")
            Else

                image = My.Resources.Resources.ResourceManager.GetObject(BarName & IIf(c.Tag <= 9, "0", "") & c.Tag.ToString())
            End If

        Else

            ' The + binds before &, so the query asks for ID Tag+1: database IDs start at 1 while
            ' tags start at 0, e.g. Tag 4 reads row ID 5.
            Dim tb As DataTable = GetDataTable(da, ds1, "SELECT IMAGEN FROM [C" & BarName & "] WHERE ID=" & c.Tag + 1, "", False)

            ' A failed query or a missing row both fall back to the built-in default picture
            ' rather than leaving the box empty.
            If IsNothing(tb) Then
                image = My.Resources.Resources.DEFAULT_
            Else
                If tb.Rows.Count = 0 Then
                    image = My.Resources.Resources.DEFAULT_
                Else
                    image = Importar.ConvertByteArrayToImage(tb.Rows(0).Item(0))
                End If
            End If
        End If

        Return image
    End Function

    ''' <summary>
    ''' Makes the clicked deck the current one, then repaints the pile and every dealt card with
    ''' that deck's images.
    ''' </summary>
    Friend Sub mnuBarajaDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBarajaDefault.Click

        ' Only one deck item may be checked, so every menu item in the list is cleared before the
        ' sender is checked.
        For Each obj In mnuBaraja.DropDownItems

            If TypeOf obj Is ToolStripMenuItem Then
                obj.CheckState = CheckState.Unchecked
            End If
        Next

        sender.CheckState = CheckState.Checked

        BARAJAACTUAL = sender.tag.ToString.ToUpper

        ' Setting Tag to -1 first makes GetImageCard pick the pile image for this box.
        pbMonton.Tag = -1
        pbMonton.Image = GetImageCard(BARAJAACTUAL, pbMonton)

        pbMonton.Update()

        If ArrayCount(ImgCartas) > 0 Then
            For Each ic In ImgCartas
                If IsNothing(ic) Then
                    Continue For
                End If
                ic.Image = GetImageCard(BARAJAACTUAL, ic)
                ic.Update()
            Next

        End If


        ' Choosing a deck also puts the built-in board background back.
        Me.BackgroundImage = My.Resources.Resources.fondo
        StatusTextSender(My.Resources.Text.STATUS_DECKOFCARD_SELECT & " " & BARAJAACTUAL, True)



    End Sub

    Private Sub AcercadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AcercadeToolStripMenuItem.Click
        AboutTarot.ShowDialog()

    End Sub

    ''' <summary>
    ''' Save As shares the Save handler, so both take the same path.
    ''' </summary>
    Private Sub mnuTarotGuardarComo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTarotGuardarComo.Click

        mnuTarotGuardar_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Shows the demo-version notice instead of printing; several other menu handlers in this class
    ''' do the same.
    ''' </summary>
    Private Sub mnuTarotImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTarotImprimir.Click

        MsgBox(My.Resources.Text.DEMO_VERSION, MsgBoxStyle.Information, My.Application.Info.Trademark)

    End Sub

    Private Sub mnuTarotImpresion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTarotImpresion.Click
        MsgBox(My.Resources.Text.DEMO_VERSION, MsgBoxStyle.Information, My.Application.Info.Trademark)

    End Sub

    Private Sub mnuEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(My.Resources.Text.DEMO_VERSION, MsgBoxStyle.Information, My.Application.Info.Trademark)
    End Sub

    Private Sub mnuAyudaContenido_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAyudaContenido.Click
        MsgBox(My.Resources.Text.DEMO_VERSION, MsgBoxStyle.Information, My.Application.Info.Trademark)
    End Sub

    Private Sub mnuAyudaIndice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAyudaIndice.Click
        MsgBox(My.Resources.Text.DEMO_VERSION, MsgBoxStyle.Information, My.Application.Info.Trademark)
    End Sub

    Private Sub mnuAyudaBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAyudaBuscar.Click
        MsgBox(My.Resources.Text.DEMO_VERSION, MsgBoxStyle.Information, My.Application.Info.Trademark)
    End Sub

    Private Sub mnuTableroFondo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroFondo.Click
        Dim FD As New OpenFileDialog
        Dim index As Integer
        Dim mi As New ToolStripMenuItem

        ' With On Error Resume Next, failures do not throw; the Err.Number check after loading the
        ' bitmap is what catches a bad image file.
        On Error Resume Next
        mnuTablero.HideDropDown()

        FD.Filter = My.Resources.Text.BACKGROUND_FILTER
        FD.CheckFileExists = True
        FD.CheckPathExists = True

        If FD.ShowDialog = DialogResult.OK Then

            Me.BackgroundImage = New Bitmap(FD.FileName)
            If Err.Number <> 0 Then MsgBox(My.Resources.Text.IMPORT_LOAD_IMAGE_ERROR, MsgBoxStyle.Critical, My.Application.Info.Trademark) : Exit Sub

            With Me.mnuTableroFondo



                mi.Text = FD.FileName
                ' The item key comes from the file name, so choosing the same file name again
                ' reuses its entry, with the path just chosen, instead of adding another.
                mi.Name = "mnuFondoTablero" & Path.GetFileName(mi.Text)

                index = .DropDownItems.IndexOfKey(mi.Name)

                If index = -1 Then
                    mi = .DropDownItems.Add(mi.Text)
                    mi.Name = "mnuFondoTablero" & Path.GetFileName(mi.Text)
                    AddHandler mi.Click, AddressOf mnuFondoRestablecer_Click

                Else
                    mi = .DropDownItems(index)
                    mi.Text = FD.FileName
                End If


                ' The list is capped at six entries. Index 0 is the built-in background (see
                ' mnuFondoRestablecer_Click), so the trim drops the entry at index 1, the earliest
                ' file entry still listed.
                If .DropDownItems.Count > 6 Then
                    .DropDownItems.RemoveAt(1)
                End If

            End With

            ' Reuses the item click handler so the chosen file is applied, saved to settings and
            ' checked like a picked history entry.
            mnuFondoRestablecer_Click(mi, e)
        End If

    End Sub

    ''' <summary>
    ''' Applies a background from the history menu. The first item restores the built-in image; any
    ''' other item loads the file path held in its text and stores it in SettingFondo.
    ''' </summary>
    Private Sub mnuFondoRestablecer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFondoEstablecer.Click

        For Each obj In mnuTableroFondo.DropDownItems

            obj.CheckState = CheckState.Unchecked

        Next

        ' The default entry is not saved to settings, so only file backgrounds persist.
        If mnuTableroFondo.DropDownItems.IndexOf(sender) = 0 Then

            Me.BackgroundImage = My.Resources.Resources.fondo

        Else

            Me.BackgroundImage = New Bitmap(sender.Text.ToString)
            My.Settings.SettingFondo = (sender.Text)

        End If

        sender.CheckState = CheckState.Checked

    End Sub

    Private Sub mnuTableroNumero_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroNumero.Click
        Estado(sender, 0)

    End Sub

    Private Sub mnuTableroIntepretacion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroIntepretacion.Click
        Estado(sender, 0)

    End Sub

    ''' <summary>
    ''' Blinks the status label. The static counter keeps its value between ticks: counts 0 to 3
    ''' toggle visibility, 4 to 6 hold it visible, and 7 hides it and stops the timer.
    ''' </summary>
    Private Sub tmrParpadeo_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrParpadeo.Tick
        Static i As Integer = -1

        i += 1
        If i <= 3 Then

            lblEstado.Visible = Not lblEstado.Visible

        ElseIf i <= 6 Then

            lblEstado.Visible = True

        Else
            lblEstado.Visible = False
            ' The reset is to 0, not -1, so on later runs the first tick yields 1 and the label
            ' toggles three times instead of four.
            i = 0
            tmrParpadeo.Stop()
        End If
    End Sub

    Private Sub mnuBarajaImportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBarajaImportar.Click
        Importar.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs a query on the last connection string and returns ColumnName from the last row read. It
    ''' returns Nothing when there are no rows or the query fails, and a failure is also shown and
    ''' logged.
    ''' </summary>
    Private Function DBGetColumnValue(SelectCommand As String, ColumnName As String) As Object
        Dim ds1 As New DataSet
        Dim da As OleDbDataAdapter
        Dim dt As DataTable
        Dim x As Object = Nothing

        Try

            da = New OleDbDataAdapter(SelectCommand, Language.LastConnectionString)

            da.Fill(ds1)

            ' A DataAdapter fills an unnamed table under the default name "Table".
            dt = ds1.Tables("Table")

            For Each dr As DataRow In dt.Rows


                x = dr(ColumnName)

            Next

        Catch ex As Exception
            MsgBox(My.Resources.Text.GET_DATA_TABLE_ERROR, MsgBoxStyle.Critical, My.Application.Info.Trademark)
            ErrorLog(ex)
        End Try

        Return x

    End Function

    ''' <summary>
    ''' Returns the image scaled to width by height as bytes; only the scaled copy is disposed, not
    ''' the caller's image.
    ''' </summary>
    Private Function Redimensionar(ByVal Imagen As Image, ByVal width As Integer, ByVal height As Integer) As Byte()
        Dim rz As Byte()
        Imagen = New Bitmap(Imagen, New Size(width, height))
        rz = Importar.ConvertToByteArray(Imagen)
        Imagen.Dispose()


        Return rz

    End Function

    ''' <summary>
    ''' Centring only happens while the option is checked; horizontal centring runs before vertical.
    ''' </summary>
    Private Sub mnuTiradaCentrarAlCargar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTiradaCentrarAlCargar.Click
        If mnuTiradaCentrarAlCargar.CheckState = CheckState.Checked Then
            mnuTableroCentrarHorizontal_Click(sender, e)
            mnuTableroCentrarVertical_Click(sender, e)
            Estado(sender, 0)
        End If

    End Sub

    Private Sub mnuTarotAbrir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTarotAbrir.Click
        MsgBox(My.Resources.Text.DEMO_VERSION, MsgBoxStyle.Information, My.Application.Info.Trademark)
    End Sub

    ''' <summary>
    ''' Switches the UI culture to the one named in the clicked item's text, then reloads the
    ''' database and the custom menus for that language.
    ''' </summary>
    Private Sub LanguageToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EspañolToolStripMenuItem.Click

        Dim ci As System.Globalization.CultureInfo = Nothing
        Dim CultureName As String
        Dim mn As ToolStripMenuItem = sender
        ' The shared menu's state is captured first so it can be put back on both the success and
        ' the failure path.
        Dim EnableShared As Boolean = mnuShared.Enabled
        mnuIdioma.Enabled = False

        For Each obj As ToolStripMenuItem In mnuIdioma.DropDownItems
            If TypeOf obj Is ToolStripMenuItem Then
                obj.CheckState = CheckState.Unchecked
            End If
        Next

        mn.CheckState = CheckState.Checked

        ' The culture code is the five characters before the last one, e.g. "Español (es-ES)"
        ' gives "es-ES".
        CultureName = mn.Text.Substring(mn.Text.Length - 6, 5)
        ci = New Globalization.CultureInfo(CultureName)
        StatusTextSender(My.Resources.Text.STATUS_CHANGING_CULTURE & " " & ci.ToString, True)
        If Not ChangeLocaleCultureRunTime(Me, ci, ToolTip1, True) Then
            StatusTextSender(My.Resources.Text.STATUS_CHANGED_CULTURE_FAIL, True)
            mnuShared.Enabled = EnableShared
            mnuIdioma.Enabled = True
            Return
        End If

        ' The database is checked only after the culture change succeeds, so a failed switch
        ' leaves the data untouched.
        CheckDataBaseFile(GetDataBaseName(Nothing), True)


        ' ClearMenu must run before CargarMenu so that added spread and deck items are not
        ' duplicated.
        ClearMenu()
        CargarMenu()
        My.Settings.SettingIdioma = CultureName
        StatusTextSender(My.Resources.Text.STATUS_CHANGED_CULTURE & " " & ci.ToString, True)
        mnuIdioma.Enabled = True
        mnuShared.Enabled = EnableShared
    End Sub


    ''' <summary>
    ''' Removes the added spread and deck entries, keeping untagged and predefined ones. Items are
    ''' gathered first and removed afterwards because removing inside For Each would break the
    ''' enumeration.
    ''' </summary>
    Friend Sub ClearMenu()
        Dim remList As New List(Of ToolStripMenuItem)

        For Each obj In mnuTirada.DropDownItems
            If Not TypeOf obj Is ToolStripMenuItem Then
                Continue For
            End If
            If obj.Tag <> "" And Not IsPredefined(obj.tag) Then
                remList.Add(obj)
            End If
        Next
        For Each mit As ToolStripMenuItem In remList
            mnuTirada.DropDownItems.Remove(mit)

        Next
        remList.Clear()

        For Each obj In mnuBaraja.DropDownItems
            If Not TypeOf obj Is ToolStripMenuItem Then
                Continue For
            End If
            If obj.Tag <> "" And Not IsPredefined(obj.tag) Then
                remList.Add(obj)
            End If
        Next
        For Each mit As ToolStripMenuItem In remList
            mnuBaraja.DropDownItems.Remove(mit)

        Next
        remList.Clear()


    End Sub

    Private Sub mnuIdioma_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIdioma.Click


    End Sub

    ''' <summary>
    ''' Returns the per-user application data folder with a trailing backslash ready for a file
    ''' name.
    ''' </summary>
    Private Function GetAppPath() As String
        Return My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\"
    End Function
    ''' <summary>
    ''' When network deployed, the deployment version is reported instead of the assembly version.
    ''' </summary>
    Protected Friend Function GetVersion() As Version
        Dim ver As Version = My.Application.Info.Version
        If My.Application.IsNetworkDeployed Then

            ver = My.Application.Deployment.CurrentVersion
        End If
        GetVersion = ver
    End Function

    ''' <summary>
    ''' Opens the purchase page through the shell's default handler.
    ''' </summary>
    Private Sub BuyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BuyToolStripMenuItem.Click
        Process.Start("https://www.paypal.com/cgi-bin/webscr?cmd=_s-xclick&hosted_button_id=YOUR_BUTTON_ID")
    End Sub

    ''' <summary>
    ''' Writes a reading as text. It starts with the header and an ESC (27). Each card then adds
    ''' five base64 fields, each ended by a unit separator (31). Two ESC characters close the file.
    ''' ReadFileLts and IsDataLts parse this same layout.
    ''' </summary>
    Private Function CreateFileLts(filename As String) As Boolean
        Dim header As String = "Tarot Ludus Triumphorum File" & ChrW(27)
        ' Positions are 1-based in the spread table while ImgCartas is 0-based, hence the i - 1
        ' indexing below.
        Dim itemCount As ULong = 1
        CreateFileLts = False
        Try
            itemCount = ArrayCount(ImgCartas)
            For i As Integer = 1 To itemCount

                header &= Convert.ToBase64String(StringToBytes(DBGetColumnValue("SELECT REPRESENTA FROM [T" & TIRADAACTUAL & "] WHERE POSICION=" & i, "REPRESENTA"))) & ChrW(31)
                header &= Convert.ToBase64String(StringToBytes(DBGetColumnValue("SELECT EXPLICACION FROM [T" & TIRADAACTUAL & "] WHERE POSICION=" & i, "EXPLICACION"))) & ChrW(31)
                ' Each card image is stored resized to 83 by 118 pixels.
                header &= Convert.ToBase64String(Redimensionar(ImgCartas(i - 1).Image, 83, 118)) & ChrW(31)
                ' Card rows use ID Tag+1, the same mapping as GetImageCard.
                header &= Convert.ToBase64String(StringToBytes(DBGetColumnValue("SELECT ARCANO FROM [C" & BARAJAACTUAL & "] WHERE ID=" & ImgCartas(i - 1).Tag + 1, "ARCANO"))) & ChrW(31)
                header &= Convert.ToBase64String(StringToBytes(DBGetColumnValue("SELECT SIGNIFICADO FROM [C" & BARAJAACTUAL & "] WHERE ID=" & ImgCartas(i - 1).Tag + 1, "SIGNIFICADO"))) & ChrW(31)

            Next
            header &= ChrW(27) & ChrW(27)

            ' Passing False overwrites any existing file.
            My.Computer.FileSystem.WriteAllText(filename, header, False)

        Finally
            CreateFileLts = False
        End Try
        CreateFileLts = True

    End Function
    ''' <summary>
    ''' Saves the finished reading by the file's extension: .lts through CreateFileLts, .html as a
    ''' page and any other name as plain text. Each position 1..n holds what it represents and the
    ''' card dealt there. On failure the error is shown and logged and False is returned.
    ''' </summary>
    Friend Function GuardarTiradaComo(fileName As String) As Boolean
        Dim Titulo As String = String.Format(My.Resources.Text.READING_FORM_TITLE, TIRADAACTUAL, BARAJAACTUAL)
        Dim Html As Boolean = (Path.GetExtension(fileName) = ".html")
        Dim Texto As New StringBuilder
        ' H encodes values only for HTML output; IIf evaluates both branches, so the encoding runs
        ' either way but only its result for HTML is used.
        Dim H = Function(value As Object) IIf(Html, Net.WebUtility.HtmlEncode(Convert.ToString(value)), Convert.ToString(value))

        Try
            ' The extension tests ignore case under Option Compare Text, so ".LTS" or ".Html" are
            ' treated the same.
            If Path.GetExtension(fileName) = ".lts" Then Return CreateFileLts(fileName)

            If Html Then
                Texto.AppendLine("<html><head><meta charset=""utf-8""><title>" & H(Titulo) & "</title></head><body>")
                Texto.AppendLine("<h1>" & H(Titulo) & "</h1>")
            Else
                Texto.AppendLine(Titulo)
            End If

            For i As Integer = 1 To ArrayCount(ImgCartas)
                Dim Representa = H(DBGetColumnValue("SELECT REPRESENTA FROM [T" & TIRADAACTUAL & "] WHERE POSICION=" & i, "REPRESENTA"))
                Dim Explicacion = H(DBGetColumnValue("SELECT EXPLICACION FROM [T" & TIRADAACTUAL & "] WHERE POSICION=" & i, "EXPLICACION"))
                Dim Arcano = H(DBGetColumnValue("SELECT ARCANO FROM [C" & BARAJAACTUAL & "] WHERE ID=" & ImgCartas(i - 1).Tag + 1, "ARCANO"))
                Dim Significado = H(DBGetColumnValue("SELECT SIGNIFICADO FROM [C" & BARAJAACTUAL & "] WHERE ID=" & ImgCartas(i - 1).Tag + 1, "SIGNIFICADO"))

                If Html Then
                    Texto.AppendLine(String.Format("<h2>{0}. {1}</h2><p>{2}</p><h3>{3}</h3><p>{4}</p>", i, Representa, Explicacion, Arcano, Significado))
                Else
                    ' With {0} as a line break, position 2 gives a blank line, then "2.
                    ' Represents: Explanation", then "   Arcana: Meaning".
                    Texto.AppendLine(String.Format("{0}{1}. {2}: {3}{0}   {4}: {5}", vbCrLf, i, Representa, Explicacion, Arcano, Significado))
                End If
            Next

            If Html Then Texto.AppendLine("</body></html>")

            My.Computer.FileSystem.WriteAllText(fileName, Texto.ToString, False)
            Return True

        Catch ex As Exception
            MsgBox(My.Resources.Text.SAVING_ERROR, MsgBoxStyle.Critical, My.Application.Info.Trademark)
            ErrorLog(ex)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Nothing and DBNull become an empty byte array, so missing column values still write an empty
    ''' field; UTF-8 matches the decoding in IsDataLts.
    ''' </summary>
    Private Function StringToBytes(str As Object) As Byte()
        If str Is Nothing OrElse IsDBNull(str) Then str = ""
        Return System.Text.Encoding.UTF8.GetBytes(CStr(str))
    End Function

    ''' <summary>
    ''' Handles one decoded field: text of 512 characters or more is shown as an image on the pile,
    ''' shorter text in a message box. The pile image is then reset and False is returned.
    ''' </summary>
    Function ProcessDataLts(buffer As String, xByte As Byte()) As Boolean
        ProcessDataLts = True
        If buffer.Length >= 512 Then
            pbMonton.Image = Importar.ConvertByteArrayToImage(xByte)
        Else
            MsgBox(buffer)
        End If
        pbMonton.Image = My.Resources.Resources.LUDUSTRIUMPHORUMMONTON

        ProcessDataLts = False
    End Function


    ''' <summary>
    ''' Takes the first field of buffer up to the unit separator, base64-decodes it, and returns the
    ''' raw bytes and their UTF-8 text. It also removes that field from buffer. With no separator it
    ''' returns False and leaves everything unchanged.
    ''' </summary>
    Private Function IsDataLts(ByRef buffer As String, ByRef xData As String, ByRef xDataByte As Byte()) As Boolean
        Dim index As Integer = 0
        IsDataLts = False

        index = buffer.IndexOf(ChrW(31))

        If index <> -1 Then

            xData = buffer.Substring(0, index)

            xDataByte = Convert.FromBase64CharArray(xData, 0, xData.Length)
            xData = System.Text.Encoding.UTF8.GetString(xDataByte)

            buffer = buffer.Substring(index + 1)
            IsDataLts = True
        End If
    End Function
    Private Function ReadFileLts(filename As Object) As Boolean
        ' The VB array bound 1024 gives a 1025-byte read buffer.
        Dim fs As FileStream = File.OpenRead(filename)
        Dim filedata(1024) As Byte
        Dim filecontent As String = ""
        Dim data As String = ""
        Dim header As String = "Tarot Ludus Triumphorum File" & ChrW(27)
        Dim xCard As Byte() = Nothing
        ReadFileLts = False

        filecontent = Nothing
        ' Start Reading the file
        While fs.Read(filedata, 0, filedata.Length) > 0

            filecontent &= System.Text.Encoding.UTF8.GetString(filedata)

            ' Once the header arrives, everything up to and including its ESC is dropped, leaving
            ' only the card fields.
            If filecontent.Contains(header) Then
                filecontent = filecontent.Substring(filecontent.IndexOf(ChrW(27)) + 1)
            End If

            ' Reading stops once the first and last ESC sit side by side, which is the closing
            ' pair; while there is no ESC the values are 0 and -1 and reading goes on. Otherwise
            ' at most one field is consumed per chunk.
            If filecontent.IndexOf(ChrW(27)) + 1 = filecontent.LastIndexOf(ChrW(27)) Then
                Exit While
            Else
                If IsDataLts(filecontent, data, xCard) Then
                    ProcessDataLts(data, xCard)
                    data = Nothing
                    xCard = Nothing
                End If
            End If

        End While
        fs.Close()

        ' Cuts the text at the closing ESC so the remaining fields can be drained in the loop
        ' below.
        filecontent = filecontent.Remove(filecontent.IndexOf(ChrW(27)))

        While IsDataLts(filecontent, data, xCard)
            ProcessDataLts(data, xCard)
            data = Nothing
            xCard = Nothing
        End While


        ' Any text left after the last unit separator is handed over as one more field.
        If filecontent.Length > 0 Then
            IsDataLts(filecontent, data, xCard)
            ProcessDataLts(data, xCard)
            data = Nothing
            xCard = Nothing
        End If

        filecontent = Nothing
        ReadFileLts = True
    End Function

    ''' <summary>
    ''' Animates the menu item as a spinner, one of four frames per tick; the static index wraps
    ''' from 3 back to 0.
    ''' </summary>
    Private Sub tmrRun_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrRun.Tick
        Static mnuRunIndex As Int16 = 0
        Dim Chars() As String = {"--", "\", "|", "/"}

        mnuRun.Text = Chars(mnuRunIndex)
        mnuRunIndex += 1

        If mnuRunIndex > Chars.Count - 1 Then
            mnuRunIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Sets FoundErrors and writes a timestamp followed by the exception to the application log,
    ''' appending rather than overwriting.
    ''' </summary>
    Friend Sub ErrorLog(ex As Exception)
        FoundErrors = True
        My.Application.Log.DefaultFileLogWriter.Append = True

        My.Application.Log.WriteEntry(Date.Now.ToString())
        My.Application.Log.WriteException(ex)

    End Sub

    Private Sub mnuSendLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSendLog.Click

        ' Only tells the user whether error-log sending is now on or off, according to the item's
        ' current check state.
        If (mnuSendLog.CheckState = CheckState.Checked) Then

            MsgBox(My.Resources.Text.SEND_ERRORLOG_ON, MsgBoxStyle.Information, My.Application.Info.Trademark)

        Else

            MsgBox(My.Resources.Text.SEND_ERRORLOG_OFF, MsgBoxStyle.Information, My.Application.Info.Trademark)

        End If


    End Sub


End Class
