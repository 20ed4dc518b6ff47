Option Compare Text

Imports System.Threading                                'PARA DAR SEGUNDAS VUELTAS A LAS CARTAS
Imports Ionic.Zip                                       'PARA USAR ARCHIVOS ZIP
Imports System.Globalization                            'PARA PASAR A OTROS IDIOMAS EN TIEMPO DE EJECUCION

Partial Public Class Tablero
    Inherits System.Windows.Forms.Form

    Friend Function CheckDataBaseFile(DataBaseName As String, Optional ShowError As Boolean = True) As Boolean

        Dim DB_Name As String = DataBaseName.Substring(0, DataBaseName.LastIndexOf(".")) 'NOMBRE DEL FICHERO


        CheckDataBaseFile = False

        If IsNothing(DataBaseName) Then Exit Function

        Try                             'PARA CAPTURAR ERRORES e IRSE A CATCH
            With My.Computer.FileSystem

                Dim AppPath As String = GetAppPath() 'OBTENER LA RUTA DE LA APLICACION

                Dim DataBaseBackUpFileName As String

                StatusTextSender(My.Resources.Text.STATUS_CHECK_TEXT, True)

                If .FileExists(AppPath & DataBaseName) Then  'SI EXISTE EL FICHERO 
                    StatusTextSender(My.Resources.Text.STATUS_DATAFILE_FOUND, True)
                    Return True
                End If

                DataBaseBackUpFileName = AppPath & DB_Name & ".bkp" 'COPIA DE SEGURIDAD
                If .FileExists(DataBaseBackUpFileName) Then
                    .CopyFile(DataBaseBackUpFileName, AppPath & DataBaseName, True)
                    CheckDataBaseFile = True
                    MsgBox(My.Resources.Text.FORM_LOAD_BACKUP_RESTORE, vbInformation, My.Application.Info.Trademark)
                    Exit Function
                End If

                StatusTextSender(My.Resources.Text.STATUS_LASTBACKUP_NOTFOUND, True)

                Do Until MsgBox(My.Resources.Text.FORM_LOAD_BACKUP_ERROR, vbQuestion + vbYesNo, My.Application.Info.Trademark) <> MsgBoxResult.Yes 'PREGUNTAR SI REINSTALAR LA BASE
                    'REINSTALAR LA BASE DE DATOS
                    StatusTextSender(My.Resources.Text.STATUS_CHECKING_FOLDERS, False)

                    If .DirectoryExists(AppPath + "Download") Then .DeleteDirectory(AppPath & "Download", FileIO.DeleteDirectoryOption.DeleteAllContents)


                    BorrarTablero()

                    StatusTextSender(My.Resources.Text.STATUS_DONWLOADING, True)

                    With My.Computer.Network

                        .DownloadFile("http://www.software-host.example/software/downloads/" & DB_Name & ".z02", AppPath & "Download\" & DB_Name & ".z02")
                        .DownloadFile("http://www.software-host.example/software/downloads/" & DB_Name & ".z01", AppPath & "Download\" & DB_Name & ".z01")
                        .DownloadFile("http://www.software-host.example/software/downloads/" & DB_Name & ".zip", AppPath & "Download\" & DB_Name & ".zip")
                    End With

                    StatusTextSender(My.Resources.Text.STATUS_DOWNLOAD_SUCCESS, True)

                    Dim file_uncompress, ruta_uncompres As String

                    file_uncompress = AppPath & "Download\" & DB_Name & ".zip"
                    ruta_uncompres = AppPath & "Download"

                    'EXTRAER EL ZIP
                    Using zip As ZipFile = ZipFile.Read(file_uncompress)
                        Dim e As ZipEntry
                        Dim ruta_base As String = System.IO.Path.GetFullPath(ruta_uncompres)
                        If Not ruta_base.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then ruta_base &= System.IO.Path.DirectorySeparatorChar

                        For Each e In zip
                            Dim ruta_destino As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(ruta_base, e.FileName))
                            If Not ruta_destino.StartsWith(ruta_base, StringComparison.OrdinalIgnoreCase) Then Continue For
                            e.Extract(ruta_uncompres, ExtractExistingFileAction.OverwriteSilently)
                        Next e
                    End Using

                    StatusTextSender(My.Resources.Text.STATUS_GENERATING, True)

                    .CopyFile(AppPath & "Download\" & DataBaseName, AppPath & DataBaseName)

                    If .FileExists(AppPath & DataBaseName) Then 'SI EXISTE EL FICHERO
                        CheckDataBaseFile = True
                        StatusTextSender(My.Resources.Text.STATUS_GENERATING_SUCESS, True)
                        MsgBox(My.Resources.Text.FORM_LOAD_RESTORE_SUCESS, vbInformation, My.Application.Info.Trademark)
                        Exit Function
                    End If
                Loop
            End With
            Exit Function
        Catch ex As Exception           'CAPTURAR ERRORES E IR AL FINAL
            CheckDataBaseFile = False
            If ShowError Then MsgBox(My.Resources.Text.FORM_LOAD_RESTORE_FAIL, vbCritical, My.Application.Info.Trademark)
            ErrorLog(ex)
        End Try                         'PONER AQUI SI PASA ALGO EN MEDIO DE UN PROCEDIMIENTO o END IF
End Function

Private Sub Tablero_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
        My.Application.Log.DefaultFileLogWriter.Append = False      'BORRAR CADA VEZ QUE SE INICIE EL FICHERO DE LOG
        ChangeFont(Me.Font)                                 'PONER EN TODOS LOS CONTROLES LA FUENTE ASIGNADA EN EL TABLERO
        ChangeFont(mnuPrincipal.Font)                       'PONER EN TODOS LOS MENUS LA FUENTE ASIGNADA EN EL MENU
        StatusTextSender(My.Resources.Text.FORM_LOAD_LOADING, True) 'ENVIAR UN MENSAJE DE ESTADO

        AddHandler mnuTiradaCruzCelta.Click, AddressOf mnuTiradaCeleste_Click 'EVENTO MANUAL PORQUE LAS DOS OPCIONES UTILIZAN EL MISMO EVENTO

        With My.Settings

            .Reload()                                       'LEER LOS SETTINGS (POR SI UNO HA MODIFICO EL XML EN EL PROGRAMA ESTEA)

            If My.Settings.SettingIdioma = "" Then My.Settings.SettingIdioma = "es-ES"      'SI ES LA PRIMERA VEZ AL SER VACIO ASIGNAMOS español

            For Each ite As ToolStripMenuItem In mnuIdioma.DropDownItems
                If ite.Text.Contains(.SettingIdioma) Then
                    ite.CheckState = CheckState.Checked
                Else
                    ite.CheckState = CheckState.Unchecked
                End If
            Next

            mnuTableroEfecto.Checked = .SettingEfecto                                   'SI ESTA MARCADO EL EFECTO DE MOVIMIENTO DE LAS CARTAS
            mnuTableroNumero.Checked = .SettingNumeros                                  'SI ESTA MARCADO EL MOSTRAR NUMEROS
            mnuTableroIntepretacion.Checked = .SettingInterpretacion                    'SI ESTA MARCADO EL MOSTRAR VISOR DE TEXTO
            mnuTiradaCentrarAlCargar.Checked = .SettingCentrar                          'SI ESTA MARCADO EL CENTRAR LAS CARTAS AL CARGAR

            BARAJAACTUAL = .SettingBaraja                           'ASIGNAR LA BARAJA A MANEJAR

            mnuSendLog.Checked = .SettingSendLog                    'ENVIAR EL LOG?

        End With

        'IDIOMA
        Language.ChangeLocaleCultureRunTime(Me, New CultureInfo(My.Settings.SettingIdioma), Me.ToolTip1, True)

        CheckDataBaseFile(Language.GetDataBaseName(Nothing), True)
        'LOS DATOS QUE GENERA
        TCRUZ_CELTATableAdapter.Fill(TarotDataSet1.TCRUZ_CELTA)
        TCELESTETableAdapter.Fill(TarotDataSet1.TCELESTE)

        Randomize()                                             'RANDOMIZAR

        pInicial = pbMonton.Location                            'POSICION INICIAL DEL MONTON PARA VOLVERLO A GUARDAR EN LOS CAMBIOS

        CargarMenu()                                            'AÑADIR EL MENU   

        'Leemos los ToolStripMenuItem y averiguamos cual es la baraja actual

        With mnuBaraja.DropDownItems

            Dim found As Boolean = False

            For Each valor As Object In mnuBaraja.DropDownItems

                'Para los menús
                If TypeOf valor Is ToolStripMenuItem Then

                    If valor.Tag = BARAJAACTUAL Then 'buscamos el tag contenga el texto de la constante BARAJAACTUAL

                        mnuBarajaDefault_Click(valor, e)
                        found = True

                    Else

                        valor.CheckState = CheckState.Unchecked

                    End If

                End If
            Next

            If Not found Then
                BARAJAACTUAL = "LUDUS TRIUMPHORUM"
            End If

        End With

        'FONDO
        If My.Computer.FileSystem.FileExists(My.Settings.SettingFondo) Then 'SI EXISTE EL FONDO PONERLO
            mnuFondoEstablecer.Checked = False
            Me.BackgroundImage = Image.FromFile(My.Settings.SettingFondo)       'PONER EL FONDO 

            Dim mnuItemX As ToolStripMenuItem

            mnuItemX = mnuTableroFondo.DropDownItems.Add(My.Settings.SettingFondo)
            mnuItemX.Name = "mnuFondoTablero" & System.IO.Path.GetFileName(mnuItemX.Text)

            AddHandler mnuItemX.Click, AddressOf mnuFondoRestablecer_Click
            mnuItemX.Checked = True
        End If

        mnuRun.ToolTipText = My.Resources.Text.RUN_TOOLTIP

    Catch ex As Exception                                           'CAPTURAR EXCEPCIONES
        MsgBox(My.Resources.Text.FORM_LOAD_APPLICATION_ERROR, vbCritical, My.Application.Info.Trademark)
        ErrorLog(ex)
    End Try                                                         'PONER AQUI SI PASA ALGO EN MEDIO DE UN PROCEDIMIENTO o END IF
End Sub

Private Sub pbMonton_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbMonton.MouseDown
    mnuYX.Text = "Y1=" & sender.Location.Y & " X1=" & sender.Location.X
    CartaActual = sender
    If e.Button = MouseButtons.Left Then
        movimiento = True
    ElseIf e.Button = MouseButtons.Right Then
        CartaActual = sender
    End If

End Sub
Private Sub pbMonton_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbMonton.MouseMove
    mnuYX.Text = "Y1=" & sender.Location.Y & " X1=" & sender.Location.X

    If modo = Mode.Run Then Exit Sub
    If e.Button = MouseButtons.Left AndAlso movimiento Then
        CartaActual = sender
        If Not primermovimiento Then
            primermovimiento = True
            posx = e.Location.X
            posy = e.Location.Y
        End If

        sender.BringToFront()
        sender.Location = New Point(e.X + sender.Location.X - posx, e.Y + sender.Location.Y - posy)

    End If
End Sub
Private Function AñadirCarta() As PictureBox

    Dim posact As Point = New Point                             'POSICION DE LA NUEVA CARTA

    ReDim Preserve ImgCartas(posicion)                           'FILA qudAUMENTANDO EN 1

    'CREAR UNA NUEVA CARTA Y VISUALIZARLA SOBRE EL MONTON
    ImgCartas(posicion) = New PictureBox
    ImgCartas(posicion).Name = posicion + 1                      'NOMBRE = NUMERO DE CARTA
    ImgCartas(posicion).Width = pbMonton.Width                   'ANCHURA DE LA CARTA
    ImgCartas(posicion).Height = pbMonton.Height                 'ALTURA DE LA CARTA
    ImgCartas(posicion).Visible = True                       'VISIBLE
    ImgCartas(posicion).SizeMode = PictureBoxSizeMode.StretchImage
    ImgCartas(posicion).BackColor = Color.Transparent            'TRANSPARENTE POR DEFECTO
    ImgCartas(posicion).Anchor = Nothing                         'SIN ANCLAS
    ImgCartas(posicion).ContextMenuStrip = mnuCartas             'MENU PARA CADA CARTA
    ImgCartas(posicion).Tag = -1                                 'ESTADO IGUAL A "NO CARGADO"
    ImgCartas(posicion).Image = GetImageCard(BARAJAACTUAL, ImgCartas(posicion)) 'CARGAR LA IMAGEN DE LA CARTA BOCA ABAJO
    posact.X = pbMonton.Location.X                               'POSICIONARLA EN EL MISMO SITIO QUE EL MONTON
    posact.Y = pbMonton.Location.Y
    ImgCartas(posicion).Location = posact                        'PONERLA

    'AÑADIR LOS EVENTOS PARA MOVER LAS CARTAS
    AddHandler ImgCartas(posicion).MouseDown, AddressOf pbMonton_MouseDown
    AddHandler ImgCartas(posicion).MouseMove, AddressOf pbMonton_MouseMove
    AddHandler ImgCartas(posicion).MouseUp, AddressOf pbMonton_MouseUp
    AddHandler ImgCartas(posicion).Paint, AddressOf pbMonton_Paint

    ToolTip1.SetToolTip(ImgCartas(posicion), String.Format(My.Resources.Text.ADD_CARD_TOOLTIP_TEXT, (posicion + 1).ToString)) 'mensaje
    Controls.Add(ImgCartas(posicion))                       'AÑADIR LA CARTA AL FORMULARIO          
    ImgCartas(posicion).BringToFront()                      'HACER QUE LA CARTA ESTE SOBRE LAS DEMAS 
    pbMonton.Location = pInicial                            'VOLVER A PONER EN SU SITIO EL MONTON
    AñadirCarta = ImgCartas(posicion)
    posicion += 1
End Function

Private Sub pbMonton_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pbMonton.MouseUp
    mnuYX.Text = "Y1=" & sender.Location.Y & " X1=" & sender.Location.X
    CartaActual = sender

    If modo = Mode.Run Then                                              'SI ESTA EN MODO RUN HACER O EL MONTON O DARLE LA VUELTA A LA CARTA
        If sender.Name = "pbMonton" Then Exit Sub
        If EFECTOMOVIMIENTO Then Exit Sub

        If e.Button = MouseButtons.Left Then

            If posicion > ArrayCount(ImgCartas) - 1 Then 'CUANDO HAYA DADO LA VUELTA A TODAS FINALIZAR (TERMINAR BUCLE REPETIR JUEGO)
                Me.Cursor = Cursors.WaitCursor                  'PONER EL CURSOR DE ESPERA

                frmTirada.Close()                               'CERRAR EL FORMULARIO DE LA IMAGEN
                frmTirada.Dispose()                             'DESTRUIRLO

                Me.Cursor = Cursors.Default                     'PONER EL CURSOR NORMAL

                Me.Tag = "msgbox"                               'PONER EL TAG PARA QUE NO COMPRUEBE NADA MAS ESTABLECER MODO DE FUNCION
                If MsgBox(My.Resources.Text.SET_END, vbQuestion + vbYesNo, My.Application.Info.Trademark) = vbNo Then Exit Sub 'Y PREGUNTAR SI QUIERE REPETIR EL JUEGO O CONTINUAR
                Me.Focus()                                      'ENFOCAR EL TABLERO DE NUEVO
                If CargarTirada(TIRADAACTUAL) <> -1 Then
                    mnuTableroCentrarHorizontal_Click(sender, e)        'CENTRAR HORIZONTAL
                    mnuTableroCentrarVertical_Click(sender, e)          'CENTRAR VERTICAL
                End If
                posicion = 0
                Exit Sub
            Else
                Dim carta_elegida As Integer = Aleatory(NUMEROTOTALDECARTAS, NUMERODECARTASENLATIRADA, posicion = 0) - 1
                ImgCartas(posicion).Tag = carta_elegida                 'ESTADO DE LA CARTA (MOSTRAR NUMERO DE CARTA)
                ImgCartas(posicion).Image = GetImageCard(BARAJAACTUAL, ImgCartas(posicion))           'CONVERTIRLA AL ALEATORIO
                ImgCartas(posicion).Refresh()                  'REFRESCAR LA IMAGEN
                CartaActual = ImgCartas(posicion)
                If mnuTableroIntepretacion.CheckState = CheckState.Checked Then 'SI ESTA ACTIVA EL PANEL DE INTERPRETACION
                    Me.Cursor = Cursors.WaitCursor              'PONER EL CURSOR DE ESPERA
                    frmTirada.Dispose()                         'SI EXISTE LIBERARLO
                    frmTirada.Close()                           'CERRAR EL FORMULARIO DE LA IMAGEN
                    frmTirada.Show(Me.Owner)                         'VOLVERLO A MOSTRAR CON EL TEXTO ACTUALIZADO
                    frmTirada.Focus()                           'PASADA UNA SEGUNDA VUELTA, NO NOS DEJA TRABAJAR EN EL TABLERO, CORREGIDO CON ENFOCAR EL TABLERO
                    Me.Cursor = Cursors.Default                 'PONER EL CURSOR NORMAL
                End If
                posicion += 1
            End If
            Exit Sub

        ElseIf e.Button = MouseButtons.Right Then               'SI CLICAMOS DERECHO MOSTRAR DE NUEVO LA CARTA CON EL TEXTO
            CartaActual = sender                                'ESTABLECER LA CARTA ACTUAL
            Me.Cursor = Cursors.WaitCursor                      'PONER EL CURSOR DE ESPERA
            frmTirada.Dispose()                                 'DESTRUIR EL FORMULARIO
            frmTirada.Close()                                   'CERRAR EL FORMULARIO DE LA IMAGEN
            frmTirada.Show(Me.Owner)                            'VOLVER A MOSTRARLO
                frmTirada.Focus()                           'PASADA UNA SEGUNDA VUELTA, NO NOS DEJA TRABAJAR EN EL TABLERO, CORREGIDO CON ENFOCAR EL TABLERO
            Me.Cursor = Cursors.Default                         'PONER EL CURSOR NORMAL
            Exit Sub
        End If

    Else 'SI ESTAMOS EN MODO NEW EN EL MONTON PULSAR PARA COLOCAR UNA NUEVA CARTA
        If sender.Name = "pbMonton" And movimiento = True And posicion <= NUMEROTOTALDECARTAS - 1 Then '<-- EN MODO NEW AÑADIR UNA CARTA AL PULSAR SOBRE EL MONTON ENTRE EL NUMERO DE CARTAS
            CartaActual = AñadirCarta()
            lblPosiciones.Text = String.Format(My.Resources.Text.LABEL_POSITIONS_TEXT, ImgCartas.Length, NUMEROTOTALDECARTAS) 'ACTUALIZAR EL NUMERO DE POSICIONES DE CARTAS
        End If
        movimiento = False
        primermovimiento = False
        pbMonton.Location = pInicial
    End If
End Sub
Private Sub EfectoCartas(ByVal dir As Short)
    Dim temp As PictureBox

    If mnuTableroEfecto.CheckState <> CheckState.Checked Then Exit Sub 'SI NO ESTA MARCADO EFECTO DE CARTAS SALIR

    EFECTOMOVIMIENTO = True
    For i As Short = 0 To ImgCartas.Length - 1
        ImgCartas(i).Visible = False 'que no vuelva a entrar
        temp = ImgCartas(i)
        temp.Visible = True
        Dim MovX As Integer = temp.Location.X
        Dim MovY As Integer = temp.Location.Y
        Dim PosYOriginal As Integer = pbMonton.Location.Y

        For j As Integer = MovY To PosYOriginal Step -pbMonton.Height / 2

            MovX = MovX - temp.Location.X / 2
            temp.Location = (New Point(MovX, j))              'SUBIR
            My.Application.DoEvents()                           'VOLVER A PINTAR EL TABLERO
            Thread.Sleep(100)                                   'ESPERAR 100 MS
        Next

        temp.Location = New Point(pbMonton.Location.X, pbMonton.Location.Y) 'PONERLA EN SU SITIO

    Next
    EFECTOMOVIMIENTO = False
End Sub

Protected Friend Sub BorrarTablero()

    'SI NO HAY CARTAS SALIR
    If ArrayCount(ImgCartas) = 0 Then Exit Sub

    For i As Short = 0 To ImgCartas.Length - 1

        If IsNothing(ImgCartas(i)) Then
            ReDim Preserve ImgCartas(i - 1)
            Exit For
        End If


    Next

    EfectoCartas(-1)                                            'LLAMAR AL EFECTO CON DIRECCION CONTRARIA


    'BORRAR LAS CARTAS
    For i As Short = 0 To ImgCartas.Length - 1
        ImgCartas(i).Visible = False                        'OCULTARLA
        Controls.Remove(ImgCartas(i))                       'BORRARLA del control
        My.Application.DoEvents()                           'VOLVER A REPINTAR EL TABLERO
    Next
    ReDim ImgCartas(-1)                                     'VACIAR EL ARRAY DE IMAGENES
    posicion = 0                                            'RESETEAR EL CONTADOR
    pbMonton.Visible = False                                'OCULTAR EL MONTON
    pbMonton.Location = pInicial                            'ESTABLECER LA POSICION DEL MONTON     
    pbMonton.Visible = True                                 'MOSTRAR EL MONTON
    lblPosiciones.Text = String.Format(My.Resources.Text.LABEL_POSITIONS_TEXT, 0, NUMEROTOTALDECARTAS) 'ACTUALIZAR EL NUMERO DE POSICIONES DE CARTAS
    posicion = 0                                            'RESETEAR EL CONTADOR DE POSICIONES PARA SABER SI CARGAR UNA CARTA O INICIAR EL BUCLE DE NUEVO

End Sub


Private Sub pbMonton_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pbMonton.Paint

    'PINTAR LINEAS DEL MONTON
    If mnuTableroNumero.CheckState = CheckState.Unchecked And modo = Mode.Run Then Exit Sub

    Dim lapiz As New Pen(Brushes.DarkBlue, 4)
    Dim brocha As New SolidBrush(Color.DarkMagenta)
    Dim fuente As New Font("Papyrus", 24)
    Dim posicion_a_pintar As String = posicion + 1

    'establecer valores
    With e.Graphics
        If sender.Name = "pbMonton" Then                        'SI ES EL MONTON PINTARLO EN ROJO
            lapiz.Dispose()
            lapiz = New Pen(Color.Red, 4)
            brocha.Color = Color.Red
            If modo = Mode.Run Then                             'SI ESTA EN MODO RUN PONER EL MONTON INVISIBLE
                posicion_a_pintar = " "
            Else
                posicion_a_pintar = IIf(posicion + 1 > NUMEROTOTALDECARTAS, "M", posicion_a_pintar)
            End If
        Else                                                    'SI ES UNA CARTA PINTAR SU NUMERO
            posicion_a_pintar = sender.Name
        End If
        'pintar el número
        .DrawString(posicion_a_pintar, fuente, brocha, (pbMonton.Width / 2) - (16 * posicion_a_pintar.Length), (pbMonton.Height / 2) - 24)    'ESCRIBIR EL NUMERO EN GRANDE
        .DrawRectangle(lapiz, New Rectangle(0, 0, pbMonton.Width, pbMonton.Height))
    End With

    lapiz.Dispose()
    brocha.Dispose()
    fuente.Dispose()
End Sub
Private Function ArrayCount(ByVal MyArray() As Object) As Integer
    Try
        ArrayCount = MyArray.Count
    Catch ex As Exception
        ArrayCount = 0
    End Try
End Function

Private Function ArrayDel(ByRef MyArray() As PictureBox, ByVal position As Integer) As Boolean

    'IMPORTANTE! esta función es muy buena porque sirve para borrar fácilmente indices de un array, no se puede hacer via redim preserve

    ArrayDel = False

    Dim ubicacion, ulttopnew As Integer
    ubicacion = 0
    ulttopnew = 0
    ubicacion = ArrayCount(MyArray) - 1

    If ubicacion = -1 Then Exit Function                           'SI EL ARRAY ES -1 NO HAY NADA EN ARRAY... SALIR

    Dim resultado(ubicacion - 1) As PictureBox                      'CREAR UN ARRAY DE IMAGENES DE 0 A UBICACION-1

    For i As Integer = 0 To ubicacion
        If i <> position - 1 Then 'SI NO ES LA POSICION A BORRAR AGREGARLO AL RESULTADO
            resultado(ulttopnew) = MyArray(i)
            ulttopnew = ulttopnew + 1
        End If
    Next

    MyArray = resultado                                         'TRASPASAR LOS DATOS AL ARRAY PRINCIPAL VIA BYREF

    Return True
End Function

End Class
