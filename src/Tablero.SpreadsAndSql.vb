' Runs the tarot board's menu actions and its database work over OleDb. Loading a spread reads the
' table named "T" plus the spread name, creates one PictureBox per row, and moves each card from
' the pile to the row's X and Y. Design mode, deleting a card and leaving the form all read and
' update the shared state in modo, Saved, posicion and ImgCartas. The SQL helpers build CREATE
' TABLE and parameterised INSERT text from a DataTable's columns and list tables through the OleDb
' schema. Option Compare Text makes every = and <> between strings here case-insensitive, but
' String.Contains is unaffected.
Option Compare Text

Imports System.Data.OleDb

Partial Public Class Tablero
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation before quitting only when work would be lost: in design mode if
    ''' unsaved cards are on the board, and in run mode if a reading is partly dealt.
    ''' </summary>
    Private Sub mnuTarotSalir_Click(sender As Object, e As EventArgs) Handles mnuTarotSalir.Click
        If Me.modo = Mode.Desing Then
            If ArrayCount(ImgCartas) > 0 And Not Saved Then
                If MsgBox(My.Resources.Text.EXIT_DESIGN_NOT_SAVED, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Trademark) = MsgBoxResult.No Then Return
            End If
        Else
            ' For a spread of 5 cards, posicion values 1 to 4 show the prompt, while 0 or 5 quit
            ' without asking.
            If posicion >= 1 And posicion < NUMERODECARTASENLATIRADA Then
                If MsgBox(String.Format(My.Resources.Text.EXIT_SET_NOT_END, TIRADAACTUAL), MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Trademark) = MsgBoxResult.No Then Return
            End If
        End If

        ' End stops the whole application right after the form closes, so nothing after this
        ' handler runs.
        Me.Close()
        End
    End Sub
 
    ''' <summary>
    ''' Returns the number of cards placed, or -1 when the table cannot be read or the bound rows
    ''' run out. For example, the name " celeste " becomes "CELESTE", and the table read is
    ''' [TCELESTE].
    ''' </summary>
    Private Function CargarTirada(ByVal nombreTirada As String) As Integer
        Dim NOMBRETABLA As String = ""

        Dim RowsCount As Integer = 0
        Dim X As Integer, Y As Integer

        Me.modo = Mode.Run

        ' While the animation is on, the spread menu stays disabled so a second spread cannot
        ' start loading in the middle. It is turned back on before the normal return and when the
        ' table read fails.
        If Me.mnuTableroEfecto.CheckState = CheckState.Checked Then
            mnuTirada.Enabled = False
        End If
        Me.BorrarTablero()

        nombreTirada = nombreTirada.Trim.ToUpper
        NOMBRETABLA = "T" & nombreTirada

        Me.Text = String.Format(My.Application.Info.AssemblyName & " - " & My.Application.Info.Trademark & " - " & My.Resources.Text.LOAD_APP_TITLEADD, nombreTirada)
        Me.lblPosiciones.Visible = False
        mnuYX.Visible = False

        ' Repaints now so the cleared board and the new title show before the query and any
        ' animation.
        Me.Refresh()

        Dim data As DataTable = GetDataTable(ta, ds, "SELECT * FROM [" & NOMBRETABLA & "]", "", True)
        If data Is Nothing Then
            mnuTirada.Enabled = True
            Return -1
        End If

        Dim COL As DataRow

        ' TAMAÑO DEL ARRAY DE IMAGENES
        Me.BindingSource.DataSource = data
        ' Rows are then read through BindingSource.Current and MoveNext, so the binding must be
        ' reset and placed on the first row before the loop.
        Me.BindingSource.ResetBindings(False)
        Me.BindingSource.MoveFirst()

        ' RowsCount is the last index. With 3 rows the array holds indices 0 to 2 and the function
        ' returns 3. With an empty table the array is empty, the loop is skipped and the result is
        ' 0.
        RowsCount = data.Rows.Count - 1
        ReDim Me.ImgCartas(RowsCount)

        ' RECORRER EL DATASET DEL ARRAY
        For intC As Int16 = 0 To RowsCount
            ' A missing current row ends the load with -1, the same code used for an unreadable
            ' table.
            If Me.BindingSource.Current Is Nothing Then Return -1
            COL = CType(Me.BindingSource.Current, DataRowView).Row

            ' CREAR LA IMAGEN Y ASIGAR ALGUNAS PROPIEDADES
            Me.ImgCartas(intC) = New PictureBox

            With Me.ImgCartas(intC)
                ' The 1-based position is stored as the control name, and mnuEliminar turns it
                ' back into an array index.
                .Name = (intC + 1).ToString
                .Height = Me.pbMonton.Height
                .Width = Me.pbMonton.Width

                .SizeMode = PictureBoxSizeMode.StretchImage
                .BackColor = Color.Transparent
                .Anchor = AnchorStyles.None
                .Tag = -1

                ' BUSCA LA IMAGEN EN EL DIRECTORIO Y CARGA SU BARAJA/IMAGEN
                .Image = Me.GetImageCard(BARAJAACTUAL, Me.ImgCartas(intC))

                ' CREAR EVENTOS
                AddHandler .MouseDown, AddressOf pbMonton_MouseDown
                ' Each card shares the pile's mouse and paint handlers, so dragging and drawing
                ' behave the same for every card.
                AddHandler .MouseMove, AddressOf pbMonton_MouseMove
                AddHandler .Paint, AddressOf pbMonton_Paint
                AddHandler .MouseUp, AddressOf pbMonton_MouseUp

                ' The spread table must have X and Y columns, which give the card's final position
                ' on the form.
                X = COL("X")
                Y = COL("Y")

                ' LA EXTRAE DEL MONTÓN
                .Location = New Point(Me.pbMonton.Location.X, Me.pbMonton.Location.Y)
                .Visible = True

                ' AÑADE LA IMAGEN AL FORMULARIO
                Me.Controls.Add(Me.ImgCartas(intC))

                ' LA DUPLICA AL FRENTE
                Me.ImgCartas(intC).BringToFront()

                ' MUESTRA EL EFECTO
                If Me.mnuTableroEfecto.CheckState = CheckState.Checked Then
                    ' Bresenham is given the pile's location as the start and the stored point as
                    ' the end. Without the effect, the card jumps straight to the stored point.
                    Me.Bresenham(Me.ImgCartas(intC), Me.pbMonton.Location.X, Me.pbMonton.Location.Y, X, Y)
                Else
                    Me.ImgCartas(intC).Location = New Point(X, Y)
                End If

                If Not (Me.ImgCartas Is Nothing) Then
                    ' The tooltip shows the card's place in the spread, for example card 2 of 3.
                    ToolTip1.SetToolTip(Me.ImgCartas(intC), String.Format(My.Resources.Text.LOAD_SET_TOOLTIP_TEXT, (intC + 1).ToString(), (RowsCount + 1).ToString()))
                End If
            End With

            ' SIGUIENTE REGISTRO O IMAGEN DE CARTA
            Me.BindingSource.MoveNext()

        Next intC

        mnuTirada.Enabled = True
        Return RowsCount + 1

    End Function

    ''' <summary>
    ''' The clicked item's Tag holds the spread name. The result from CargarTirada picks the
    ''' outcome: 0 means the table had no rows, -1 means loading failed, and any other count marks
    ''' this item as the current spread.
    ''' </summary>
    Private Sub mnuTiradaCeleste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTiradaCeleste.Click

        If modo = Mode.Desing Then
            If ArrayCount(ImgCartas) > 0 And Not Saved Then
                If MsgBox(My.Resources.Text.CHANGE_MODE, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Trademark) = MsgBoxResult.No Then Return
            End If
        End If

        Me.Focus()

        Me.TIRADAACTUAL = sender.Tag.ToString
        Me.NUMERODECARTASENLATIRADA = CargarTirada(Me.TIRADAACTUAL)

        Me.mnuShared.Enabled = True

        Select Case Me.NUMERODECARTASENLATIRADA
            Case 0
                ' DEBERIA DE EJECUTARSE NUNCA
                MsgBox(String.Format(My.Resources.Text.LOAD_SET_ERROR, TIRADAACTUAL), MsgBoxStyle.Critical, My.Application.Info.Trademark)
            Case -1
                ' HA DADO ERROR
            Case Else
                ' DESMARCAR TODODS LOS ELEMENTOS
                Dim item As Object
                For Each item In mnuTirada.DropDownItems
                    If (TypeOf item Is ToolStripMenuItem) Then
                        ' Only items with a Tag are spread entries, so option items such as
                        ' centering keep their check state.
                        If item.Tag <> "" Then item.CheckState = CheckState.Unchecked
                    End If
                Next

                ' SELECCIONAR EL ACTUAL
                sender.Checked = True

                ' Centering runs after the cards are placed, so it works on their final positions.
                If Me.mnuTiradaCentrarAlCargar.CheckState = CheckState.Checked Then
                    ' CLICK EN EL MENU CENTRAR VERTICAL Y HORIZONTAL
                    Me.mnuTableroCentrarHorizontal_Click(sender, e)
                    Me.mnuTableroCentrarVertical_Click(sender, e)
                End If

                Estado(sender, 0)
        End Select

    End Sub

    ''' <summary>
    ''' Returns a whole number from 1 to maxNumber that does not repeat within a run of
    ''' totalNumbersNoRepeat calls. The Static locals keep the run between calls. For example, with
    ''' maxNumber 78 and a run length of 3, three calls give three different numbers, and then the
    ''' memory clears. Before the k-th draw of a run, k numbers are stored, so maxNumber must be at
    ''' least totalNumbersNoRepeat or the draw loop cannot finish.
    ''' </summary>
    Private Function Aleatory(ByVal maxNumber As Integer, ByVal totalNumbersNoRepeat As Integer, Optional ByVal newRun As Boolean = False) As Integer
        '//////////////////////////////////////////////////////////////////////////////////////////////////////////////
        ' FUNCION PARA DEVOLVER UN NUMERO ALEATORIO PERO QUE NO SALGA REPETIDO
        ' maxNumber             Numero maximo del intervalo
        ' totalNumbersNoRepeat  Numero de veces a contar en el intervalo
        Static NumerosNoRepetir(totalNumbersNoRepeat - 1) As Integer
        Static RepiteHasta As Integer = 0
        Static PosicionVector As Integer

        Dim numero = 0, NumeroRepetido = True, n As Integer

        ' The first card of a reading (newRun) or a different run length restarts the run and
        ' resizes the memory.
        If newRun OrElse RepiteHasta <> totalNumbersNoRepeat Then
            RepiteHasta = totalNumbersNoRepeat
            PosicionVector = 0
            ReDim NumerosNoRepetir(totalNumbersNoRepeat - 1)
        End If

        Do While NumeroRepetido
            ' MIENTRAS SEA NUMERO REPETIDO
            numero = Int(maxNumber * Rnd() + 1)
            NumeroRepetido = False

            For Each n In NumerosNoRepetir
                If n = numero Then NumeroRepetido = True
            Next
        Loop

        ' GUARDAR EL NUMERO EN UN VECTOR PARA TOTALNUMBERSNOREPEAT VECES
        NumerosNoRepetir(PosicionVector) = numero ' NOS PERMITE RECORRER EL ARRAY UNA A UNA
        PosicionVector = PosicionVector + 1

        ' SI LA POSICION SUPERA LOS VALORES QUE EL USUARIO HA COMFIGURADO
        ' RESETEAR Y VACIAR
        If PosicionVector > (totalNumbersNoRepeat - 1) Then
            PosicionVector = 0
            ' Clearing the memory starts a new run. Because RepiteHasta keeps its value, the next
            ' call does not resize the array again.
            ReDim NumerosNoRepetir(totalNumbersNoRepeat)
        End If

        Return numero
    End Function

    ''' <summary>
    ''' Switches to an empty board in design mode. Saved and posicion are reset, the coordinate menu
    ''' and position label appear, and sharing is disabled until a spread is loaded.
    ''' </summary>
    Private Sub mnuTiradaDiseño_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTiradaDiseño.Click

        If modo = Mode.Desing Then
            If ArrayCount(ImgCartas) > 0 And Not Saved Then
                If MsgBox(My.Resources.Text.DESIGN_ALREADY, MsgBoxStyle.Question + MsgBoxStyle.YesNo, My.Application.Info.Trademark) = MsgBoxResult.No Then Return
            End If
        End If

        modo = Mode.Desing
        Saved = False
        Me.posicion = 0

        Me.BorrarTablero()
        Me.Text = My.Application.Info.AssemblyName & " - " & My.Application.Info.Trademark & " " & My.Resources.Text.DESING_APP_TEXT
        Me.mnuYX.Visible = True
        Me.lblPosiciones.Visible = True
        mnuShared.Enabled = False

        Me.Estado(sender, 0)

        Me.Refresh()

    End Sub


    ''' <summary>
    ''' Deletes the selected card in design mode only. Every card control is removed, the card is
    ''' dropped from ImgCartas, and the rest are renamed and re-added in array order.
    ''' </summary>
    Private Sub mnuEliminar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEliminar.Click

        Dim pos As Int16 = 0
        Dim CountRows As Integer = 0
        '==================================================
        ' ELIMINAR LAS CARTAS DEL TABLERO
        ' (ANTES DEBE ONERO EN RUN)

        If Me.modo = Mode.Run Then Exit Sub

        ' NO SE HA SELECCIONADO LA CARTA QUE QUIERE ELIMINAR
        If IsNothing(Tablero.CartaActual) Then Exit Sub

        ' ELIMINAR  EL ARRAY IMAGECARTA TODAS LAS IMAGENES DEL FORMULARIO
        CountRows = ArrayCount(ImgCartas)
        For pos = 0 To (CountRows - 1)
            Me.Controls.Remove(Me.ImgCartas(pos))
        Next pos

        ' PARA ELIMINAR DEL FORMULARIO SE DEBE ESPECIFICAR LA POSICION DEL ELEMENTO
        pos = Tablero.CartaActual.Name - 1
        ArrayDel(Me.ImgCartas, pos + 1)

        'refrescar el tooltip
        CountRows = ArrayCount(ImgCartas)
        For pos = 0 To (CountRows - 1)
            ' Renumbering keeps each Name equal to its index plus 1, which the next deletion
            ' depends on. For example, if two cards remain, they are named 1 and 2.
            Me.ImgCartas(pos).Name = (pos + 1).ToString
            Me.ToolTip1.SetToolTip(Me.ImgCartas(pos), String.Format(My.Resources.Text.CARD_DELETE, (pos + 1).ToString))
            Me.Controls.Add(Me.ImgCartas(pos))
            Me.ImgCartas(pos).BringToFront()
        Next pos

        ' One fewer card means one fewer position. The label shows the cards on the board against
        ' NUMEROTOTALDECARTAS.
        Me.posicion -= 1
        Me.lblPosiciones.Text = String.Format(My.Resources.Text.LABEL_POSITIONS_TEXT, ArrayCount(Me.ImgCartas).ToString, Me.NUMEROTOTALDECARTAS)

        Me.pbMonton.Hide()
        Me.pbMonton.Show()
        '==================================================
    End Sub

    ''' <summary>
    ''' Maps a .NET type to an Access SQL type by a substring of the type name, so the test order
    ''' matters: "DateTime" matches "Date" before "Time", and "UInt16" matches "Int16". Example:
    ''' String with size 50 gives "TEXT(50)", String with size 1000 gives "MEMO", which takes no
    ''' size, and Int32 with size -1 gives "INT".
    ''' </summary>
    Private Function TypeToText(ByVal eltipo As Type, Optional ByVal size As Integer = -1) As String
        Dim str As String = eltipo.Name

        ' CONVIERTE EL TIPO DE DATO A TEXTO
        If eltipo.Name.Contains("String") Then
            ' A size of -1 also counts as 255 or less, so a String of unknown length becomes TEXT
            ' with no size.
            If size <= 255 Then
                str = "TEXT"
            Else
                str = "MEMO"
            End If
        ElseIf eltipo.Name.Contains("Int16") Then
            str = "SMALLINT"
        ElseIf eltipo.Name.Contains("Int32") Then
            str = "INT"
        ElseIf eltipo.Name.Contains("Int64") Then
            str = "BIGINT"
        ElseIf eltipo.Name.Contains("Bool") Then
            str = "BOOLEAN"
        ElseIf eltipo.Name.Contains("Double") Then
            str = "FLOAT"
        ElseIf eltipo.Name.Contains("Date") Then
            str = "DATE"
        ElseIf eltipo.Name.Contains("Time") Then
            str = "TIME"
        ElseIf eltipo.Name.Contains("Object") Then
            str = "BINARY"
        ElseIf eltipo.Name.Contains("Byte") Then
            str = "OLEOBJECT"
        Else
            ' Types with no match pass through by name, so Decimal becomes "Decimal".
            str = eltipo.Name
        End If

        ' AÑADE EL TAMAÑO DEL CAMPO
        If size <> -1 AndAlso str <> "MEMO" Then
            str = str & "(" & size.ToString & ")"
        End If

        Return str
    End Function

    ''' <summary>
    ''' Builds CREATE TABLE from the columns in order and runs it on Language.LastConnectionString.
    ''' For an auto-increment key ID and a non-null Int32 X, the text is "CREATE TABLE [TX] (ID
    ''' AUTOINCREMENT PRIMARY KEY ,X INT NOT NULL );". Only the table name is bracketed. On failure
    ''' it shows and logs the error and returns False.
    ''' </summary>
    Public Function SqlCreateTable(ByVal Table As DataTable) As Boolean
        Dim Connection As OleDbConnection = New OleDbConnection(Language.LastConnectionString)
        Dim cmd As OleDbCommand = New OleDbCommand()
        Dim insertQuery As String = "CREATE TABLE [" & Table.TableName & "] ("
        Dim SaveOK As Boolean = True
        Dim I As Integer

        ' MONTAR CONSULTA SQL SEGUN LAS COLUMNAS PRESENTES EN EL DATATABLE
        For I = 0 To (Table.Columns.Count - 1)
            insertQuery = insertQuery & Table.Columns.Item(I).ColumnName & " "
            If Table.Columns.Item(I).AutoIncrement Then
                insertQuery = insertQuery & "AUTOINCREMENT "
            Else
                ' MaxLength is -1 for non-string columns, so those types get no size.
                insertQuery += TypeToText(Table.Columns.Item(I).DataType, Table.Columns.Item(I).MaxLength) & IIf(Table.Columns.Item(I).AllowDBNull, " ", " NOT NULL ")
            End If
            For Each dc As DataColumn In Table.PrimaryKey
                If dc.ColumnName = Table.Columns.Item(I).ColumnName Then
                    insertQuery = insertQuery & "PRIMARY KEY "
                End If
            Next
            If I < Table.Columns.Count - 1 Then
                insertQuery = insertQuery & ","
            End If
        Next
        insertQuery = insertQuery & ");"

        ' CARGAR LA CONSULTA SQL
        cmd.Connection = Connection
        cmd.CommandText = insertQuery
        Try
            ' ABRIR CONEXION
            Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            SaveOK = False
            MsgBox(String.Format(My.Resources.Text.SQL_ERROR_CREATE_TABLE, ex.Message), MsgBoxStyle.Critical, My.Application.Info.Trademark)
            ErrorLog(ex)
        Finally
            ' CERRAR LA CONEXION
            Connection.Close()
        End Try

        Return SaveOK
    End Function

    ''' <summary>
    ''' Because of Option Compare Text, the name match ignores case. If GetTables fails it returns
    ''' an empty list, and the result here is False.
    ''' </summary>
    Public Function IsTableExist(ByVal TableName As String, Optional connectionString As String = "") As Boolean
        Dim StrValue As String = ""
        Dim Tablas As ArrayList = Me.GetTables(connectionString)

        IsTableExist = False
        For Each StrValue In Tablas
            If StrValue = TableName Then
                Return True
            End If
        Next
    End Function

    Private Function SqlExecute(ByVal connectionString As String, ByVal query As String, Optional ByVal parameters As Object = Nothing) As Boolean
        Dim Connection As OleDbConnection = New OleDbConnection(connectionString)
        Dim cmd As OleDbCommand = New OleDbCommand()

        Dim parameterText As String = Nothing
        Dim parameter As OleDbParameter
        Dim SaveOK As Boolean = True

        ' CARGAR LA CONSULTA SQL
        cmd.Connection = Connection
        cmd.CommandText = query

        ' CARGAR PARAMETROS
        If Not IsNothing(parameters) Then
            For Each xvalue As Object In parameters
                ' A Nothing parameterText equals "" here, so after each value is consumed the next
                ' element is read as a name.
                If parameterText = "" Then
                    parameterText = xvalue.ToString
                Else
                    parameter = New OleDbParameter(parameterText, xvalue)
                    cmd.Parameters.Add(parameter)
                    parameterText = Nothing
                End If
            Next
        End If

        Try
            ' ABRIR CONEXION
            Connection.Open()
            cmd.ExecuteNonQuery()
        Catch ex As Exception
            SaveOK = False
            MsgBox(String.Format(My.Resources.Text.SAVING_ERROR, ex.Message), MsgBoxStyle.Critical, My.Application.Info.Trademark)
            ErrorLog(ex)
        Finally
            ' CERRAR LE GRUPO DE COMANDOS
            cmd.Dispose()

            ' CERRAR LA CONEXIÓN
            Connection.Close()
        End Try

        Return SaveOK
    End Function

    Public Function SqlUpdateRows(ByVal Table As DataTable, ByVal Rows As DataRowCollection) As Boolean
        Dim updateQuery As String = "UPDATE [" & Table.TableName & "] SET "
        Dim SaveOK As Boolean = True
        Dim COL As Integer, ROW As Integer

        Dim oldValue

        ' RECORRER LOS REGISTROS MODIFICADOS EN LA TABLA DESPUES DE QUE SE HAN ACTUALIZADO
        For ROW = 0 To Rows.Count - 1
            If Table.AsEnumerable()(ROW).RowState = DataRowState.Modified Then
                ' GENERAR LA CUERY UPDATE
                For COL = 0 To Table.Columns.Count - 1
                    updateQuery += Table.Columns(COL).ColumnName & " = "

                    If Not Table.Columns(COL).AutoIncrement Then
                        ' OBTENER EL VALOR CONTENIDO EN LA COL, ROW ANTES DE MODIFICAR LOS DATOS
                        oldValue = Rows(ROW)(COL)

                        ' DAR FORMATO A LA CONSULTA SQL
                        If IsNothing(oldValue) Then
                            updateQuery += "NULL"
                        ElseIf IsNumeric(oldValue) Then
                            updateQuery += oldValue.ToString
                        Else
                            updateQuery += "'" & Rows(ROW)(COL).ToString & "'"
                        End If

                        If COL < (Table.Columns.Count - 1) Then
                            updateQuery += ","
                        End If
                    End If
                Next
                updateQuery += ")"
                MsgBox(updateQuery)
            End If
        Next

        Return SaveOK
    End Function

    ''' <summary>
    ''' Builds one INSERT with a ? per column, for example "INSERT INTO [T] (ID,X,Y) VALUES
    ''' (?,?,?);", and runs it once per row. It stops at the first failing row and returns False.
    ''' With no rows it returns True without running anything.
    ''' </summary>
    Public Function SqlInsertRows(ByVal Table As DataTable, ByVal Rows As DataRowCollection) As Boolean
        Dim insertQuery As String = "INSERT INTO [" & Table.TableName & "] ("
        Dim values As Object(,)
        Dim SaveOK As Boolean
        Dim ColCount As Integer, RowsCount As Integer
        Dim COL As Integer, ROW As Integer

        Dim strValues As String = " VALUES ("
        ' Each column has one slot pair: slot 0 holds the name and slot 1 the value. The flat
        ' enumeration in SqlExecute yields these as name, value for each column in turn.
        ReDim values(Table.Columns.Count - 1, 1)

        SaveOK = True

        ' MONTAR CONSULTA SQL SEGUN LAS COLUMNAS PRESENTES EN EL DATATABLE
        For COL = 0 To (Table.Columns.Count - 1)
            insertQuery += Table.Columns.Item(COL).ColumnName

            strValues += "?"

            If COL < (Table.Columns.Count - 1) Then
                insertQuery += ","
                strValues += ","
            End If
        Next
        insertQuery += ")"
        strValues += ");"

        ColCount = Table.Columns.Count - 1
        RowsCount = Rows.Count - 1

        ' RECORRER LOS REGISTROS DEL DATASET
        For ROW = 0 To RowsCount
            ' RECORRER LAS COLUMNAS DEL ACTUAL REGISTRO
            For COL = 0 To ColCount
                values(COL, 0) = "@" & Table.Columns.Item(COL).ColumnName
                ' Values are read by column position, so Rows must follow the same column order as
                ' Table.
                values(COL, 1) = Rows(ROW)(COL)
            Next

            If Not SqlExecute(Language.LastConnectionString, insertQuery & strValues, values) Then
                SaveOK = False
                Exit For
            End If
        Next

        Return SaveOK
    End Function

    ''' <summary>
    ''' With no connection string, it uses Language.LastConnectionString. The "TABLE" restriction
    ''' limits the schema rows to ordinary tables. On any error it shows and logs a message and
    ''' returns the names gathered so far.
    ''' </summary>
    Friend Function GetTables(Optional ByVal ConnectionString As String = "") As ArrayList
        If ConnectionString = "" Then ConnectionString = Language.LastConnectionString

        Dim Tablas As ArrayList = New ArrayList

        Try
            Dim DT As DataTable
            Dim COL As Integer, ROW As Integer

            Using Connection As OleDbConnection = New OleDbConnection(ConnectionString)
                Connection.Open()
                DT = Connection.GetOleDbSchemaTable(OleDb.OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
                For COL = 0 To (DT.Columns.Count - 1)
                    ' The TABLE_NAME column is found by name rather than by a fixed position.
                    If DT.Columns(COL).ColumnName = "TABLE_NAME" Then
                        For ROW = 0 To (DT.Rows.Count - 1)
                            Tablas.Add(DT.Rows(ROW).Item(COL).ToString)
                        Next
                    End If
                Next
            End Using
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.Text.GET_DATA_TABLE_ERROR, ""), MsgBoxStyle.Critical, My.Application.Info.Trademark)
            ErrorLog(ex)
        End Try

        Return Tablas
    End Function

End Class
