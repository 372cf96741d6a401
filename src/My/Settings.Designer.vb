Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "Funktion zum automatischen Speichern von My.Settings"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(sender As Global.System.Object, e As Global.System.EventArgs)
        If My.Application.SaveMySettingsOnExit Then
            My.Settings.Save()
        End If
    End Sub
#End If
#End Region
        
        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                
#If _MyType = "WindowsForms" Then
               If Not addedHandler Then
                    SyncLock addedHandlerLockObject
                        If Not addedHandler Then
                            AddHandler My.Application.Shutdown, AddressOf AutoSaveSettings
                            addedHandler = True
                        End If
                    End SyncLock
                End If
#End If
                Return defaultInstance
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("localhost")>  _
        Public Property Datenbankpfad() As String
            Get
                Return CType(Me("Datenbankpfad"),String)
            End Get
            Set
                Me("Datenbankpfad") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("alderix_demo")>  _
        Public Property Datenbankname() As String
            Get
                Return CType(Me("Datenbankname"),String)
            End Get
            Set
                Me("Datenbankname") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("alderix")>  _
        Public Property Datenbankpasswort() As String
            Get
                Return CType(Me("Datenbankpasswort"),String)
            End Get
            Set
                Me("Datenbankpasswort") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("root")>  _
        Public Property Datenbankusername() As String
            Get
                Return CType(Me("Datenbankusername"),String)
            End Get
            Set
                Me("Datenbankusername") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3306")>  _
        Public Property Datenbankport() As String
            Get
                Return CType(Me("Datenbankport"),String)
            End Get
            Set
                Me("Datenbankport") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Datenbankconnection() As String
            Get
                Return CType(Me("Datenbankconnection"),String)
            End Get
            Set
                Me("Datenbankconnection") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FTP_Host() As String
            Get
                Return CType(Me("FTP_Host"),String)
            End Get
            Set
                Me("FTP_Host") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FTP_Login() As String
            Get
                Return CType(Me("FTP_Login"),String)
            End Get
            Set
                Me("FTP_Login") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FTP_Passwort() As String
            Get
                Return CType(Me("FTP_Passwort"),String)
            End Get
            Set
                Me("FTP_Passwort") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("{db}")>  _
        Public Property FTP_Remote() As String
            Get
                Return CType(Me("FTP_Remote"),String)
            End Get
            Set
                Me("FTP_Remote") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property Intervall() As Integer
            Get
                Return CType(Me("Intervall"),Integer)
            End Get
            Set
                Me("Intervall") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property Gruppenraster() As Integer
            Get
                Return CType(Me("Gruppenraster"),Integer)
            End Get
            Set
                Me("Gruppenraster") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property GruppendetailsUhrzeit() As Integer
            Get
                Return CType(Me("GruppendetailsUhrzeit"),Integer)
            End Get
            Set
                Me("GruppendetailsUhrzeit") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Upgraded() As Boolean
            Get
                Return CType(Me("Upgraded"),Boolean)
            End Get
            Set
                Me("Upgraded") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("default")>  _
        Public Property VorlageLayout() As String
            Get
                Return CType(Me("VorlageLayout"),String)
            End Get
            Set
                Me("VorlageLayout") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("links")>  _
        Public Property NavLage() As String
            Get
                Return CType(Me("NavLage"),String)
            End Get
            Set
                Me("NavLage") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("6")>  _
        Public Property AnzKlasseProReihe() As String
            Get
                Return CType(Me("AnzKlasseProReihe"),String)
            End Get
            Set
                Me("AnzKlasseProReihe") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DoActiveTables() As Boolean
            Get
                Return CType(Me("DoActiveTables"),Boolean)
            End Get
            Set
                Me("DoActiveTables") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DoStarters() As Boolean
            Get
                Return CType(Me("DoStarters"),Boolean)
            End Get
            Set
                Me("DoStarters") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Mannschaft;Einzel;Doppel;Mixed")>  _
        Public Property NavTextDel() As String
            Get
                Return CType(Me("NavTextDel"),String)
            End Get
            Set
                Me("NavTextDel") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("2")>  _
        Public Property TypeSort() As Integer
            Get
                Return CType(Me("TypeSort"),Integer)
            End Get
            Set
                Me("TypeSort") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FTP_SubDir() As Boolean
            Get
                Return CType(Me("FTP_SubDir"),Boolean)
            End Get
            Set
                Me("FTP_SubDir") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Lizenzfenster() As Boolean
            Get
                Return CType(Me("Lizenzfenster"),Boolean)
            End Get
            Set
                Me("Lizenzfenster") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property only_played_types() As Boolean
            Get
                Return CType(Me("only_played_types"),Boolean)
            End Get
            Set
                Me("only_played_types") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property man_Upload() As Boolean
            Get
                Return CType(Me("man_Upload"),Boolean)
            End Get
            Set
                Me("man_Upload") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property DoWinners() As Boolean
            Get
                Return CType(Me("DoWinners"),Boolean)
            End Get
            Set
                Me("DoWinners") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
        Public Property max_Winners() As String
            Get
                Return CType(Me("max_Winners"),String)
            End Get
            Set
                Me("max_Winners") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property FTP_Port() As Integer
            Get
                Return CType(Me("FTP_Port"),Integer)
            End Get
            Set
                Me("FTP_Port") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property FTP_SSH() As String
            Get
                Return CType(Me("FTP_SSH"),String)
            End Get
            Set
                Me("FTP_SSH") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property FTP_accept_all() As Boolean
            Get
                Return CType(Me("FTP_accept_all"),Boolean)
            End Get
            Set
                Me("FTP_accept_all") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("FTP")>  _
        Public Property FTP_Protokoll() As String
            Get
                Return CType(Me("FTP_Protokoll"),String)
            End Get
            Set
                Me("FTP_Protokoll") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Zeitplan() As Boolean
            Get
                Return CType(Me("Zeitplan"),Boolean)
            End Get
            Set
                Me("Zeitplan") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property StartersNoDoubles() As Boolean
            Get
                Return CType(Me("StartersNoDoubles"),Boolean)
            End Get
            Set
                Me("StartersNoDoubles") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property StartersSort() As Integer
            Get
                Return CType(Me("StartersSort"),Integer)
            End Get
            Set
                Me("StartersSort") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1100, 700")>  _
        Public Property htmlSize() As Global.System.Drawing.Size
            Get
                Return CType(Me("htmlSize"),Global.System.Drawing.Size)
            End Get
            Set
                Me("htmlSize") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10, 10")>  _
        Public Property htmlPoint() As Global.System.Drawing.Point
            Get
                Return CType(Me("htmlPoint"),Global.System.Drawing.Point)
            End Get
            Set
                Me("htmlPoint") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Turniername_alternativ() As String
            Get
                Return CType(Me("Turniername_alternativ"),String)
            End Get
            Set
                Me("Turniername_alternativ") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property FTP_passiv() As Boolean
            Get
                Return CType(Me("FTP_passiv"),Boolean)
            End Get
            Set
                Me("FTP_passiv") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NoQTTR() As Boolean
            Get
                Return CType(Me("NoQTTR"),Boolean)
            End Get
            Set
                Me("NoQTTR") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property StarterOnlyPaid() As Boolean
            Get
                Return CType(Me("StarterOnlyPaid"),Boolean)
            End Get
            Set
                Me("StarterOnlyPaid") = value
            End Set
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.ElsaVia.My.MySettings
            Get
                Return Global.ElsaVia.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
