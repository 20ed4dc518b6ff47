' Restores publishing settings into the form at load, and writes them back at close. On publish,
' it saves the current Tablero play as a timestamped HTML file and uploads it to the typed
' address, anonymously or with credentials. It then downloads the file back to check that it
' arrived, and shows the resulting link and copies it to the clipboard. Option Compare Text makes
' this file's = and <> string comparisons case-insensitive.
Option Compare Text

Public Class Publish

    ''' <summary>
    ''' Only visibility changes here. Hidden user and password boxes keep their text, so FormClosing
    ''' still saves it when chkSaveLogin is checked.
    ''' </summary>
    Private Sub chkNoLogin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoLogin.CheckedChanged

        If chkNoLogin.Checked Then

            lblUserName.Visible = False
            txtUserName.Visible = False
            lblPassword.Visible = False
            txtPassword.Visible = False

        Else

            lblUserName.Visible = True
            txtUserName.Visible = True
            lblPassword.Visible = True
            txtPassword.Visible = True

        End If

    End Sub

    Private Sub Publish_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        With My.Settings

            ' When login saving is off, all three credential settings are overwritten with an
            ' encoded empty string, so the next Load shows empty fields.
            If chkSaveLogin.Checked Then

                .SettingServer = Convert.ToBase64String(System.Text.UTF8Encoding.UTF8.GetBytes(txtWebFtp.Text))
                .SettingUser = Convert.ToBase64String(System.Text.UTF8Encoding.UTF8.GetBytes(txtUserName.Text))
                .SettingPassword = ProtectSetting(txtPassword.Text)

            Else

                .SettingServer = Convert.ToBase64String(System.Text.UTF8Encoding.UTF8.GetBytes(""))
                .SettingUser = Convert.ToBase64String(System.Text.UTF8Encoding.UTF8.GetBytes(""))
                .SettingPassword = Convert.ToBase64String(System.Text.UTF8Encoding.UTF8.GetBytes(""))

            End If

            ' The last link, the anonymous flag and the save flag are stored on every close,
            ' whatever chkSaveLogin says.
            .SettingLastLink = Convert.ToBase64String(System.Text.UTF8Encoding.UTF8.GetBytes(LnkPublish.Text))
            .SettingAnonymousLoging = chkNoLogin.Checked
            .SettingLogin = chkSaveLogin.Checked
            .Save()

        End With

    End Sub

    Private Sub Publish_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = My.Application.Info.Trademark & " - " & Me.Text
        Me.Icon = Tablero.Icon

        Tablero.ChangeFont(Me.Font)

        Language.ChangeLocaleCultureRunTime(Me, Nothing, Nothing, True)

        With My.Settings

            ' Convert.FromBase64String throws FormatException if a stored value is not valid
            ' Base64, and nothing in Load catches it.
            txtWebFtp.Text = System.Text.UTF8Encoding.UTF8.GetString(Convert.FromBase64String(.SettingServer))
            txtUserName.Text = System.Text.UTF8Encoding.UTF8.GetString(Convert.FromBase64String(.SettingUser))
            txtPassword.Text = UnprotectSetting(.SettingPassword)
            ' Assigning these controls fires their change handlers. Checking chkNoLogin hides the
            ' credential fields, txtWebFtp's text sets btnPublish.Enabled, and LnkPublish's text
            ' may be rewritten and sets link visibility.
            chkNoLogin.Checked = .SettingAnonymousLoging
            chkSaveLogin.Checked = .SettingLogin
            LnkPublish.Text = System.Text.UTF8Encoding.UTF8.GetString(Convert.FromBase64String(.SettingLastLink))

        End With

    End Sub

    Private Sub btnPublish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPublish.Click

        Try

            ' A relative or malformed address makes the Uri constructor throw, and the Catch below
            ' shows its message.
            Dim webDir As Uri = New Uri(txtWebFtp.Text)

            ' Credentials are required only for non-anonymous publishing. An empty user name or an
            ' empty password is enough to stop.
            If Not chkNoLogin.Checked AndAlso (txtUserName.Text = "" Or txtPassword.Text = "") Then

                MsgBox(My.Resources.Text.PUBLISH_LOGIN_ERROR, vbExclamation + vbOKOnly, My.Application.Info.Trademark)

                Exit Sub

            End If

                ' Slashes and colons are removed from the culture's short date and time. A short
                ' time such as 14:30 becomes 1430. With no folder in the name, the file is written
                ' to the current working directory.
                Dim archivo As String = "velvelin_" & DateTime.Now.ToShortDateString.Replace("/", "") & _
                                        "_" & DateTime.Now.ToShortTimeString.Replace(":", "") & ".html"

            With My.Computer

                If .FileSystem.FileExists(archivo) Then .FileSystem.DeleteFile(archivo)

                Tablero.StatusTextSender(My.Resources.Text.STATUS_SAVING, True)

                ' If saving fails, the handler leaves with no message of its own.
                If Not Tablero.GuardarTiradaComo(archivo) Then Exit Sub
                Tablero.StatusTextSender(My.Resources.Text.PUBLISH_PUBLISHING & webDir.AbsoluteUri & "...", True)

                ' archivo contains no backslash, so LastIndexOf returns -1, Substring(0) runs, and
                ' nombre equals archivo.
                Dim nombre As String = archivo.Substring(archivo.LastIndexOf("\") + 1)

                If chkNoLogin.Checked Then

                    ' The last argument is the connection timeout in milliseconds (100 seconds); True
                    ' shows the progress dialog.
                    .Network.UploadFile(archivo, webDir.AbsoluteUri & "/" & nombre, "", "", True, 100000)

                Else

                    .Network.UploadFile(archivo, webDir.AbsoluteUri & "/" & nombre, txtUserName.Text, txtPassword.Text, True, 100000)

                End If

                ' The local copy is removed before the download, so the FileExists check below can
                ' only see the copy fetched back from the server.
                .FileSystem.DeleteFile(archivo)

                If chkNoLogin.Checked Then

                    .Network.DownloadFile(webDir.AbsoluteUri & "/" & archivo, archivo)

                Else

                    .Network.DownloadFile(webDir.AbsoluteUri & "/" & archivo, archivo, txtUserName.Text, txtPassword.Text)

                End If


                ' A missing file after the download shows the checking error. A present one is the
                ' downloaded copy and is deleted.
                If Not .FileSystem.FileExists(archivo) Then

                    MsgBox(My.Resources.Text.PUBLISH_CHECKING_ERROR, vbExclamation + vbOKOnly, My.Application.Info.Trademark)

                Else

                    .FileSystem.DeleteFile(archivo)

                End If

                Tablero.StatusTextSender(My.Resources.Text.PUBLISH_STATUS_SUCCESS, True)

            End With

            Dim link As String = webDir.AbsoluteUri & "/" & archivo

            LnkPublish.Text = link

            Clipboard.SetText(link)

            MsgBox(String.Format(My.Resources.Text.PUBLISH_SUCCESS, link), vbInformation + vbOKOnly, My.Application.Info.Trademark)

        Catch ex As Exception

            MsgBox(ex.Message, vbExclamation + vbOKOnly, My.Application.Info.Trademark)

        End Try

    End Sub

    ''' <summary>
    ''' Encrypts the UTF-8 bytes with DPAPI for the current Windows user, with no extra entropy. The
    ''' result is Base64 so it fits a string setting.
    ''' </summary>
    Private Shared Function ProtectSetting(ByVal value As String) As String

        Return Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.UTF8Encoding.UTF8.GetBytes(value), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))

    End Function

    Private Shared Function UnprotectSetting(ByVal value As String) As String

        ' Decoding sits outside the Try, so invalid Base64 still throws. Only a failed Unprotect
        ' falls back to using the decoded bytes as text.
        Dim data As Byte() = Convert.FromBase64String(value)

        Try

            data = System.Security.Cryptography.ProtectedData.Unprotect(data, Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)

        Catch ex As System.Security.Cryptography.CryptographicException

            ' Values stored by earlier versions are plain Base64 text.

        End Try

        Return System.Text.UTF8Encoding.UTF8.GetString(data)

    End Function

    ''' <summary>
    ''' LnkPublish is left as it is. Clearing txtWebFtp disables btnPublish through its TextChanged
    ''' handler.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click

        txtWebFtp.Text = ""
        txtUserName.Text = ""
        txtPassword.Text = ""
        chkNoLogin.Checked = False
        chkSaveLogin.Checked = False

    End Sub

    Private Sub LnkPublish_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LnkPublish.LinkClicked

        If LnkPublish.Text <> "" Then

            ' Process.Start hands the link text to the shell, which opens it with the default
            ' handler for its scheme.
            Process.Start(LnkPublish.Text)

        End If

    End Sub

    Private Sub txtWebFtp_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWebFtp.TextChanged

        btnPublish.Enabled = txtWebFtp.Text <> ""

    End Sub

    Private Sub LnkPublish_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LnkPublish.TextChanged

        If LnkPublish.Text = "" Then

            LnkPublish.Visible = False
            lblLink.Visible = False

        Else

            LnkPublish.Visible = True
            lblLink.Visible = True

            Dim link As String = LnkPublish.Text

            ' String.Contains is case-sensitive even under Option Compare Text.
            If link.Contains("ftp://") Then


                link = link.Substring(link.IndexOf("/") + 2)

                If link.Contains("www") Then

                    link = "http://" + link

                Else

                    link = "http://www." + link

                End If

                LnkPublish.Text = link

            End If

        End If

    End Sub

End Class
