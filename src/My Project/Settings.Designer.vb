Option Strict On
Option Explicit On

Namespace My

    ''' <summary>
    ''' Opciones del programa. Las de usuario se guardan al cerrar el tablero y se leen al abrirlo.
    ''' </summary>
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        ' Mono saves a setting that was read but not changed as an empty value, from which a
        ' Boolean cannot be read back at the next start: every value is set again before saving.
        Private Sub MySettings_SettingsSaving(ByVal sender As Object, ByVal e As Global.System.ComponentModel.CancelEventArgs) Handles Me.SettingsSaving
            For Each value As Global.System.Configuration.SettingsPropertyValue In Me.PropertyValues
                value.PropertyValue = value.PropertyValue
            Next
        End Sub

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property SettingEfecto() As Boolean
            Get
                Return CType(Me("SettingEfecto"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SettingEfecto") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property SettingNumeros() As Boolean
            Get
                Return CType(Me("SettingNumeros"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SettingNumeros") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property SettingInterpretacion() As Boolean
            Get
                Return CType(Me("SettingInterpretacion"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SettingInterpretacion") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("True")> _
        Public Property SettingCentrar() As Boolean
            Get
                Return CType(Me("SettingCentrar"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SettingCentrar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("LUDUS TRIUMPHORUM")> _
        Public Property SettingBaraja() As String
            Get
                Return CType(Me("SettingBaraja"), String)
            End Get
            Set(ByVal value As String)
                Me("SettingBaraja") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SettingFondo() As String
            Get
                Return CType(Me("SettingFondo"), String)
            End Get
            Set(ByVal value As String)
                Me("SettingFondo") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SettingSendLog() As Boolean
            Get
                Return CType(Me("SettingSendLog"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SettingSendLog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SettingIdioma() As String
            Get
                Return CType(Me("SettingIdioma"), String)
            End Get
            Set(ByVal value As String)
                Me("SettingIdioma") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SettingEmail() As String
            Get
                Return CType(Me("SettingEmail"), String)
            End Get
            Set(ByVal value As String)
                Me("SettingEmail") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SettingServer() As String
            Get
                Return CType(Me("SettingServer"), String)
            End Get
            Set(ByVal value As String)
                Me("SettingServer") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SettingUser() As String
            Get
                Return CType(Me("SettingUser"), String)
            End Get
            Set(ByVal value As String)
                Me("SettingUser") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SettingPassword() As String
            Get
                Return CType(Me("SettingPassword"), String)
            End Get
            Set(ByVal value As String)
                Me("SettingPassword") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("")> _
        Public Property SettingLastLink() As String
            Get
                Return CType(Me("SettingLastLink"), String)
            End Get
            Set(ByVal value As String)
                Me("SettingLastLink") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SettingAnonymousLoging() As Boolean
            Get
                Return CType(Me("SettingAnonymousLoging"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SettingAnonymousLoging") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("False")> _
        Public Property SettingLogin() As Boolean
            Get
                Return CType(Me("SettingLogin"), Boolean)
            End Get
            Set(ByVal value As Boolean)
                Me("SettingLogin") = value
            End Set
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString), Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\TAROT.mdb;")> _
        Public ReadOnly Property TAROTConnectionString() As String
            Get
                Return CType(Me("TAROTConnectionString"), String)
            End Get
        End Property

        ' The accounts of the error log's upload and of the e-mail's sender: set in the program's
        ' .config where it is installed, not in its code.
        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<FTP_USER>")> _
        Public ReadOnly Property SettingLogUser() As String
            Get
                Return CType(Me("SettingLogUser"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("<FTP_PASSWORD>")> _
        Public ReadOnly Property SettingLogPassword() As String
            Get
                Return CType(Me("SettingLogPassword"), String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(), Global.System.Configuration.DefaultSettingValueAttribute("YOUR_SMTP_PASSWORD")> _
        Public ReadOnly Property SettingSmtpPassword() As String
            Get
                Return CType(Me("SettingSmtpPassword"), String)
            End Get
        End Property

    End Class

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module MySettingsProperty

        Friend ReadOnly Property Settings() As Global.Tarot_2.My.MySettings
            Get
                Return Global.Tarot_2.My.MySettings.Default
            End Get
        End Property

    End Module

End Namespace
