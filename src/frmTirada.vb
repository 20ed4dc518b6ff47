' Shows and edits one reading spread: its rows come from the table named "T" plus
' Tablero.TIRADAACTUAL, and in run mode it also shows the meaning of the card at the current board
' position, from the table named "C" plus Tablero.BARAJAACTUAL. Load fetches these tables through
' Tablero.GetDataTable and binds them. In run mode it filters them to one position and one card.
' In design mode it shows every position for editing in a compact window. The save buttons write
' the bound rows back and set the Saved flag, which FormClosing checks in design mode.
Option Compare Text
Public Class frmTirada
    Private TiradaTableAdapter As System.Data.OleDb.OleDbDataAdapter
    Private CartaTableAdapter As System.Data.OleDb.OleDbDataAdapter
    Private dsTirada As DataSet
    Private dsCarta As DataSet

    Private WithEvents Tiradadt As New DataTable
    Private WithEvents Cartadt As New DataTable
    ''' <summary>
    ''' Saved is set by whichever save ran last, and is false again after any failed save, so a card
    ''' save can mark the window saved.
    ''' </summary>
    Private Saved As Boolean = False

    ''' <summary>
    ''' Asks only in design mode while nothing is saved. No keeps the window open, Yes disposes it,
    ''' and in every other case it closes without asking.
    ''' </summary>
    Private Sub frmTirada_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Tablero.modo = Tablero.Mode.Desing And Saved = False Then
            If MsgBox(String.Format(My.Resources.Text.READING_CLOSE_SETDEFINITIONS, Tablero.TIRADAACTUAL), MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.No Then
                e.Cancel = True
            Else
                Me.Dispose()
            End If
        End If
    End Sub

    Private Sub frmTirada_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Any key held down dims the window to 80% opacity.
        Me.Opacity = 0.8
    End Sub
    Private Sub frmTirada_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Alt+H makes the window fully transparent without closing it.
        If e.Alt And e.KeyCode = Keys.H Then 'HIDE FORM
            Me.Opacity = 0
        ElseIf e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then 'FORWARD EVENT TCELESTE or CLUDUSTRIUMPHRUM
            ' Space and Enter go to the board's own key handler, with this form as sender.
            Tablero.Tablero_KeyUp(sender, e)
        End If
    End Sub

    Private Sub frmTirada_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Each spread the window loads starts unsaved, also when a closed design's window is reused.
        Saved = False
        ' The window stays hidden while data loads and the layout changes, and is shown again at
        ' the end of Load.
        Me.Visible = False
        Me.Icon = Tablero.Icon
        Tablero.ChangeFont(Me.Font)
        Language.ChangeLocaleCultureRunTime(Me, Nothing, Nothing, False)

        CLUDUSTRIUMPHORUMTableAdapter.Fill(Me.TAROTDataSet.CLUDUS_TRIUMPHORUM)
        TCELESTETableAdapter.Fill(Me.TAROTDataSet.TCELESTE)
        Me.Text = String.Format(My.Resources.Text.READING_FORM_TITLE, Tablero.TIRADAACTUAL, Tablero.BARAJAACTUAL)
        ' Doubling "]" keeps a spread name inside its bracketed identifier: "A]B" becomes [TA]]B].
        ' Nothing back means the table could not be read, so the board is cleared and the window
        ' closes.
        Tiradadt = Tablero.GetDataTable(TiradaTableAdapter, dsTirada, "SELECT * FROM [T" & Tablero.TIRADAACTUAL.Replace("]", "]]") & "]", "", True)
        If Tiradadt Is Nothing Then
            Tablero.BorrarTablero()
            Me.Close()
            Exit Sub
        End If

        Tiradadt.TableName = Tablero.TIRADAACTUAL 'SET A DT TABLENAME VALUE FOR USE DELOS UPDATE
        ' A reused window starts on the new spread's first position, which every spread has.
        Me.TiradaBindingSource.Position = 0
        Me.TiradaBindingSource.DataSource = Tiradadt

        If Tablero.modo = Tablero.Mode.Run Then

            ' A predefined spread's positions can't be edited, and its navigator is hidden.
            If Tablero.IsPredefined(Tablero.TIRADAACTUAL) Then
                Me.txtRepresenta.ReadOnly = True
                Me.txtExplicacion.ReadOnly = True
                Me.TiradaBindingNavigator.Visible = False
            Else
                Me.txtRepresenta.ReadOnly = False
                Me.txtExplicacion.ReadOnly = False
                Me.TiradaBindingNavigator.Visible = True
            End If

            Me.TiradaBindingSource.RemoveFilter()
            ' The current card control's Name is used as the position number, so a control named 3
            ' gives "POSICION=3".
            Me.TiradaBindingSource.Filter = "POSICION=" & Tablero.CartaActual.Name
            ' Tag -1 marks a position with no card: a default picture and a placeholder text are
            ' shown, and the card table is not loaded.
            If Tablero.CartaActual.Tag = -1 Then
                Me.pbMonton.Image = My.Resources.Resources.DEFAULT_
                Me.txtSignificado.Text = My.Resources.Text.READING_REPRESENT_TEXT
            Else
                If Tablero.IsPredefined(Tablero.BARAJAACTUAL) Then
                    Me.txtSignificado.ReadOnly = True
                    Me.CartaBindingNavigator.Visible = False
                Else
                    Me.txtSignificado.ReadOnly = False
                    Me.CartaBindingNavigator.Visible = True
                End If

                Cartadt = Tablero.GetDataTable(CartaTableAdapter, dsCarta, "SELECT * FROM [C" & Tablero.BARAJAACTUAL.Replace("]", "]]") & "]", "", True)
                Me.CartaBindingSource.DataSource = Cartadt
                Me.CartaBindingSource.RemoveFilter()
                ' The Tag is zero-based and the IDs are one-based. Because + binds before &, Tag 2
                ' gives "ID=3".
                Me.CartaBindingSource.Filter = "ID=" & Tablero.CartaActual.Tag + 1
            End If
        Else
            Me.Text = String.Format(My.Resources.Text.READING_DEFINITION_FORM_TITLE, Tablero.TIRADAACTUAL)
            ' The window ends one navigator height plus 20 pixels below the navigator: Top 200 and
            ' Bottom 225 give Height 250.
            Me.Height = Me.TiradaBindingNavigator.Bottom + (Me.TiradaBindingNavigator.Bottom - Me.TiradaBindingNavigator.Top) + 20
            ' Centres the window vertically: a screen 1080 high and a window 250 high give Y 415.
            Me.Location = New System.Drawing.Point(Me.Location.X, CInt((My.Computer.Screen.Bounds.Height - Me.Height) / 2))
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedToolWindow
            Me.txtRepresenta.ReadOnly = False
            Me.txtExplicacion.ReadOnly = False
            Me.TiradaBindingSource.RemoveFilter()
            Me.TiradaBindingNavigator.Visible = True
            Me.lblArcano.Visible = False
            Me.pbMonton.Visible = False
        End If
        Me.Visible = True
    End Sub

    Private Sub btnSaveTirada_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveTirada.Click
        ' The builder makes the update command from the adapter's SELECT. The bracket quoting
        ' matches the quoting used in the SELECT.
        Dim oCommandBuilder As New System.Data.OleDb.OleDbCommandBuilder(TiradaTableAdapter)
        Try
            Me.Validate()
            ' EndEdit commits the row still being edited, so it is part of the Update.
            Me.TiradaBindingSource.EndEdit()
            Tiradadt = CType(Me.TiradaBindingSource.DataSource, DataTable)
            oCommandBuilder.QuotePrefix = "["
            oCommandBuilder.QuoteSuffix = "]"
            ' Building the command here means a table the builder can't handle fails inside the
            ' Try.
            oCommandBuilder.GetUpdateCommand()
            ' Writes the changes back to the dataset table whose name Load set to the spread name.
            TiradaTableAdapter.Update(dsTirada, Tiradadt.TableName)
            Saved = True
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.Text.READING_SAVE_SET_ERROR, ""), MsgBoxStyle.Critical)
            Saved = False
            ' The failure is logged after the user sees the message.
            Tablero.ErrorLog(ex)
        End Try
    End Sub
    Private Sub btnSaveCarta_Click(sender As System.Object, e As System.EventArgs) Handles btnSaveCarta.Click
        ' Same save path as for the spread, using the card table and its adapter.
        Dim oCommandBuilder As New System.Data.OleDb.OleDbCommandBuilder(CartaTableAdapter)
        Try
            Me.Validate()
            Me.CartaBindingSource.EndEdit()
            Cartadt = CType(Me.CartaBindingSource.DataSource, DataTable)
            oCommandBuilder.QuotePrefix = "["
            oCommandBuilder.QuoteSuffix = "]"
            oCommandBuilder.GetUpdateCommand()
            CartaTableAdapter.Update(dsCarta, Cartadt.TableName)
            Saved = True
        Catch ex As Exception
            MsgBox(String.Format(My.Resources.Text.READING_SAVE_CARD_ERROR, ""), MsgBoxStyle.Critical)
            Saved = False
            Tablero.ErrorLog(ex)
        End Try
    End Sub
    Private Sub txtSignificado_DoubleClick(sender As System.Object, e As System.EventArgs) Handles txtSignificado.DoubleClick
        ' A double-click selects the whole text for copying or replacing; the two handlers below
        ' do the same.
        txtSignificado.SelectAll()
    End Sub

    Private Sub txtExplicacion_DoubleClick(sender As System.Object, e As System.EventArgs) Handles txtExplicacion.DoubleClick
        txtExplicacion.SelectAll()
    End Sub

    Private Sub txtRepresenta_DoubleClick(sender As System.Object, e As System.EventArgs) Handles txtRepresenta.DoubleClick
        txtRepresenta.SelectAll()
    End Sub

End Class
