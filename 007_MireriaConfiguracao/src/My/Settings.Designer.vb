Option Strict On
Option Explicit On


Namespace My

    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Outros_UltimoIdOneSignal() As String
            Get
                Return CType(Me("Outros_UltimoIdOneSignal"),String)
            End Get
            Set
                Me("Outros_UltimoIdOneSignal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Outros_UltimoIdLidoOneSignal() As String
            Get
                Return CType(Me("Outros_UltimoIdLidoOneSignal"),String)
            End Get
            Set
                Me("Outros_UltimoIdLidoOneSignal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Outros_MsgLidaOneSignal() As Boolean
            Get
                Return CType(Me("Outros_MsgLidaOneSignal"),Boolean)
            End Get
            Set
                Me("Outros_MsgLidaOneSignal") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property Outros_MsgLidaSangria() As Boolean
            Get
                Return CType(Me("Outros_MsgLidaSangria"),Boolean)
            End Get
            Set
                Me("Outros_MsgLidaSangria") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_SolicitarSenhaFechamentoCaixa() As Boolean
            Get
                Return CType(Me("MODULOS_SolicitarSenhaFechamentoCaixa"),Boolean)
            End Get
            Set
                Me("MODULOS_SolicitarSenhaFechamentoCaixa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property EmailContabilidade() As String
            Get
                Return CType(Me("EmailContabilidade"),String)
            End Get
            Set
                Me("EmailContabilidade") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property NT2020006_Ativada() As Boolean
            Get
                Return CType(Me("NT2020006_Ativada"),Boolean)
            End Get
            Set
                Me("NT2020006_Ativada") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property MODULOS_Gerar_Numero_Chamada() As Boolean
            Get
                Return CType(Me("MODULOS_Gerar_Numero_Chamada"),Boolean)
            End Get
            Set
                Me("MODULOS_Gerar_Numero_Chamada") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property Promocoes_IntervaloSincronizacao() As Integer
            Get
                Return CType(Me("Promocoes_IntervaloSincronizacao"),Integer)
            End Get
            Set
                Me("Promocoes_IntervaloSincronizacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao))>  _
        Public Property Promocoes_DataHoraUltimaAtualizacao() As Date
            Get
                Return CType(Me("Promocoes_DataHoraUltimaAtualizacao"),Date)
            End Get
            Set
                Me("Promocoes_DataHoraUltimaAtualizacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao))>  _
        Public Property Mireria_MercadoriaDataHoraUltimaAtualizacao() As Date
            Get
                Return CType(Me("Mireria_MercadoriaDataHoraUltimaAtualizacao"),Date)
            End Get
            Set
                Me("Mireria_MercadoriaDataHoraUltimaAtualizacao") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao))>  _
        Public Property PreVendaNumero() As Integer
            Get
                Return CType(Me("PreVendaNumero"),Integer)
            End Get
            Set
                Me("PreVendaNumero") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property VendaRecuperar_UltimoNumeroPreVenda() As Integer
            Get
                Return CType(Me("VendaRecuperar_UltimoNumeroPreVenda"),Integer)
            End Get
            Set
                Me("VendaRecuperar_UltimoNumeroPreVenda") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property DesejaInformarCPF() As Boolean
            Get
                Return CType(Me("DesejaInformarCPF"),Boolean)
            End Get
            Set
                Me("DesejaInformarCPF") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ExibirItemCancelado_Delivery() As Boolean
            Get
                Return CType(Me("ExibirItemCancelado_Delivery"),Boolean)
            End Get
            Set
                Me("ExibirItemCancelado_Delivery") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("0")>  _
        Public Property TipoNumero_Chamada() As Global.Mireria.Configuracao.Enuns.TipoNumeroChamada
            Get
                Return CType(Me("TipoNumero_Chamada"),Global.Mireria.Configuracao.Enuns.TipoNumeroChamada)
            End Get
            Set
                Me("TipoNumero_Chamada") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Auditoria_Habilitar() As Boolean
            Get
                Return CType(Me("Auditoria_Habilitar"),Boolean)
            End Get
            Set
                Me("Auditoria_Habilitar") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property Auditoria_ImprimirFechamentoCaixa() As Boolean
            Get
                Return CType(Me("Auditoria_ImprimirFechamentoCaixa"),Boolean)
            End Get
            Set
                Me("Auditoria_ImprimirFechamentoCaixa") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("60")>  _
        Public Property Auditoria_IntervaloVerificarNovamenteEmSegundos() As Integer
            Get
                Return CType(Me("Auditoria_IntervaloVerificarNovamenteEmSegundos"),Integer)
            End Get
            Set
                Me("Auditoria_IntervaloVerificarNovamenteEmSegundos") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("7")>  _
        Public Property Auditoria_DiasParaDeletarAntigas() As Integer
            Get
                Return CType(Me("Auditoria_DiasParaDeletarAntigas"),Integer)
            End Get
            Set
                Me("Auditoria_DiasParaDeletarAntigas") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SettingsProviderAttribute(GetType(Global.Mireria.Configuracao.ProvedorConfiguracao)),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ExibirItensCombo() As Boolean
            Get
                Return CType(Me("ExibirItensCombo"),Boolean)
            End Get
            Set
                Me("ExibirItensCombo") = value
            End Set
        End Property

        Public Property DoNotRaisePropertyChanged As Boolean

        Protected Overrides Sub OnPropertyChanged(sender As Object, e As Global.System.ComponentModel.PropertyChangedEventArgs)
            MyBase.OnPropertyChanged(sender, e)
            If DoNotRaisePropertyChanged Then Return
            Save()
        End Sub

    End Class
End Namespace

Namespace My

    <Global.Microsoft.VisualBasic.HideModuleNameAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Module MySettingsProperty

        <Global.System.ComponentModel.Design.HelpKeywordAttribute("My.Settings")>  _
        Friend ReadOnly Property Settings() As My.MySettings
            Get
                Return My.MySettings.Default
            End Get
        End Property
    End Module
End Namespace
