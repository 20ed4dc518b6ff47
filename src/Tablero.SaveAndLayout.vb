' Handles part of the Tablero board form: saving the current layout, and moving, aligning,
' centring, spacing and redrawing the cards on the board. In design mode a layout is stored as a
' new database table, one row per card, and gets its own menu entry; in reading mode a finished
' reading goes to a file through GuardarTiradaComo. The layout handlers read and move the
' PictureBoxes in ImgCartas and use pbMonton's width or height as the card size. Most animations
' call DoEvents and Sleep between steps, so the form repaints and can handle other input mid-loop.
' Option Compare Text makes string comparisons with = ignore case, including the "pbMonton" and
' empty-name checks.
Option Compare Text

Imports System.Data.OleDb

Partial Public Class Tablero
    Inherits Form

    ''' <summary>
    ''' Returns True only after the table has been created and filled, the menu entry added and the
    ''' layout dialog closed; any earlier failure shows a message and returns False.
    ''' </summary>
    Private Function GuardarTirada(ByRef nombreTirada As String) As Boolean
        ' The name is ByRef, so the caller gets the trimmed, upper-case form, which its success
        ' message then shows.
        nombreTirada = nombreTirada.Trim.ToUpper
        Dim NameTabla As String = "T" & nombreTirada
        Dim pCol As DataColumn
        Dim dataSet As New DataSet
        Dim myTable As DataTable
        Dim myDataRow As DataRow
        Dim resultado As Boolean = False
        Dim adapter As New OleDbDataAdapter

        ' Loading TCELESTE gives the adapter and DataSet used later; if that load fails, nothing
        ' else is attempted.
        myTable = GetDataTable(adapter, dataSet, "SELECT * FROM TCELESTE", "", True)

        If myTable Is Nothing Then
            Return resultado
        End If

        ' A spread name that already exists is refused, so an existing layout is never
        ' overwritten.
        If IsTableExist(NameTabla, "") Then
            MsgBox(String.Format(My.Resources.Text.SET_ALREADY_EXIST, nombreTirada), MsgBoxStyle.Exclamation, My.Application.Info.Trademark)
            Return False
        End If

        ' The schema is built in memory first; SqlCreateTable turns it into the database table.
        myTable = dataSet.Tables.Add()
        myTable.TableName = NameTabla

        ' POSICION is the primary key, so two cards with the same Name would clash.
        pCol = myTable.Columns.Add("POSICION", GetType(Integer))
        pCol.AutoIncrement = True
        myTable.PrimaryKey = New DataColumn() {pCol}

        pCol = myTable.Columns.Add("REPRESENTA", GetType(String))
        pCol.MaxLength = 50
        pCol.AllowDBNull = True
        pCol = myTable.Columns.Add("EXPLICACION", GetType(String))
        pCol.MaxLength = 255
        pCol.AllowDBNull = True
        pCol = myTable.Columns.Add("Y", GetType(Short))
        pCol = myTable.Columns.Add("X", GetType(Short))

        ' If the table cannot be created, no rows are written and no menu item is added.
        If Not SqlCreateTable(myTable) Then
            MsgBox(String.Format(My.Resources.Text.SQL_ERROR_CREATE_TABLE, My.Resources.Text.SAVE_DESING_SET_NAME & " " & nombreTirada), MsgBoxStyle.Critical, My.Application.Info.Trademark)
            Return False
        End If

        ' One row per card, holding the card's current screen position.
        For Each pCarta As PictureBox In ImgCartas

            myDataRow = myTable.NewRow()
            ' The card Name is stored in an Integer column, so card names must be numeric.
            myDataRow("POSICION") = pCarta.Name
            myDataRow("Y") = pCarta.Location.Y
            myDataRow("X") = pCarta.Location.X
            myDataRow("REPRESENTA") = String.Format(My.Resources.Text.SAVE_SET_POSITION_TEXT, pCarta.Name.ToString)
            myDataRow("EXPLICACION") = My.Resources.Text.SAVE_SET_REPRESENT_TEXT

            myTable.Rows.Add(myDataRow)
        Next

        ' Rows are sent to the database with SqlInsertRows; a failure here leaves the table
        ' already created.
        If Not SqlInsertRows(myTable, myTable.Rows) Then
            MsgBox(String.Format(My.Resources.Text.SAVING_ERROR, ""), MsgBoxStyle.Critical, My.Application.Info.Trademark)
            Return False
        End If

        ' An exception here is logged, and False is returned before the new menu item exists.
        Try
            dataSet.AcceptChanges()
            adapter.Update(dataSet, myTable.TableName)
            adapter.Dispose()
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.Text.SQL_ERROR_UPDATE, ""), MsgBoxStyle.Critical, My.Application.Info.Trademark)
            ErrorLog(ex)
            Return False
        End Try

        resultado = True


        ' The menu text is the name in proper case, e.g. "cruz celta" becomes "CRUZ CELTA" and
        ' then "Cruz Celta". The Tag keeps that text, and clicks reuse the handler of the Celtic
        ' spread item.
        Dim menu As ToolStripMenuItem = mnuTirada.DropDownItems.Add(StrConv(nombreTirada, VbStrConv.ProperCase), mnuTiradaCeleste.Image)
        menu.CheckOnClick = True
        menu.Tag = menu.Text
        AddHandler menu.Click, AddressOf mnuTiradaCeleste_Click

        ' ShowDialog blocks, so the caller's success message and board clearing happen only after
        ' frmTirada closes.
        TIRADAACTUAL = nombreTirada
        frmTirada.ShowDialog(Me.Owner)

        Return (resultado)
    End Function

    ''' <summary>
    ''' In design mode this saves the layout as a new spread. Otherwise it saves a completed reading
    ''' to a file chosen by the user.
    ''' </summary>
    Private Sub mnuTarotGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTarotGuardar.Click
        Dim nombreTirada As String = ""

        ' With no cards on the board there is nothing to save in either mode.
        If ArrayCount(ImgCartas) <= 0 Then
            MsgBox(My.Resources.Text.SAVE_NOTHING, MsgBoxStyle.Exclamation, My.Application.Info.Trademark)
            Exit Sub
        End If

        If modo = Mode.Desing Then

            ' InputBox returns an empty string both on Cancel and on an empty entry, so both take
            ' the same branch.
            nombreTirada = InputBox(My.Resources.Text.SAVE_DESING_SET_NAME, My.Resources.Text.SAVE_DESING_TITLE)
            If nombreTirada = "" Then
                Estado(sender, 0)

            Else
                ' The form-level Saved flag records the outcome of the last design save.
                Saved = GuardarTirada(nombreTirada)

                If Saved Then
                    MsgBox(String.Format(My.Resources.Text.SAVE_DESING_SUCCESS, nombreTirada), MsgBoxStyle.Information, My.Application.Info.Trademark)
                    ' The board is cleared only after a successful save.
                    BorrarTablero()
                End If

            End If
        Else

            ' A reading can be saved only once all NUMERODECARTASENLATIRADA cards have been dealt.
            If posicion < NUMERODECARTASENLATIRADA Then
                MsgBox(String.Format(My.Resources.Text.SAVE_RUN_SET_NOT_END, TIRADAACTUAL), MsgBoxStyle.Exclamation, My.Application.Info.Trademark)
            Else

                Dim Save As New SaveFileDialog

                With Save
                    .Title = My.Application.Info.Trademark
                    .OverwritePrompt = True
                    .Filter = My.Resources.Text.SAVE_RUN_FILTER
                    ' The Documents\ProductName folder is created if missing, so the dialog opens
                    ' there.
                    If Not My.Computer.FileSystem.DirectoryExists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & ("\" & My.Application.Info.ProductName)) Then
                        My.Computer.FileSystem.CreateDirectory(My.Computer.FileSystem.SpecialDirectories.MyDocuments & ("\" & My.Application.Info.ProductName))
                    End If
                    .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments & ("\" & My.Application.Info.ProductName)
                    ' Cancel, or a missing file name, leaves without any state change.
                    If (.ShowDialog(Me.Owner) = Windows.Forms.DialogResult.Cancel) Then
                        Exit Sub
                    ElseIf (.FileName Is Nothing) Then
                        Exit Sub
                    End If
                    ' Estado runs before the write, so it happens whether or not GuardarTiradaComo
                    ' succeeds.
                    Estado(sender, 0)
                    If GuardarTiradaComo(.FileName) Then
                        MsgBox(String.Format(My.Resources.Text.SAVE_RUN_SUCCESS, TIRADAACTUAL, .FileName), MsgBoxStyle.Information, My.Application.Info.Trademark)

                        ' String.Contains ignores Option Compare Text, so the name is lowered
                        ' first. Any saved file whose name lacks ".lts" is opened with its
                        ' associated program.
                        If Not .FileName.ToLower.Contains(".lts") Then
                            Process.Start(.FileName)
                        End If
                    End If
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slides pbCarta from (x0,y0) toward (x1,y1) in 25-pixel steps using a midpoint line
    ''' algorithm. Each step pauses 10 ms, and the last step always places the card exactly on
    ''' (x1,y1).
    ''' </summary>
    Private Sub Bresenham(ByVal pCarta As PictureBox, ByVal x0 As Integer, ByVal y0 As Integer, ByVal x1 As Integer, ByVal y1 As Integer)

        Dim sx As Integer
        Dim sy As Integer
        Dim dX As Integer
        Dim dY As Integer
        Dim err As Integer
        Dim incE As Integer
        Dim incNE As Integer
        Dim x As Integer
        Dim y As Integer
        Dim resolucionHorizontal As Integer = 25
        Dim resolucionVertical As Integer = 25

        ' EFECTOMOVIMIENTO stays True for the whole animation and is cleared at the very end.
        EFECTOMOVIMIENTO = True

        dX = x1 - x0
        dY = y1 - y0

        ' sx and sy are step sizes with a sign, not unit steps; each move shifts the card 25
        ' pixels.
        If dY < 0 Then
            sy = -resolucionVertical
            dY = -dY / resolucionVertical
        Else
            sy = resolucionVertical
        End If

        ' Only a non-negative dX enters the stepped animation; with dX < 0, control goes straight
        ' to the final placement.
        If dX < 0 Then
            sx = -resolucionHorizontal
            dX = -dX / resolucionHorizontal
        Else
            sx = resolucionHorizontal

            x = x0
            y = y0

            pCarta.Location = New Point(x, y)
            My.Application.DoEvents()
            Threading.Thread.Sleep(10)

            ' Mostly horizontal: x advances every step and y only when err is not negative.
            ' Example from (0,0) to (100,50): err=0, incE=100, incNE=-100. The card visits
            ' (25,25), (50,25), (75,50) and (100,50).
            If (dX > dY) Then '-- Is more horizontal than vertical
                err = 2 * dY - dX
                incE = 2 * dY
                incNE = 2 * (dY - dX)

                While x < x1
                    x = x + sx
                    If err < 0 Then
                        err = err + incE
                    Else
                        y = y + sy
                        err = err + incNE
                    End If
                    pCarta.Location = New Point(x, y)
                    My.Application.DoEvents()
                    Threading.Thread.Sleep(10)
                End While
            Else

                err = 2 * dX - dY
                incE = 2 * dX
                incNE = 2 * (dX - dY)

                ' Multiplying by Math.Sign(sy) makes the remaining distance positive whether the
                ' card moves up or down.
                While (y1 - y) * Math.Sign(sy) > 1
                    y = y + sy
                    If err < 0 Then
                        err = err + incE
                    Else
                        x = x + sx
                        err = err + incNE
                    End If
                    pCarta.Location = New Point(x, y)
                    My.Application.DoEvents()
                    Threading.Thread.Sleep(10)
                End While

            End If
        End If

        ' Steps can overshoot the target by up to 24 pixels, so the exact end point is set here.
        pCarta.Location = New Point(x1, y1)

        My.Application.DoEvents()
        Threading.Thread.Sleep(10)
        EFECTOMOVIMIENTO = False
    End Sub

    ''' <summary>
    ''' Refresh repaints the board at once when the numbering option changes.
    ''' </summary>
    Private Sub mnuTableroNumero_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroNumero.CheckStateChanged
        Refresh()
    End Sub

    Private Sub mnuTableroEfecto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroEfecto.Click
        Estado(sender, 0)
    End Sub

    Private Sub pbMonton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbMonton.Click
        ' With Option Compare Text this name test ignores case; clicks on the deck pile do not
        ' change the z-order.
        If sender.Name = "pbMonton" Then
            Exit Sub
        End If

        sender.BringToFront()
    End Sub

    ''' <summary>
    ''' Swaps two values through untyped (Object) locals, so it works for any element type.
    ''' </summary>
    Private Sub Interchange(ByRef val1, ByRef val2)
        Dim temp
        temp = val1
        val1 = val2
        val2 = temp
    End Sub

    ''' <summary>
    ''' Shifts all cards by one horizontal offset so the group is centred on the form, keeping their
    ''' relative spacing. Example: form width 800, card width 100, X values 50 to 350: start =
    ''' (800-100-300)/2 = 200, so every card moves by 150.
    ''' </summary>
    Private Sub mnuTableroCentrarHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroCentrarHorizontal.Click
        Dim MovimientoX As Integer = 0
        Dim i As Integer
        Dim ii As Integer
        Dim CoordenadaXmin As Integer = Integer.MaxValue
        Dim CoordenadaXmax As Integer = Integer.MinValue
        Dim AnchoMaximoCartas As Integer = 0
        Dim PosicionInicialCarta As Integer = 0
        Dim PosicionCartaArray As Integer = -1

        If ArrayCount(ImgCartas) = 0 Then
            Exit Sub
        End If

        ii = ArrayCount(ImgCartas) - 1

        '-- Buscamos los datos minimo y maximo y la posicion coordenada en el array de la posicion inicial: es la carta mas a la izquierda.
        For i = 0 To ii
            If ImgCartas(i).Location.X < CoordenadaXmin Then
                CoordenadaXmin = ImgCartas(i).Location.X
                PosicionCartaArray = i
            End If

            CoordenadaXmax = Math.Max(ImgCartas(i).Location.X, CoordenadaXmax)
        Next

        '-- El ancho de la cara mas a la derecha al estar en el centro la dejamos a la izquierda.
        AnchoMaximoCartas = pbMonton.Width
        ' The card width is taken off so the rightmost card's full width fits. The Double quotient
        ' is rounded when stored in an Integer.
        PosicionInicialCarta = (Me.Width - AnchoMaximoCartas - (CoordenadaXmax - CoordenadaXmin)) / 2

        MovimientoX = PosicionInicialCarta - ImgCartas(PosicionCartaArray).Location.X

        For i = 0 To ii
            PosicionInicialCarta = ImgCartas(i).Location.X + MovimientoX
            ImgCartas(i).Location = New Point(PosicionInicialCarta, ImgCartas(i).Location.Y)
        Next

    End Sub

    ''' <summary>
    ''' Same procedure as horizontal centring, applied to Y and the form height.
    ''' </summary>
    Private Sub mnuTableroCentrarVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroCentrarVertical.Click
        Dim MovimientoY As Integer = 0
        Dim i As Integer
        Dim ii As Integer
        Dim CoordenadaYmin As Integer = Integer.MaxValue
        Dim CoordenadaYmax As Integer = 0
        Dim PosicionInicialCarta As Integer = 0
        Dim PosicionCartaArray As Integer = -1
        Dim AlturaMaximaCartas As Integer

        If ArrayCount(ImgCartas) = 0 Then
            Exit Sub
        End If

        ii = ArrayCount(ImgCartas) - 1

        '-- Buscamos los datos minimo y maximo y la posicion coordenada en el array de la posicion inicial: es la carta mas arriba.
        For i = 0 To ii

            If ImgCartas(i).Location.Y < CoordenadaYmin Then
                CoordenadaYmin = ImgCartas(i).Location.Y
                PosicionCartaArray = i
            End If

            CoordenadaYmax = Math.Max(ImgCartas(i).Location.Y, CoordenadaYmax)

        Next

        '-- El alto de la carta mas abajo al estar en el centro la dejamos en la parte superior.
        AlturaMaximaCartas = pbMonton.Height
        ' Example: height 600, card height 150, Y from 100 to 250: start = (600-150-150)/2 = 150,
        ' so every card moves down by 50.
        PosicionInicialCarta = (Me.Height - AlturaMaximaCartas - (CoordenadaYmax - CoordenadaYmin)) / 2
        MovimientoY = PosicionInicialCarta - ImgCartas(PosicionCartaArray).Location.Y

        For i = 0 To ii
            PosicionInicialCarta = ImgCartas(i).Location.Y + MovimientoY
            ImgCartas(i).Location = New Point(ImgCartas(i).Location.X, PosicionInicialCarta)
        Next

    End Sub

    ''' <summary>
    ''' Snaps the selected card's Y to the nearest card row above it, or to the topmost row if none
    ''' is higher.
    ''' </summary>
    Private Sub mnuTableroAlinearVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroAlinearVertical.Click
        Dim PosicionY As Integer = 0
        Dim i As Integer
        Dim ii As Integer
        Dim PSuperior As Integer = 0
        Dim PInferior As Integer = Integer.MaxValue

        If IsNothing(CartaActual) Then
            Exit Sub
        End If

        '-- El monton no se alinea
        If CartaActual.Name = "pbMonton" Then
            Exit Sub
        End If

        ' The selected card's Name is its 1-based index into ImgCartas.
        PosicionY = ImgCartas(CartaActual.Name - 1).Location.Y

        ii = ArrayCount(ImgCartas) - 1

        For i = 0 To ii
            PInferior = Math.Min(ImgCartas(i).Location.Y, PInferior)
            If ImgCartas(i).Location.Y < PosicionY Then
                If PSuperior < ImgCartas(i).Location.Y Then
                    PSuperior = ImgCartas(i).Location.Y
                End If
            End If
        Next

        ' PInferior holds the smallest Y. Example: other cards at Y=100 and 220, selected at 250:
        ' PSuperior=220, so the card moves to 220. If the selected card is topmost at 100,
        ' PSuperior stays 0 and the Max keeps it at 100.
        PSuperior = Math.Max(PSuperior, PInferior)
        CartaActual.Location = New Point(CartaActual.Location.X, PSuperior)

    End Sub

    ''' <summary>
    ''' Horizontal twin of the vertical alignment: the card snaps to the nearest card X to its left,
    ''' or to the leftmost X if none is further left.
    ''' </summary>
    Private Sub mnuTableroAlinearHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroAlinearHorizontal.Click
        Dim PosicionX As Integer = 0
        Dim i As Integer
        Dim ii As Integer

        Dim PIzquierda As Integer = 0
        Dim PDerecha As Integer = Integer.MaxValue

        If IsNothing(CartaActual) Then
            Exit Sub
        End If

        '-- El monton no se alinea
        If CartaActual.Name = "pbMonton" Then
            Exit Sub
        End If

        PosicionX = ImgCartas(CartaActual.Name - 1).Location.X

        ii = ArrayCount(ImgCartas) - 1
        For i = 0 To ii

            PDerecha = Math.Min(ImgCartas(i).Location.X, PDerecha)

            If ImgCartas(i).Location.X < PosicionX Then

                If PIzquierda < ImgCartas(i).Location.X Then
                    PIzquierda = ImgCartas(i).Location.X
                End If

            End If
        Next

        PIzquierda = Math.Max(PIzquierda, PDerecha)
        CartaActual.Location = New Point(PIzquierda, CartaActual.Location.Y)

    End Sub

    ''' <summary>
    ''' Applies both alignments to the selected card, then raises it above overlapping cards. Both
    ''' handlers ignore sender.
    ''' </summary>
    Private Sub mnuCartaAlinear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCartaAlinear.Click

        mnuTableroAlinearHorizontal_Click(CartaActual, e)
        mnuTableroAlinearVertical_Click(CartaActual, e)
        CartaActual.BringToFront()

    End Sub

    ''' <summary>
    ''' Moves every card one card width to the left, last card first. If a card would go past the
    ''' left edge, the whole layout is shifted only as far as that card's X reaching 0.
    ''' </summary>
    Private Sub mnuTableroMoverIzquierda_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroMoverIzquierda.Click
        Dim CoordenadaX As Integer = 0
        Dim i As Integer
        Dim ii As Integer
        Dim iii As Integer
        ' Snapshot of the positions before any move; the edge case rebuilds positions from it.
        Dim MatrizCoordenadas(ArrayCount(ImgCartas) - 1, 1) As Integer

        '-- Deshabilitamos el boton para que no se pueda ejecutar dos veces
        mnuTableroMoverIzquierda.Enabled = False

        iii = ArrayCount(ImgCartas) - 1

        '-- Almacenamos la posicion de todas las cartas antes del movimiento
        For i = 0 To iii
            MatrizCoordenadas(i, 0) = ImgCartas(i).Location.X
            MatrizCoordenadas(i, 1) = ImgCartas(i).Location.Y

            ' With the effect option unchecked, cards are hidden one by one during the move and
            ' shown again afterwards.
            If mnuTableroEfecto.CheckState = CheckState.Unchecked Then
                ImgCartas(i).Visible = False
                My.Application.DoEvents()
                Threading.Thread.Sleep(50)
            End If

        Next

        '-- Hacemos el movimiento
        For ii = iii To 0 Step -1
            CoordenadaX = ImgCartas(ii).Location.X - pbMonton.Width

            If CoordenadaX < 0 Then
                CoordenadaX = 0
                For i = 0 To iii
                    CoordenadaX = MatrizCoordenadas(i, 0) - MatrizCoordenadas(ii, 0)
                    ImgCartas(i).Location = New Point(CoordenadaX, ImgCartas(i).Location.Y)
                    My.Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Next
                Exit For
            End If

            ImgCartas(ii).Location = New Point(CoordenadaX, ImgCartas(ii).Location.Y)
            My.Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next

        ' Cards are shown again from last to first, in the same order as the move.
        For iii = iii To 0 Step -1
            If mnuTableroEfecto.CheckState = CheckState.Unchecked Then
                ImgCartas(iii).Visible = True
                My.Application.DoEvents()
                Threading.Thread.Sleep(50)
            End If
        Next

        '-- Habilitamos el boton
        mnuTableroMoverIzquierda.Enabled = True

    End Sub

    ''' <summary>
    ''' Moves every card one card width to the right, unless some card would then have less than one
    ''' card width of room before the form's right edge.
    ''' </summary>
    Private Sub mnuTableroMoverDerecha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTableroMoverDerecha.Click
        Dim CoordenadaX As Integer = 0
        Dim i As Integer
        Dim ii As Integer
        Dim iii As Integer
        Dim MatrizCoordenadas(ArrayCount(ImgCartas) - 1, 1) As Integer
        Dim SinEspacio As Boolean = False

        iii = ArrayCount(ImgCartas) - 1

        '-- Deshabilitamos el boton para que no se pueda ejecutar dos veces
        mnuTableroMoverDerecha.Enabled = False

        '-- Almacenamos la posicion de todas las cartas antes del movimiento
        i = 0
        For i = 0 To iii
            MatrizCoordenadas(i, 0) = ImgCartas(i).Location.X
            MatrizCoordenadas(i, 1) = ImgCartas(i).Location.Y

            If mnuTableroEfecto.CheckState = CheckState.Unchecked Then
                ImgCartas(i).Visible = False '-- Oculta la carta
                My.Application.DoEvents()
                Threading.Thread.Sleep(50)
            End If

        Next

        '-- Verificamos si hay espacio para colocar todas las cartas.

        i = iii

        ' A card counts as out of room when its X after the move, plus one card width, would reach
        ' the form width.
        For i = iii To 0 Step -1
            CoordenadaX = ImgCartas(i).Location.X + pbMonton.Width

            If CoordenadaX + pbMonton.Width >= Me.Width Then
                SinEspacio = True
                Exit For
            End If

        Next

        If SinEspacio Then

            For ii = iii To 0 Step 1
                CoordenadaX = ImgCartas(i).Location.X - MatrizCoordenadas(i, 0) - MatrizCoordenadas(ii, 0)
                ImgCartas(ii).Location = New Point(CoordenadaX, ImgCartas(ii).Location.Y)
                My.Application.DoEvents()
                Threading.Thread.Sleep(50)
            Next

        Else

            ' There is enough room, so each card moves right by exactly one card width, last card
            ' first.
            For i = iii To 0 Step -1
                CoordenadaX = ImgCartas(i).Location.X + pbMonton.Width
                ImgCartas(i).Location = New Point(CoordenadaX, ImgCartas(i).Location.Y)
                My.Application.DoEvents()
                Threading.Thread.Sleep(50)
            Next

        End If

        ' Restores visibility if the cards were hidden for the move.
        For i = iii To 0 Step -1
            If mnuTableroEfecto.CheckState = CheckState.Unchecked Then
                ImgCartas(i).Visible = True
                My.Application.DoEvents()
                Threading.Thread.Sleep(50)
            End If
        Next

        '-- Habilitamos el boton
        mnuTableroMoverDerecha.Enabled = True

    End Sub

    ''' <summary>
    ''' Spreads the cards evenly across the form width, ordered by their current X, without changing
    ''' their Y.
    ''' </summary>
    Private Sub IgualarEspacioHorizontal()
        Dim PosicionX As Integer
        Dim i As Integer, ini As Integer
        Dim ii As Integer
        Dim j As Integer
        Dim VectorImagen As Array
        Dim Separacion As Integer = 0

        PosicionX = 0
        ini = 0
        Separacion = 0

        If IsNothing(ImgCartas) Then
            Exit Sub
        End If

        ' Array.Clone is a shallow copy: sorting reorders the copy only, but moving its elements
        ' moves the same PictureBoxes. The order of ImgCartas is unchanged.
        VectorImagen = ImgCartas.Clone

        ii = ArrayCount(ImgCartas)

        '--Ordenamos por X
        For i = 0 To ii - 1
            ' Simple exchange sort on X; after pass i, slot i holds the smallest remaining X.
            For j = i To ii - 1
                If VectorImagen(j).Location.X < VectorImagen(i).Location.X Then
                    Interchange(VectorImagen(j), VectorImagen(i))
                End If
            Next
        Next

        '-- La separacion entre cartas sera uniforme y teniendo en cuenta el ancho de la baraja
        Separacion = CInt((Me.Width - pbMonton.Width * ii) / (ii + 1))

        '-- Ahora nos metemos con el movimiento
        PosicionX = Separacion
        ' Example: width 800, card width 100, 3 cards: gap = (800-300)/4 = 125, so X = 125, 350,
        ' 575, leaving a 125-pixel margin on the right as well.
        For i = 0 To ii - 1
            VectorImagen(i).Location = New Point(PosicionX, VectorImagen(i).Location.Y)
            PosicionX = PosicionX + pbMonton.Width + Separacion
        Next

    End Sub

    ''' <summary>
    ''' Changes visibility card by card with a 50 ms pause, so cards appear or disappear one after
    ''' another.
    ''' </summary>
    Private Sub MostrarCartas(ByVal mostrar As Boolean)
        Dim CartaAMostrar As PictureBox
        For Each CartaAMostrar In ImgCartas
            CartaAMostrar.Visible = mostrar
            My.Application.DoEvents()
            Threading.Thread.Sleep(50)
        Next
    End Sub

    ''' <summary>
    ''' Reads everything from sender, so any deck menu item wired to this handler selects its own
    ''' deck.
    ''' </summary>
    Private Sub mnuBarajaDali_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBarajaDali.Click
        Dim item As Object
        Dim img As PictureBox

        ' Only ToolStripMenuItem entries are unchecked, so separators or other items in the menu
        ' are skipped.
        For Each item In mnuBaraja.DropDownItems
            If TypeOf (item) Is ToolStripMenuItem Then
                item.CheckState = CheckState.Unchecked
            End If
        Next

        sender.CheckState = CheckState.Checked

        ' The deck name comes from the item's Tag in upper case and is used by GetImageCard for
        ' every image below.
        BARAJAACTUAL = sender.tag.ToString.ToUpper

        ' The pile's Tag is set to -1 before GetImageCard, which receives the control itself.
        pbMonton.Tag = -1
        pbMonton.Image = GetImageCard(BARAJAACTUAL, pbMonton)
        pbMonton.Update()

        ' Cards already on the board are redrawn with the new deck; Nothing entries are skipped.
        If ArrayCount(ImgCartas) > 0 Then
            For Each img In ImgCartas
                If IsNothing(img) Then
                    Continue For
                End If

                img.Image = GetImageCard(BARAJAACTUAL, img)
                img.Update()
            Next
        End If

        StatusTextSender(My.Resources.Text.STATUS_DECKOFCARD_SELECT & " " & BARAJAACTUAL, True)

    End Sub

End Class
