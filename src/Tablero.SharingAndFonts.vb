' Handles sharing a finished spread and swapping in an embedded typeface. The email, publish and
' clipboard handlers act only once posicion equals NUMERODECARTASENLATIRADA; email and clipboard
' first write the spread to a file through GuardarTiradaComo and then attach it or read it back.
' ChangeFont relies on the shared pfc collection that LoadFont replaces, and it loads the embedded
' resource lazily when that collection is empty. Option Compare Text makes every = between strings
' here case-insensitive.
Option Compare Text

Imports System.Drawing.Text
Imports System.Net.Mail

Partial Public Class Tablero
    Inherits Form



    ''' <summary>
    ''' Modo de ejecución del tablero
    ''' </summary>
    Enum Mode
        Run
        Desing
    End Enum


    ''' <summary>
    ''' Reports the outcome of the asynchronous send in the status bar, and logs the exception when
    ''' there is one.
    ''' </summary>
    Private Sub SendCompletedCallBack(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)

        If e.Error IsNot Nothing Then
            StatusTextSender(My.Resources.Text.EMAIL_ERROR, True)
            ErrorLog(e.Error)
        Else
            StatusTextSender(My.Resources.Text.EMAIL_OK, True)
        End If

    End Sub


    ''' <summary>
    ''' Saves the spread as an HTML file and mails it as an attachment, with optional CC from
    ''' settings.
    ''' </summary>
    Private Sub SendEmailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SendEmailToolStripMenuItem.Click

        Dim MailTo As String = Nothing


        Try

            ' Same guard as the other share handlers: an unfinished spread shows which spread is
            ' current and stops.
            If posicion <> NUMERODECARTASENLATIRADA Then
                MsgBox(String.Format(My.Resources.Text.SAVE_RUN_SET_NOT_END, TIRADAACTUAL), MsgBoxStyle.Exclamation, My.Application.Info.Trademark)
                Exit Sub
            End If

            MailTo = InputBox(My.Resources.Text.EMAIL_TO, My.Application.Info.Trademark)
            ' A blank entry or a cancelled InputBox stops the handler before any file is written.
            If MailTo = "" Then
                Exit Sub
            End If

            Dim NombreArchivo As String = ""

            ' Slashes and colons are stripped from the local short date and time, so a time like
            ' 12:30 becomes 1230 and the name stays a single file name in the current directory.
            NombreArchivo = "LudusTriumphorum_" &
                            Date.Now.ToShortDateString.Replace("/", "") & "_" &
                            Date.Now.ToShortTimeString.Replace(":", "") & ".html"

            StatusTextSender(My.Resources.Text.STATUS_SAVING, True)
            ' A failed save aborts before any message is built, so nothing is sent without its
            ' attachment.
            If GuardarTiradaComo(NombreArchivo) = False Then
                StatusTextSender(My.Resources.Text.SAVING_ERROR, True)
                Exit Sub
            End If


            StatusTextSender(My.Resources.Text.EMAIL_SENDING, True)

            ' Build a MailMessage
            Dim Mensaje As MailMessage
            Mensaje = New MailMessage()

            With Mensaje

                .From = New MailAddress("sender@mail.example")
                .To.Add(MailTo)
                ' CC is added only when the stored address is non-empty.
                If Not My.Settings.SettingEmail = "" Then .CC.Add(New MailAddress(My.Settings.SettingEmail))
                .IsBodyHtml = False
                .Subject = String.Format(My.Resources.Text.EMAIL_SUBJECT, My.Application.Info.Trademark)
                .Body = String.Format(My.Resources.Text.EMAIL_BODY, My.Application.Info.Trademark)

                ' Build an Attachment based on the file name
                Dim Archivotrabajo As New Attachment(NombreArchivo)

                ' Attach the Attachment to the MailMessage
                Mensaje.Attachments.Add(Archivotrabajo)

                ' Password comes from settings; host, port, SSL and timeout are fixed here.
                Dim Smtp As New SmtpClient()

                With Smtp
                    ' Create network credentials to access your gmail server.
                    .UseDefaultCredentials = False
                    .Credentials = New System.Net.NetworkCredential("sender@mail.example", My.Settings.SettingSmtpPassword)

                    ' Set GMail server as the SMTP server
                    .Host = "smtp.gmail.com"
                    .Port = 25
                    .EnableSsl = True
                    .Timeout = 100

                    ' The handler is attached before sending, because the result is reported
                    ' through SendCompletedCallBack. The returned task is not awaited, so the
                    ' Catch below covers only errors raised while setting up the send.
                    AddHandler Smtp.SendCompleted, AddressOf SendCompletedCallBack

                    ' Send message to the GMail SMTP server
                    .SendMailAsync(Mensaje)
                End With
            End With

        Catch ex As Exception
            MsgBox(My.Resources.Text.EMAIL_ERROR & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            ErrorLog(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the Publish form, but only for a completed spread.
    ''' </summary>
    Private Sub PublishToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PublishToolStripMenuItem.Click
        If posicion <> NUMERODECARTASENLATIRADA Then
            MsgBox(String.Format(My.Resources.Text.SAVE_RUN_SET_NOT_END, TIRADAACTUAL), MsgBoxStyle.Exclamation, My.Application.Info.Trademark)
            Exit Sub
        End If

        Publish.Show()
        Publish.Focus()
    End Sub

    ''' <summary>
    ''' Copies the saved spread's text to the clipboard through a temporary file, ludus.txt, which
    ''' is deleted afterwards.
    ''' </summary>
    Private Sub ClipboardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClipboardToolStripMenuItem.Click
        Dim Datos As String = ""

        Try

            If posicion <> NUMERODECARTASENLATIRADA Then
                MsgBox(String.Format(My.Resources.Text.SAVE_RUN_SET_NOT_END, TIRADAACTUAL), MsgBoxStyle.Exclamation, My.Application.Info.Trademark)
                Exit Sub
            End If

            Dim Archivo As String = "ludus.txt"
            StatusTextSender(My.Resources.Text.STATUS_SAVING, True)
            ' A failed save leaves silently, with no error message.
            If GuardarTiradaComo(Archivo) = False Then
                Exit Sub
            End If

            With My.Computer.FileSystem

                Datos = .ReadAllText(Archivo)

                Clipboard.SetText(Datos)

                .DeleteFile(Archivo)

            End With

            StatusTextSender(My.Resources.Text.COPY_SUCCESS, True)
            MsgBox(My.Resources.Text.COPY_SUCCESS, MsgBoxStyle.Information, My.Application.Info.Trademark)

        Catch ex As Exception
            MsgBox(My.Resources.Text.COPY_ERROR, MsgBoxStyle.Critical, My.Application.Info.Trademark)
            ErrorLog(ex)
            Exit Sub
        End Try

    End Sub


    ''' <summary>
    ''' Because of Option Compare Text, lower-casing only the family name still matches any casing
    ''' of Name. Returns True at the first match and False when no family matches.
    ''' </summary>
    Protected Friend Function IsFontInstalled(ByVal Name As String) As Boolean


        Dim _fonts As New Drawing.Text.InstalledFontCollection

        For Each _font As FontFamily In _fonts.Families
            If _font.Name.ToLower = Name Then
                Return True
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Copies the font bytes into unmanaged memory, registers them in a fresh PrivateFontCollection
    ''' that replaces any previous pfc, then frees the buffer. Returns True only if every step
    ''' completes; otherwise it shows the error, logs it and returns False.
    ''' </summary>
    Protected Friend Function LoadFont(ByVal ResourceFont As Byte()) As Boolean
        LoadFont = False

        Dim ptrFont As IntPtr

        Try
            ptrFont = System.Runtime.InteropServices.Marshal.AllocCoTaskMem(ResourceFont.Length)
            System.Runtime.InteropServices.Marshal.Copy(ResourceFont, 0, ptrFont, ResourceFont.Length)
            pfc = New PrivateFontCollection
            pfc.AddMemoryFont(ptrFont, ResourceFont.Length)
            System.Runtime.InteropServices.Marshal.FreeCoTaskMem(ptrFont)

            LoadFont = True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, My.Application.Info.Trademark)
            ErrorLog(ex)
        End Try

    End Function

    ''' <summary>
    ''' Replaces the caller's font, through ByRef, with the first private family at the same size,
    ''' style and unit.
    ''' </summary>
    Protected Friend Sub ChangeFont(ByRef currentfont As Font)

        'Si el tipo de letra está instalado o no se ha cargado nada en la colección privada.
        If IsInstalled Then Exit Sub

        ' Lazy load: the embedded font is read only the first time the collection is found empty.
        If pfc.Families.Length = 0 Then
            LoadFont(My.Resources.Papyrus)
        End If

        Try
            Dim newfont As New System.Drawing.Font(pfc.Families(0), currentfont.Size, currentfont.Style, currentfont.Unit)
            ' A family that cannot be measured (libgdiplus with a private collection) is not applied.
            newfont.GetHeight()
            currentfont = newfont

        Catch ex As Exception
            ' On any failure the caller keeps its original font and the error is only logged.
            ErrorLog(ex)
        End Try
    End Sub

End Class
