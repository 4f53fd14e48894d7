Option Strict On
Option Explicit On


Namespace My
    
    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.13.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase
        
        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)
        
#Region "My.Settings Auto-Save Functionality"
#If _MyType = "WindowsForms" Then
    Private Shared addedHandler As Boolean

    Private Shared addedHandlerLockObject As New Object

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
    Private Shared Sub AutoSaveSettings(ByVal sender As Global.System.Object, ByVal e As Global.System.EventArgs)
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
         Global.System.Configuration.DefaultSettingValueAttribute("Aviso")>  _
        Public Property MSG_TituloAviso() As String
            Get
                Return CType(Me("MSG_TituloAviso"),String)
            End Get
            Set
                Me("MSG_TituloAviso") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Usuário ou senha inválido")>  _
        Public Property MSG_UsuarioIncorreto() As String
            Get
                Return CType(Me("MSG_UsuarioIncorreto"),String)
            End Get
            Set
                Me("MSG_UsuarioIncorreto") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("O valor do totalizador geral(GT) do ECF não confere com o registrado pelo aplica"& _ 
            "tivo.")>  _
        Public Property MSG_ValorGtNaoConfere() As String
            Get
                Return CType(Me("MSG_ValorGtNaoConfere"),String)
            End Get
            Set
                Me("MSG_ValorGtNaoConfere") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("6")>  _
        Public Property Codigo_App() As String
            Get
                Return CType(Me("Codigo_App"),String)
            End Get
            Set
                Me("Codigo_App") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\bin\Debug\Mesas\Mesa"& _ 
            "s.mdb")>  _
        Public ReadOnly Property MesasConnectionString() As String
            Get
                Return CType(Me("MesasConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Há pedidos pendentes. Use o comando 'Verificar Conexão' no menu (F11)Funções para"& _ 
            " resolver. A atualização dos cadastros só poderá ser realizada após o envio dos "& _ 
            "pedidos pendentes.")>  _
        Public Property MSG_PedidoPendentes() As String
            Get
                Return CType(Me("MSG_PedidoPendentes"),String)
            End Get
            Set
                Me("MSG_PedidoPendentes") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Número de série do ECF atual não liberado para uso com este aplicativo.")>  _
        Public Property MSG_EcfNaoLiberado() As String
            Get
                Return CType(Me("MSG_EcfNaoLiberado"),String)
            End Get
            Set
                Me("MSG_EcfNaoLiberado") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\Alrarel\MIRERIA.mdb")>  _
        Public ReadOnly Property MIRERIAConnectionString() As String
            Get
                Return CType(Me("MIRERIAConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=|DataDirectory|\Cache\dados.sdf")>  _
        Public ReadOnly Property dadosConnectionString() As String
            Get
                Return CType(Me("dadosConnectionString"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\cache.mdb")>  _
        Public ReadOnly Property cacheConnectionStringAccess() As String
            Get
                Return CType(Me("cacheConnectionStringAccess"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Data Source=|DataDirectory|\dados.sdf")>  _
        Public ReadOnly Property cacheConnectionStringCompact() As String
            Get
                Return CType(Me("cacheConnectionStringCompact"),String)
            End Get
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\Cache\Base\cache.mdb"& _ 
            ";Persist Security Info=True")>  _
        Public ReadOnly Property cacheConnectionString1() As String
            Get
                Return CType(Me("cacheConnectionString1"),String)
            End Get
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Regime tributário errado, acesse o cadastro de Empresas e corrija essa informação.")>  _
        Public Property MSG_RegimeTributarioInvalido() As String
            Get
                Return CType(Me("MSG_RegimeTributarioInvalido"),String)
            End Get
            Set
                Me("MSG_RegimeTributarioInvalido") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Concluído")>  _
        Public Property MSG_CONCLUIDO() As String
            Get
                Return CType(Me("MSG_CONCLUIDO"),String)
            End Get
            Set
                Me("MSG_CONCLUIDO") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("YOUR_APPINSIGHTS_INSTRUMENTATION_KEY")>  _
        Public Property Chave_Instrumentacao_Azure_Insighs() As String
            Get
                Return CType(Me("Chave_Instrumentacao_Azure_Insighs"),String)
            End Get
            Set
                Me("Chave_Instrumentacao_Azure_Insighs") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("CNPJ inválido")>  _
        Public Property msg_cnpj_invalido() As String
            Get
                Return CType(Me("msg_cnpj_invalido"),String)
            End Get
            Set
                Me("msg_cnpj_invalido") = value
            End Set
        End Property
        
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("CPF inválido")>  _
        Public Property msg_cpf_invalido() As String
            Get
                Return CType(Me("msg_cpf_invalido"),String)
            End Get
            Set
                Me("msg_cpf_invalido") = value
            End Set
        End Property
        
        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.ConnectionString),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=|DataDirectory|\bin\Debug\Cache\cache"& _ 
            ".mdb;Persist Security Info=True;Jet OLEDB:Database Password=YOUR_DATABASE_PASSWORD")>  _
        Public ReadOnly Property cacheConnectionString() As String
            Get
                Return CType(Me("cacheConnectionString"),String)
            End Get
        End Property
    End Class
End Namespace

Namespace My
    
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty
        
        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As Global.CalraRio.Mireria.My.MySettings
            Get
                Return Global.CalraRio.Mireria.My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
