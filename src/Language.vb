' Switches a running form to another culture and keeps a culture-specific database connection
' string in step with it. GetCultureFromMenu and GetCulturesFromMenu read culture codes from a
' language menu. ChangeLocaleCultureRunTime sets the thread culture, reapplies the form's
' localized resources to the form, its nested controls and its menu items, and then derives a new
' connection string. GetListControls, GetListMenuItems and GetListStripItem flatten the control
' and menu trees so one loop can reach each element. The module fields are shared state:
' LastCulture and LastConnectionString change only after a successful switch and act as defaults
' when callers omit arguments.
Option Compare Text

Imports System.ComponentModel

Module Language

    ''' <summary>
    ''' Template for every localized connection string. It is never reassigned here, so each
    ''' culture's name is built from it rather than from an earlier result.
    ''' </summary>
    Public DefaultConnectionString As String = My.Settings.TAROTConnectionString
    ''' <summary>
    ''' Captured when the module initializes and updated only when a culture change fully succeeds.
    ''' </summary>
    Public LastCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    Public LastConnectionString As String = DefaultConnectionString
    ''' <summary>
    ''' Computed once from the default connection string when the module initializes.
    ''' </summary>
    Public DataBaseName As String = GetDataBaseName(DefaultConnectionString)

    ''' <summary>
    ''' Returns the localized connection string and also stores it in LastConnectionString, so a
    ''' later GetDataBaseName call with no argument reads it.
    ''' </summary>
    Friend Function ChangeLocaleDataBaseName(Optional ByVal Culture As String = "") As String

        Dim LocaleDataBaseName As String

        ' VB treats Nothing as equal to "", so passing Nothing also falls back to the last applied
        ' culture.
        If Culture = "" Then Culture = LastCulture.ToString

        ' Inserts the culture code after the last dot of the default string, never the previous
        ' result, so calls do not stack. "...\TAROT.mdb;" with "en-US" becomes
        ' "...\TAROT.en-US.mdb;". For "es-ES" the inserted text is removed, so the default
        ' database is kept.
        LocaleDataBaseName = DefaultConnectionString.Insert(DefaultConnectionString.LastIndexOf(".") + 1, (Culture.ToString & ".").Replace("es-ES.", ""))

        LastConnectionString = LocaleDataBaseName

        ChangeLocaleDataBaseName = LocaleDataBaseName

    End Function

    Friend Function GetDataBaseName(Optional ByVal connectionString As String = Nothing) As String

        ' With no argument, the name comes from the connection string stored by the last
        ' ChangeLocaleDataBaseName call.
        If IsNothing(connectionString) Then connectionString = LastConnectionString
        ' The name is the text between the first backslash and the next semicolon. For
        ' "a\TAROT.mdb;b" it is "TAROT.mdb". A string with no semicolon after that point throws.
        GetDataBaseName = connectionString.Substring(connectionString.IndexOf("\") + 1)
        GetDataBaseName = GetDataBaseName.Remove(GetDataBaseName.IndexOf(";"))

    End Function

    ''' <summary>
    ''' Handles both ToolStripMenuItem and MenuItem parents and returns the code of the first
    ''' checked child. It returns "" if no child is checked or the argument is neither type.
    ''' </summary>
    Friend Function GetCultureFromMenu(ByVal ItemsLanguage As Object) As String

        GetCultureFromMenu = ""

        Dim mnuStrLang As ToolStripMenuItem

        If TypeOf ItemsLanguage Is ToolStripMenuItem Then

            mnuStrLang = CType(ItemsLanguage, ToolStripMenuItem)
            For Each ncItem In mnuStrLang.DropDownItems

                ' ncItem is typed Object, so Checkstate is resolved at run time.
                If TypeOf (ncItem) Is ToolStripMenuItem AndAlso ncItem.Checkstate = CheckState.Checked Then
                    ' Item text must end with a five-character code followed by one character. For
                    ' "English (en-US)" (length 15), Substring(9, 5) gives "en-US". Text shorter
                    ' than six characters throws.
                    GetCultureFromMenu = ncItem.Text.Substring(ncItem.Text.Length - 6, 5)
                    Exit For
                End If

            Next

        End If

        If TypeOf ItemsLanguage Is MenuItem Then

            Dim mnLang As MenuItem = CType(ItemsLanguage, MenuItem)
            For Each ncItem In mnLang.MenuItems

                If TypeOf (ncItem) Is MenuItem AndAlso ncItem.Checked = True Then
                    GetCultureFromMenu = ncItem.Text.Substring(ncItem.Text.Length - 6, 5)
                    Exit For
                End If

            Next

        End If

    End Function

    ''' <summary>
    ''' Uses the same text parsing as GetCultureFromMenu but collects every child's code in menu
    ''' order, checked or not. It returns an empty list for any other argument type.
    ''' </summary>
    Friend Function GetCulturesFromMenu(ByVal ItemsLanguage As Object) As Generic.List(Of String)

        GetCulturesFromMenu = New Generic.List(Of String)

        If TypeOf ItemsLanguage Is ToolStripMenuItem Then

            Dim mnuStrLang = CType(ItemsLanguage, ToolStripMenuItem)
            For Each ncItem In mnuStrLang.DropDownItems
                If TypeOf (ncItem) Is ToolStripMenuItem Then
                    GetCulturesFromMenu.Add(ncItem.Text.Substring(ncItem.Text.Length - 6, 5))
                End If
            Next

        End If

        If TypeOf ItemsLanguage Is MenuItem Then

            Dim mnLang As MenuItem = CType(ItemsLanguage, MenuItem)
            For Each ncItem In mnLang.MenuItems
                If TypeOf (ncItem) Is MenuItem Then GetCulturesFromMenu.Add(ncItem.Text.Substring(ncItem.Text.Length - 6, 5))
            Next

        End If

    End Function

    ''' <summary>
    ''' Resources are read from frm's own type, keyed by "$this" for the form and by Name for each
    ''' control. The function returns False and shows a message if anything throws.
    ''' </summary>
    Friend Function ChangeLocaleCultureRunTime(ByVal frm As Form, Optional ByVal ci As Globalization.CultureInfo = Nothing, Optional ByVal tt As ToolTip = Nothing, Optional ByVal hide As Boolean = True) As Boolean

        If ci Is Nothing Then ci = LastCulture

        ' ApplyResources on "$this" can set Location from the form's resources, so the current
        ' position is saved and restored afterwards.
        Dim CurrentLocation = frm.Location
        If hide Then frm.Visible = False

        ChangeLocaleCultureRunTime = True

        Try

            Threading.Thread.CurrentThread.CurrentCulture = ci

            My.Resources.Text.Culture = ci

            Dim cres As New ComponentResourceManager(frm.GetType())
            cres.ApplyResources(frm, "$this", ci)

            Dim listControls As Generic.List(Of Control) = GetListControls(frm)
            Dim strTranslate As String = ""

            For Each ctrl As Control In listControls

                cres.ApplyResources(ctrl, ctrl.Name, ci)

                ' Menu items are not in Controls, so each MenuStrip's top-level items and all of
                ' their nested drop-down items are localized separately.
                If TypeOf (ctrl) Is MenuStrip Then

                    Dim mnStrip As MenuStrip = CType(ctrl, MenuStrip)
                    Dim listMenuItems As Generic.List(Of ToolStripMenuItem) = GetListMenuItems(mnStrip)
                    For Each item In listMenuItems
                        cres.ApplyResources(item, item.Name, ci)
                        If item.DropDownItems.Count > 0 Then
                            Dim listStripItems As Generic.List(Of ToolStripItem) = GetListStripItem(item)
                            For Each itemStrip In listStripItems
                                cres.ApplyResources(itemStrip, itemStrip.Name, ci)
                            Next
                        End If
                    Next

                End If

                If Not IsNothing(tt) Then
                    ' GetString returns Nothing when the key is absent, and that value is passed
                    ' to SetToolTip unchanged.
                    strTranslate = cres.GetString(ctrl.Name & ".ToolTip", ci)
                    tt.SetToolTip(ctrl, strTranslate)
                End If

            Next

            ' Reached only after every resource has been applied. On an exception, LastCulture and
            ' LastConnectionString keep their previous values.
            LastCulture = ci
            ChangeLocaleDataBaseName(ci.ToString)
            frm.Location = CurrentLocation

        Catch ex As Globalization.CultureNotFoundException
            ChangeLocaleCultureRunTime = False
            MessageBox.Show(String.Format("No se admite la referencia cultural '{0}' especificada.", ci.Name), "Error referencia cultural")
        Catch ex As Exception
            ChangeLocaleCultureRunTime = False
            MsgBox("Se ha producido un Error al cambiar el idioma", MsgBoxStyle.Critical, My.Application.Info.Trademark)
            Tablero.ErrorLog(ex)
        Finally
            ' Restoring the location here as well keeps the form's position on the exception
            ' paths.
            frm.Location = CurrentLocation
            If hide Then frm.Visible = True
        End Try

    End Function

    ''' <summary>
    ''' Returns the controls depth-first, each followed by its descendants. A childless control
    ''' yields an empty list, so the recursive AddRange never receives Nothing.
    ''' </summary>
    Friend Function GetListControls(ByVal parentContainer As Control) As List(Of Control)

        If parentContainer Is Nothing Then Return Nothing

        GetListControls = New List(Of Control)
        Dim item As Control

        For Each item In parentContainer.Controls
            GetListControls.Add(item)
            GetListControls.AddRange(GetListControls(item))
        Next

    End Function

    Friend Function GetListMenuItems(ByVal parentContainer As MenuStrip) As List(Of ToolStripMenuItem)

        If parentContainer Is Nothing Then Return Nothing

        GetListMenuItems = New List(Of ToolStripMenuItem)
        Dim item As Object

        For Each item In parentContainer.Items
            ' Only ToolStripTextBox items are excluded; every other top-level item is cast to
            ' ToolStripMenuItem.
            If Not TypeOf (item) Is ToolStripTextBox Then GetListMenuItems.Add(CType(item, ToolStripMenuItem))
        Next

    End Function

    ''' <summary>
    ''' Collects nested ToolStripMenuItems at any depth, each before its own children. The parent
    ''' itself is not included, and non-menu items are skipped together with anything beneath them.
    ''' </summary>
    Friend Function GetListStripItem(ByVal parentContainer As ToolStripMenuItem) As List(Of ToolStripItem)

        If parentContainer Is Nothing Then Return Nothing

        GetListStripItem = New List(Of ToolStripItem)
        Dim item As Object

        For Each item In parentContainer.DropDownItems

            If TypeOf (item) Is ToolStripMenuItem Then
                GetListStripItem.Add(CType(item, ToolStripItem))
                ' item is typed Object, so DropDownItems and the recursive call are resolved at
                ' run time.
                If item.DropDownItems.Count > 0 Then GetListStripItem.AddRange(GetListStripItem(item))
            End If

        Next

    End Function

End Module
