' Lets the user choose one back-card image and a set of front-card images, preview them, and save
' them as a new deck table. The back picture box keeps the chosen path in its Tag, and the combo
' box keeps each card as a "name =path" entry. btnSave_Click packs the name, back path, entries
' and definitions checkbox into an ArrayList in fixed positions and hands it to SetSetting.
' SetSetting reads those positions back, encodes each image as PNG bytes, and relies on Tablero to
' check, create and fill the database table before it adds a menu entry. Option Compare Text makes
' every string comparison here case-insensitive.
Option Compare Text

Imports System.IO
Imports System.Text

Public Class Importar

    ''' <summary>
    ''' Takes the font and icon from Tablero and passes the form and its tooltip to
    ''' ChangeLocaleCultureRunTime, so the dialog matches the main window.
    ''' </summary>
    Private Sub Importar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Tablero.ChangeFont(Me.Font)
        Me.Icon = Tablero.Icon
        ChangeLocaleCultureRunTime(Me, Nothing, Me.ToolTip1, True)
    End Sub

    ''' <summary>
    ''' The chosen path ends up in pbBackCard.Tag, which btnSave_Click requires and SetSetting later
    ''' loads as the card with ID 0.
    ''' </summary>
    Private Sub btnBackCard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackCard.Click
        Dim imagen As Bitmap
        Dim OperacionArchivo As New OpenFileDialog()
        Dim numeroArchivos As Integer = 0

        ' Mostramos los archivos graficos de tipo PNG, Bitmap, JPEG o Icono.
        With OperacionArchivo
            .Title = My.Resources.Text.IMPORT_TITLE_BACKCARD
            .Filter = My.Resources.Text.IMPORT_FILTER
            .AddExtension = True
            .Multiselect = False
            ' The dialog result is not read; a cancelled dialog leaves FileNames empty, which the
            ' count check below handles.
            .ShowDialog()
        End With

        Me.Cursor = Cursors.WaitCursor

        ' Si no selecciona ninguno, salimos de la subrutina
        numeroArchivos = OperacionArchivo.FileNames.Count()

        If numeroArchivos = 0 Then
            Me.Cursor = Cursors.Default
            OperacionArchivo.Dispose()
            Exit Sub
        End If

        ' With Multiselect off, this loop runs at most once. The new bitmap is loaded before the
        ' old one is disposed, so an unreadable file leaves the earlier image, Tag and tooltip as
        ' they were.
        For Each sFichero As String In OperacionArchivo.FileNames
            Try
                imagen = New Bitmap(sFichero)
                Me.pbBackCard.Image.Dispose()
                Me.pbBackCard.Image = imagen
                Me.pbBackCard.Tag = sFichero
                Me.ToolTip1.SetToolTip(pbBackCard, sFichero)
            Catch ex As Exception
                MsgBox(String.Format(My.Resources.Text.IMPORT_LOAD_IMAGE_ERROR, ""), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, My.Application.Info.Trademark)
                Tablero.ErrorLog(ex)
                Me.Cursor = Cursors.Default
                OperacionArchivo.Dispose()
                Exit Sub
            End Try
        Next

        OperacionArchivo.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnCards_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCards.Click
        Dim imagen As Bitmap
        Dim OperacionArchivo As New OpenFileDialog
        Dim numeroArchivos As Integer = 0

        ' Mostramos los archivos graficos de tipo PNG, Bitmap, JPEG o Icono.
        With OperacionArchivo
            .Title = My.Resources.Text.IMPORT_TITLE_FRONTCARD
            .Filter = My.Resources.Text.IMPORT_FILTER
            .AddExtension = True
            .Multiselect = True
            .ShowDialog()
        End With

        Me.Cursor = Cursors.WaitCursor

        ' Si no selecciona ninguno, salimos de la subrutina
        numeroArchivos = OperacionArchivo.FileNames.Count()

        If numeroArchivos = 0 Then
            Me.Cursor = Cursors.Default
            OperacionArchivo.Dispose()
            Exit Sub
        End If

        ' Elegimos al menos 22 cartas
        If numeroArchivos < 22 Then
            Me.Cursor = Cursors.Default
            ' Yes keeps the short selection and carries on; No disposes the dialog and leaves the
            ' handler.
            If MsgBox(String.Format(My.Resources.Text.IMPORT_IMAGES_MIN, numeroArchivos.ToString()), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, My.Application.Info.Trademark) = MsgBoxResult.No Then OperacionArchivo.Dispose() : Exit Sub
        End If

        ' Elegimos 78 cartas
        If numeroArchivos > 78 Then
            Me.Cursor = Cursors.Default
            ' With OkOnly, MsgBox returns MsgBoxResult.Ok, which is nonzero, so this If is always
            ' true and any selection above 78 ends the handler.
            If MsgBox(String.Format(My.Resources.Text.IMPORT_IMAGES_MAX, numeroArchivos.ToString()), MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, My.Application.Info.Trademark) Then OperacionArchivo.Dispose() : Exit Sub
        End If

        ' Vaciamos todos los elementos del comboBox
        cmbCartas.Items.Clear()

        ' Each file is previewed in turn, so pbCard ends up showing the last one. Setting
        ' SelectedItem also raises cmbCartas_SelectedIndexChanged, which loads the same file again
        ' and sets the tooltip.
        For Each sFichero As String In OperacionArchivo.FileNames
            Try
                imagen = New Bitmap(sFichero)
                Me.pbCard.Image.Dispose()
                Me.pbCard.Image = imagen
                ' "C:\Cartas\As.png" becomes "As.png =C:\Cartas\As.png". A path with no backslash
                ' gives LastIndexOf -1, and +1 then keeps the whole string as the name.
                Me.cmbCartas.Items.Add(sFichero.Substring(sFichero.LastIndexOf("\") + 1) & " =" & sFichero)
                Me.cmbCartas.SelectedItem = sFichero.Substring(sFichero.LastIndexOf("\") + 1) & " =" & sFichero
            Catch ex As Exception
                ' The loop stops at the first unreadable file, but the entries added before it
                ' stay in the list and btnSave_Click would save them.
                Me.Cursor = Cursors.Default
                MsgBox(String.Format(My.Resources.Text.IMPORT_LOAD_IMAGE_ERROR, ""), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, My.Application.Info.Trademark)
                Tablero.ErrorLog(ex)
                OperacionArchivo.Dispose()
                Exit Sub
            End Try
        Next

        OperacionArchivo.Dispose()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmbCartas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCartas.SelectedIndexChanged
        Me.Cursor = Cursors.WaitCursor
        Dim seleccionado As ComboBox = CType(sender, ComboBox)
        Dim imagen As Bitmap
        Dim sAux As String

        sAux = seleccionado.SelectedItem.ToString()
        ' Keeps the text after the first " =", turning "As.png =C:\Cartas\As.png" into
        ' "C:\Cartas\As.png".
        sAux = sAux.Substring(sAux.IndexOf(" =") + 2)
        Me.ToolTip1.SetToolTip(pbCard, sAux)

        ' If the file can't be read, the old preview stays, while the tooltip already shows the
        ' new path.
        Try
            imagen = New Bitmap(sAux)
            Me.pbCard.Image.Dispose()
            Me.pbCard.Image = imagen
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.Text.IMPORT_LOAD_IMAGE_ERROR, ""), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, My.Application.Info.Trademark)
            Tablero.ErrorLog(ex)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Encodes the image as PNG. SetSetting stores these bytes in the IMAGEN column, whatever the
    ''' source file's format was.
    ''' </summary>
    Friend Function ConvertToByteArray(ByVal imagen As Image) As Byte()
        Dim ms As New MemoryStream
        imagen.Save(ms, Drawing.Imaging.ImageFormat.Png)
        Return ms.ToArray
    End Function

    Friend Function ConvertByteArrayToImage(ByVal imagen() As Byte) As Image
        Try
            ' The stream is left open because Image.FromStream needs it for as long as the image
            ' lives. On failure, the error is shown and logged and the caller gets Nothing.
            Dim ms As New MemoryStream(imagen)
            Return Drawing.Image.FromStream(ms)
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.Text.IMPORT_LOAD_IMAGE_ERROR, ""), MsgBoxStyle.Critical Or MsgBoxStyle.OkOnly, My.Application.Info.Trademark)
            Tablero.ErrorLog(ex)
            Return Nothing
        End Try
    End Function

    Friend Function ArrayToString(ByVal bytes As Byte(), Optional ByVal format As String = Nothing) As String
        ' Produces one character per byte through Chr, so values above 127 depend on the current
        ' code page. An empty array gives String.Empty.
        If bytes.Length = 0 Then
            Return String.Empty
        End If
        Dim builder As New StringBuilder(bytes.Length * 4)
        Dim num As Byte
        For Each num In bytes
            builder.Append(Chr(num))
        Next num
        Return builder.ToString
    End Function

    Friend Function StringToArray(ByVal s As System.String) As Byte()
        Dim bytes As Byte() = Nothing
        ' Under these comparison rules, Nothing also equals "", so both return Nothing rather than
        ' an empty array. ASCII encoding turns any non-ASCII character into '?'.
        If (s = "") Then Return bytes
        bytes = System.Text.Encoding.ASCII.GetBytes(s)
        Return bytes
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' AndAlso binds tighter than OrElse, so the message shows for an empty name or when no
        ' back or no card was chosen (the picture boxes always hold the designer's image).
        If txtBaraja.Text IsNot Nothing AndAlso _
           txtBaraja.Text = "" OrElse _
           cmbCartas.Items.Count = 0 OrElse _
           pbBackCard.Tag Is Nothing Then

            MsgBox(My.Resources.Text.IMPORT_TXT, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, My.Application.Info.Trademark)
            Exit Sub
        End If

        ' The check above guarantees at least one entry. VB array bounds are upper indexes, so
        ' cards(count - 1) has exactly count slots.
        Dim count As Integer = cmbCartas.Items.Count
        Dim cards(count - 1) As String


        For i = 0 To count - 1
            cards(i) = cmbCartas.Items.Item(i).ToString
        Next i

        ' Positions are fixed: name, back-card path, the "name =path" entries, then the checkbox
        ' state.
        Dim ResultSet As New ArrayList
        ResultSet.Add(txtBaraja.Text)
        ResultSet.Add(pbBackCard.Tag)
        ResultSet.Add(cards)
        ResultSet.Add(chkDefaulDefinition.Checked)

        ' The ArrayList is read by position in SetSetting, so the order of the Add calls above
        ' must match it.
        SetSetting("Importar", ResultSet)


    End Sub

    ''' <summary>
    ''' Stores what the form gathered. For "Importar" the values are the deck's name, the back-card
    ''' path (Nothing for the default back), the "name =path" card entries and whether to copy the
    ''' Ludus Triumphorum definitions: they become table [C&lt;NAME&gt;] with the back at ID 0 and
    ''' the cards at ID 1..n, and the deck is added to the Baraja menu.
    ''' </summary>
    Private Sub SetSetting(ByVal Key As String, ByVal Values As ArrayList)

        ' Any other key is ignored and nothing is saved.
        If Key <> "Importar" Then Exit Sub

        ' " Mi Baraja " becomes "MI BARAJA", so the table is named "CMI BARAJA" and differently
        ' cased names map to the same table.
        Dim Nombre As String = Values(0).ToString.Trim.ToUpper
        Dim Baraja As New DataTable("C" & Nombre)
        Dim Definiciones As DataTable = Nothing
        Dim ta As System.Data.OleDb.OleDbDataAdapter = Nothing
        Dim ds As DataSet = Nothing

        If Tablero.IsTableExist(Baraja.TableName) Then
            MsgBox(String.Format(My.Resources.Text.SET_ALREADY_EXIST, Nombre), MsgBoxStyle.Exclamation, My.Application.Info.Trademark)
            Exit Sub
        End If

        Baraja.PrimaryKey = New DataColumn() {Baraja.Columns.Add("ID", GetType(Integer))}
        Baraja.Columns.Add("ARCANO", GetType(String)).MaxLength = 50
        Baraja.Columns.Add("SIGNIFICADO", GetType(String)).MaxLength = 255
        Baraja.Columns.Add("IMAGEN", GetType(Byte()))

        ' Values(3) is the checkbox Boolean. When it is set and the definitions table can't be
        ' read, nothing is created.
        If Values(3) Then
            Definiciones = Tablero.GetDataTable(ta, ds, "SELECT ID, ARCANO, SIGNIFICADO FROM [CLUDUS TRIUMPHORUM]")
            If Definiciones Is Nothing Then Exit Sub
        End If

        ' ID 0 is the back of the cards; the card images follow in the order of the list.
        Dim Imagenes As New List(Of Image)
        Imagenes.Add(IIf(Values(1) Is Nothing, My.Resources.Resources.DEFAULT_, New Bitmap(CStr(Values(1)))))
        For Each Carta As String In Values(2)
            ' Uses the same first-" =" split as cmbCartas_SelectedIndexChanged to recover the path
            ' from the entry.
            Imagenes.Add(New Bitmap(Carta.Substring(Carta.IndexOf(" =") + 2)))
        Next

        For ID As Integer = 0 To Imagenes.Count - 1
            Dim Fila As DataRow = Baraja.NewRow()
            Fila("ID") = ID
            Fila("IMAGEN") = ConvertToByteArray(Imagenes(ID))
            If Definiciones IsNot Nothing Then
                ' Definitions are matched on ID, so the back at ID 0 takes definition 0 and card k
                ' takes definition k. Rows with no match keep DBNull in ARCANO and SIGNIFICADO;
                ' for example, with 22 cards the IDs run from 0 to 22.
                For Each Definicion As DataRow In Definiciones.Select("ID=" & ID)
                    Fila("ARCANO") = Definicion("ARCANO")
                    Fila("SIGNIFICADO") = Definicion("SIGNIFICADO")
                Next
            End If
            Baraja.Rows.Add(Fila)
        Next

        ' OrElse inserts rows only after the table was created. Either failure leaves the menu
        ' untouched and the form open.
        If Not Tablero.SqlCreateTable(Baraja) OrElse Not Tablero.SqlInsertRows(Baraja, Baraja.Rows) Then Exit Sub

        ' The new deck gets its menu entry the way CargarMenu adds one.
        Dim MenuElement As ToolStripMenuItem = Tablero.mnuBaraja.DropDownItems.Add(StrConv(Nombre, VbStrConv.ProperCase), Tablero.mnuBarajaDali.Image)
        MenuElement.CheckOnClick = True
        MenuElement.Tag = MenuElement.Text
        AddHandler MenuElement.Click, AddressOf Tablero.mnuBarajaDefault_Click

        MsgBox(String.Format(My.Resources.Text.IMPORT_SUCCESS, Nombre), MsgBoxStyle.Information, My.Application.Info.Trademark)
        ' The form closes only on success; every earlier exit leaves it open for another attempt.
        Me.Close()

    End Sub

End Class
