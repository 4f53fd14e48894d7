Namespace My

    <Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.8.0.0"),  _
     Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Partial Friend NotInheritable Class MySettings
        Inherits Global.System.Configuration.ApplicationSettingsBase

        Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()),MySettings)

        Public Shared ReadOnly Property [Default]() As MySettings
            Get
                Return defaultInstance
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_SVRS_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_SVRS_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_SVRS_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_SVRS_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_SVRS_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_SVRS_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_SVRS_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_SVRS_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_SVRS_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_SVRS_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_SVRS_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_SVRS_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_RS_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_RS_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_RS_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_RS_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_RS_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_RS_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_RS_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_RS_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_RS_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_RS_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_RS_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_RS_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NfeAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_AM_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_AM_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NfeConsulta2")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_AM_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_AM_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NfeInutilizacao2")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_AM_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_AM_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NfeRetAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_AM_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_AM_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NfeStatusServico2")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_AM_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_AM_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/RecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_AM_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_AM_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.pr.gov.br/nfce/NFeAutorizacao3")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_PR_NFeAutorizacao_NfeAutorizacao3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_PR_NFeAutorizacao_NfeAutorizacao3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.pr.gov.br/nfce/NFeConsulta3")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_PR_NfeConsultaProtocolo_NfeConsulta3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_PR_NfeConsultaProtocolo_NfeConsulta3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.pr.gov.br/nfce/NFeInutilizacao3")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_PR_NfeInutilizacao_NfeInutilizacao3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_PR_NfeInutilizacao_NfeInutilizacao3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.pr.gov.br/nfce/NFeRetAutorizacao3")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_PR_NFeRetAutorizacao_NfeRetAutorizacao3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_PR_NFeRetAutorizacao_NfeRetAutorizacao3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.pr.gov.br/nfce/NFeStatusServico3")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_PR_NfeStatusServico_NfeStatusServico3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_PR_NfeStatusServico_NfeStatusServico3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.pr.gov.br/nfce/NFeRecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_PR_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_PR_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_MT_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_MT_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NfeConsulta2")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_MT_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_MT_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NfeInutilizacao2")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_MT_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_MT_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NfeRetAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_MT_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_MT_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NfeStatusServico2")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_MT_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_MT_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/RecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_MT_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_MT_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVRS_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVRS_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVRS_NFeAutorizacao_NfeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVRS_NFeAutorizacao_NfeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVRS_NfeConsulta_NfeConsulta4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVRS_NfeConsulta_NfeConsulta4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVRS_NfeInutilizacao_NfeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVRS_NfeInutilizacao_NfeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVRS_RecepcaoEvento_RecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVRS_RecepcaoEvento_RecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVRS_NFeRetAutorizacao_NfeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVRS_NFeRetAutorizacao_NfeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVRS_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVRS_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVRS_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVRS_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVRS_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVRS_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVRS_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVRS_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NfeAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AM_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AM_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/CadConsultaCadastro2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AM_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AM_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NfeConsulta2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AM_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AM_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NfeInutilizacao2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AM_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AM_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NfeRetAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AM_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AM_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NfeStatusServico2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AM_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AM_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/RecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AM_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AM_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NfeAutorizacao/NfeAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_BA_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_BA_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/nfenw/CadConsultaCadastro2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_BA_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_BA_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NfeConsulta/NfeConsulta.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_BA_NfeConsultaProtocolo_NfeConsulta() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_BA_NfeConsultaProtocolo_NfeConsulta"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NfeInutilizacao/NfeInutilizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_BA_NfeInutilizacao_NfeInutilizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_BA_NfeInutilizacao_NfeInutilizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NfeRetAutorizacao/NfeRetAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_BA_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_BA_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NfeStatusServico/NfeStatusServico.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_BA_NfeStatusServico_NfeStatusServico() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_BA_NfeStatusServico_NfeStatusServico"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/sre/recepcaoevento.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_BA_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_BA_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.ce.gov.br:80/nfe2/services/NfeAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_CE_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_CE_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.ce.gov.br:80/nfe2/services/CadConsultaCadastro2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_CE_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_CE_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.ce.gov.br:80/nfe2/services/NfeConsulta2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_CE_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_CE_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.ce.gov.br:80/nfe2/services/NfeInutilizacao2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_CE_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_CE_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ce.gov.br/nfe2/services/NfeRetAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_CE_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_CE_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.ce.gov.br:80/nfe2/services/NfeStatusServico2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_CE_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_CE_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.ce.gov.br:80/nfe2/services/RecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_CE_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_CE_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.go.gov.br:80/nfe/services/v2/NfeAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.go.gov.br:80/nfe/services/v2/CadConsultaCadastro2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.go.gov.br/nfe/services/v2/NfeConsulta2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.go.gov.br:80/nfe/services/v2/NfeInutilizacao2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.go.gov.br:80/nfe/services/v2/NfeRetAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.go.gov.br:80/nfe/services/v2/NfeStatusServico2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfe.sefaz.go.gov.br:80/nfe/services/v2/RecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NfeAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MG_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MG_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/cadconsultacadastro2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_NfeConsultaCadastro1_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_NfeConsultaCadastro1_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NfeConsulta2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_NfeConsultaProtocolo1_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_NfeConsultaProtocolo1_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NfeInutilizacao2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MG_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MG_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NfeRetAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MG_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MG_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/RecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MG_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MG_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.ms.gov.br:443/producao/services2/NfeAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MS_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MS_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.ms.gov.br:443/producao/services2/CadConsultaCadastro2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MS_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MS_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.ms.gov.br:443/producao/services2/NfeConsulta2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MS_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MS_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.ms.gov.br:443/producao/services2/NfeInutilizacao2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MS_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MS_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.ms.gov.br:443/producao/services2/NfeRetAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MS_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MS_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.ms.gov.br:443/producao/services2/NfeStatusServico2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MS_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MS_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.ms.gov.br:443/producao/services2/RecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MS_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MS_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MT_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MT_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.mt.gov.br/nfews/v2/services/CadConsultaCadastro2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MT_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MT_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeConsulta2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MT_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MT_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeInutilizacao2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MT_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MT_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeRetAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MT_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MT_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeStatusServico2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MT_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MT_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.mt.gov.br/nfews/v2/services/RecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MT_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MT_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PE_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PE_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/CadConsultaCadastro2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PE_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PE_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfehomolog.sefaz.pe.gov.br/nfe-service/services/NfeConsulta2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PE_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PE_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeInutilizacao2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PE_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PE_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeRetAutorizacao")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PE_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PE_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NfeStatusServico2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PE_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PE_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/RecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PE_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PE_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.pr.gov.br/nfe/NFeAutorizacao3")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PR_NFeAutorizacao_NfeAutorizacao3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PR_NFeAutorizacao_NfeAutorizacao3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.pr.gov.br/nfe/CadConsultaCadastro2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PR_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PR_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.pr.gov.br/nfe/NFeConsulta3")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PR_NfeConsultaProtocolo_NfeConsulta3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PR_NfeConsultaProtocolo_NfeConsulta3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.pr.gov.br/nfe/NFeInutilizacao3")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PR_NfeInutilizacao_NfeInutilizacao3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PR_NfeInutilizacao_NfeInutilizacao3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.pr.gov.br/nfe/NFeRetAutorizacao3")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PR_NFeRetAutorizacao_NfeRetAutorizacao3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PR_NFeRetAutorizacao_NfeRetAutorizacao3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.pr.gov.br/nfe/NFeStatusServico3")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PR_NfeStatusServico_NfeStatusServico3() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PR_NfeStatusServico_NfeStatusServico3"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.pr.gov.br/nfe/NFeRecepcaoEvento")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_PR_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_PR_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_RS_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_RS_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://cad.sefazrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_RS_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_RS_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_RS_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_RS_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_RS_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_RS_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_RS_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_RS_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_RS_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_RS_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_RS_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_RS_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nfeautorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SP_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SP_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/cadconsultacadastro2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SP_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SP_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nfeconsulta2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_RS_NfeConsultaProtocolo1_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_RS_NfeConsultaProtocolo1_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nfeinutilizacao2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SP_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SP_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nferetautorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SP_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SP_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nfestatusservico2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SP_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SP_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/recepcaoevento.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SP_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SP_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://cad.svrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVRS_NfeConsultaCadastro_CadConsultaCadastro2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVRS_NfeConsultaCadastro_CadConsultaCadastro2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVRS_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVRS_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NfeAutorizacao/NfeAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVAN_NFeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVAN_NFeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NfeConsulta2/NfeConsulta2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVAN_NfeConsultaProtocolo_NfeConsulta2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVAN_NfeConsultaProtocolo_NfeConsulta2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NfeInutilizacao2/NfeInutilizacao2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVAN_NfeInutilizacao_NfeInutilizacao2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVAN_NfeInutilizacao_NfeInutilizacao2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NfeRetAutorizacao/NfeRetAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVAN_NFeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVAN_NFeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NfeStatusServico2/NfeStatusServico2.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVAN_NfeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVAN_NfeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/RecepcaoEvento/RecepcaoEvento.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVAN_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVAN_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www1.nfe.fazenda.gov.br/NFeDistribuicaoDFe/NFeDistribuicaoDFe.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AN_NFeDistribuicaoDFe_NFeDistribuicaoDFe() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AN_NFeDistribuicaoDFe_NFeDistribuicaoDFe"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.nfe.fazenda.gov.br/NfeDownloadNF/NfeDownloadNF.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AN_NfeDownloadNF_NfeDownloadNF() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AN_NfeDownloadNF_NfeDownloadNF"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.nfe.fazenda.gov.br/RecepcaoEvento/RecepcaoEvento.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_AN_RecepcaoEvento_RecepcaoEvento() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_AN_RecepcaoEvento_RecepcaoEvento"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://hom.nfe.fazenda.gov.br/NFeRecepcaoEvento4/NFeRecepcaoEvento4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_AN_NFeRecepcaoEvento4_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_AN_NFeRecepcaoEvento4_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfeh.sefaz.ce.gov.br:80/nfe4/services/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_CE_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_CE_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfeh.sefaz.ce.gov.br:80/nfe4/services/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_CE_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_CE_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfeh.sefaz.ce.gov.br:80/nfe4/services/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_CE_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_CE_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfeh.sefaz.ce.gov.br:80/nfe4/services/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_CE_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_CE_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfeh.sefaz.ce.gov.br:80/nfe4/services/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_CE_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_CE_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfeh.sefaz.ce.gov.br:80/nfe4/services/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_CE_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_CE_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/CadConsultaCadastro4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_GO_CadConsultaCadastro_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_GO_CadConsultaCadastro_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_GO_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_GO_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_GO_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_GO_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_GO_NFeInutilizacao1_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_GO_NFeInutilizacao1_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_GO_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_GO_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_GO_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_GO_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_GO_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_GO_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://hnfe.fazenda.mg.gov.br/nfe2/services/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MG_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MG_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://hnfe.fazenda.mg.gov.br/nfe2/services/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MG_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MG_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homologacao.nfe.sefa.pr.gov.br/nfe/CadConsultaCadastro4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PR_CadConsultaCadastro_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PR_CadConsultaCadastro_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PR_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PR_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PR_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PR_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PR_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PR_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PR_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PR_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PR_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PR_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homologacao.nfe.sefa.pr.gov.br/nfe/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PR_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PR_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_RS_NFeAutorizacao_NfeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_RS_NFeAutorizacao_NfeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_RS_NfeConsulta4_NfeConsulta4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_RS_NfeConsulta4_NfeConsulta4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.sefazrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_RS_nfeinutilizacao_NfeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_RS_nfeinutilizacao_NfeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_RS_NFeRetAutorizacao_NfeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_RS_NFeRetAutorizacao_NfeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.sefazrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_RS_NfeStatusServico_NfeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_RS_NfeStatusServico_NfeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.sefazrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_RS_recepcaoevento_RecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_RS_recepcaoevento_RecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homologacao.nfe.fazenda.sp.gov.br/ws/cadconsultacadastro4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SP_cadconsultacadastro_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SP_cadconsultacadastro_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NFeStatusServico4/NFeStatusServico4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_BA_NFeStatusServico4_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_BA_NFeStatusServico4_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefaz.mt.gov.br/nfews/v2/services/NfeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MT_NfeStatusServico_NfeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MT_NfeStatusServico_NfeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NFeAutorizacao4/NFeAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_BA_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_BA_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefaz.mt.gov.br/nfews/v2/services/NfeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MT_NfeAutorizacao_NfeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MT_NfeAutorizacao_NfeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NFeRetAutorizacao4/NFeRetAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_BA_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_BA_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefaz.mt.gov.br/nfews/v2/services/NfeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MT_NfeRetAutorizacao_NfeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MT_NfeRetAutorizacao_NfeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NFeConsultaProtocolo4/NFeConsultaProtocolo4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_BA_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_BA_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NFeRecepcaoEvento4/NFeRecepcaoEvento4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_BA_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_BA_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefaz.mt.gov.br/nfews/v2/services/RecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MT_RecepcaoEvento_RecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MT_RecepcaoEvento_RecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/NFeInutilizacao4/NFeInutilizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_BA_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_BA_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefaz.mt.gov.br/nfews/v2/services/NfeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MT_NfeInutilizacao_NfeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MT_NfeInutilizacao_NfeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ba.gov.br/webservices/CadConsultaCadastro4/CadConsultaCadastro4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_BA_CadConsultaCadastro_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_BA_CadConsultaCadastro_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefaz.mt.gov.br/nfews/v2/services/CadConsultaCadastro4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MT_CadConsultaCadastro_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MT_CadConsultaCadastro_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://cad.sefazrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_RS_cadconsultacadastro_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_RS_cadconsultacadastro_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://cad.svrs.rs.gov.br/ws/cadconsultacadastro/cadconsultacadastro4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVRS_cadconsultacadastro_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVRS_cadconsultacadastro_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PE_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PE_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PE_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PE_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PE_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PE_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PE_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PE_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PE_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PE_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.pe.gov.br/nfe-service/services/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_PE_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_PE_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NfeStatus2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MG_NFeStatusServico_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MG_NFeStatusServico_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NfeStatus2")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_MG_NFeStatusServico_Alternativo_NfeStatusServico2() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_MG_NFeStatusServico_Alternativo_NfeStatusServico2"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MG_NFeStatusServico_Alternativo_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MG_NFeStatusServico_Alternativo_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe-homologacao.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVRS_NfeStatusServico_NfeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVRS_NfeStatusServico_NfeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nfestatusservico4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SP_nfestatusservico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SP_nfestatusservico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.svc.fazenda.gov.br/NfeAutorizacao/NfeAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVCAN_NfeAutorizacao_NfeAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVCAN_NfeAutorizacao_NfeAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.svc.fazenda.gov.br/NfeRetAutorizacao/NfeRetAutorizacao.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe_SVCAN_NfeRetAutorizacao_NfeRetAutorizacao() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe_SVCAN_NfeRetAutorizacao_NfeRetAutorizacao"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.svc.fazenda.gov.br/NFeAutorizacao4/NFeAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVCAN_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVCAN_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.svc.fazenda.gov.br/NFeRetAutorizacao4/NFeRetAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVCAN_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVCAN_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe_GO_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe_GO_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_GO_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_GO_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_GO_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_GO_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_GO_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_GO_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_GO_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_GO_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/CadConsultaCadastro4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_GO_CadConsultaCadastro_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_GO_CadConsultaCadastro_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://homolog.sefaz.go.gov.br:443/nfe/services/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_GO_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_GO_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce-homologacao.svrs.rs.gov.br/ws/NfeAutorizacao/NFeAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_SVRS_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_SVRS_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce-homologacao.svrs.rs.gov.br/ws/NfeRetAutorizacao/NFeRetAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_SVRS_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_SVRS_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce-homologacao.svrs.rs.gov.br/ws/nfeinutilizacao/nfeinutilizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_SVRS_nfeinutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_SVRS_nfeinutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce-homologacao.svrs.rs.gov.br/ws/NfeConsulta/NfeConsulta4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_SVRS_NfeConsulta_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_SVRS_NfeConsulta_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce-homologacao.svrs.rs.gov.br/ws/NfeStatusServico/NfeStatusServico4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_SVRS_NfeStatusServico_NfeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_SVRS_NfeStatusServico_NfeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce-homologacao.svrs.rs.gov.br/ws/recepcaoevento/recepcaoevento4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_SVRS_recepcaoevento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_SVRS_recepcaoevento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nfeautorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_WSNFe4_SP_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_WSNFe4_SP_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nferetautorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SP_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SP_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nfeconsultaprotocolo4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SP_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SP_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nfeinutilizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SP_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SP_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.sp.gov.br/ws/nferecepcaoevento4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SP_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SP_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NfeConsulta4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_AM_NfeConsulta_NfeConsulta4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_AM_NfeConsulta_NfeConsulta4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NfeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_AM_NfeStatusServico_NfeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_AM_NfeStatusServico_NfeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NfeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_AM_NfeInutilizacao_NfeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_AM_NfeInutilizacao_NfeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_AM_NfeAutorizacao_NfeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_AM_NfeAutorizacao_NfeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/NfeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_AM_NfeRetAutorizacao_NfeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_AM_NfeRetAutorizacao_NfeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.am.gov.br/services2/services/RecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_AM_RecepcaoEvento_RecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_AM_RecepcaoEvento_RecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.mt.gov.br/nfews/v2/services/NfeConsulta4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MT_NfeConsulta_NfeConsulta4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MT_NfeConsulta_NfeConsulta4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefa.pr.gov.br/nfce/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_PR_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_PR_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefa.pr.gov.br/nfce/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_PR_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_PR_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefa.pr.gov.br/nfce/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_PR_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_PR_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefa.pr.gov.br/nfce/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_PR_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_PR_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefa.pr.gov.br/nfce/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_PR_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_PR_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefa.pr.gov.br/nfce/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_PR_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_PR_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NfeConsulta4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_AM_NfeConsulta_NfeConsulta4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_AM_NfeConsulta_NfeConsulta4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NfeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_AM_NfeStatusServico_NfeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_AM_NfeStatusServico_NfeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NfeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_AM_NfeInutilizacao_NfeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_AM_NfeInutilizacao_NfeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_AM_NfeAutorizacao_NfeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_AM_NfeAutorizacao_NfeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/NfeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_AM_NfeRetAutorizacao_NfeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_AM_NfeRetAutorizacao_NfeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.am.gov.br/nfce-services/services/RecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_AM_RecepcaoEvento_RecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_AM_RecepcaoEvento_RecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NFeStatusServico4/NFeStatusServico4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVAN_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVAN_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NFeConsultaProtocolo4/NFeConsultaProtocolo4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVAN_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVAN_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NFeAutorizacao4/NFeAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVAN_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVAN_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NFeInutilizacao4/NFeInutilizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVAN_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVAN_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NFeRecepcaoEvento4/NFeRecepcaoEvento4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVAN_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVAN_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://www.sefazvirtual.fazenda.gov.br/NFeRetAutorizacao4/NFeRetAutorizacao4.asmx")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_SVAN_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_SVAN_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NfeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MT_NfeAutorizacao_NfeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MT_NfeAutorizacao_NfeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MT_NfeRetAutorizacao_NfeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MT_NfeRetAutorizacao_NfeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NfeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MT_NfeInutilizacao_NfeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MT_NfeInutilizacao_NfeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NfeConsulta4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MT_NfeConsulta_NfeConsulta4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MT_NfeConsulta_NfeConsulta4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/NfeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MT_NfeStatusServico_NfeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MT_NfeStatusServico_NfeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.mt.gov.br/nfcews/services/RecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MT_RecepcaoEvento_RecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MT_RecepcaoEvento_RecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.mg.gov.br:443/nfce/services/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MG_NFeRecepcaoEvento_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MG_NFeRecepcaoEvento_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.mg.gov.br:443/nfce/services/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MG_NFeConsultaProtocolo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MG_NFeConsultaProtocolo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.mg.gov.br:443/nfce/services/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MG_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MG_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.mg.gov.br:443/nfce/services/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MG_NFeInutilizacao_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MG_NFeInutilizacao_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.mg.gov.br:443/nfce/services/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MG_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MG_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.fazenda.mg.gov.br:443/nfce/services/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MG_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MG_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://hnfe.fazenda.mg.gov.br/nfe2/services/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MG_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MG_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MG_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MG_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MG_NFeConsultaProtocolo_Alternativo_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MG_NFeConsultaProtocolo_Alternativo_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.fazenda.mg.gov.br/nfe2/services/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MG_NFeRecepcaoEvento_Alternativo_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MG_NFeRecepcaoEvento_Alternativo_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ms.gov.br:443/ws/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MS_NFeInutilizacao4_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MS_NFeInutilizacao4_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ms.gov.br:443/ws/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MS_NFeConsultaProtocolo4_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MS_NFeConsultaProtocolo4_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ms.gov.br:443/ws/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MS_NFeStatusServico4_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MS_NFeStatusServico4_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ms.gov.br:443/ws/CadConsultaCadastro4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MS_CadConsultaCadastro4_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MS_CadConsultaCadastro4_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ms.gov.br:443/ws/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MS_NFeRecepcaoEvento4_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MS_NFeRecepcaoEvento4_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ms.gov.br:443/ws/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MS_NFeAutorizacao4_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MS_NFeAutorizacao4_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfe.sefaz.ms.gov.br:443/ws/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFe4_MS_NFeRetAutorizacao4_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFe4_MS_NFeRetAutorizacao4_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ms.gov.br:443/ws/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MS_NFeAutorizacao4_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MS_NFeAutorizacao4_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ms.gov.br:443/ws/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MS_NFeRetAutorizacao4_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MS_NFeRetAutorizacao4_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ms.gov.br:443/ws/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MS_NFeRecepcaoEvento4_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MS_NFeRecepcaoEvento4_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ms.gov.br:443/ws/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MS_NFeInutilizacao4_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MS_NFeInutilizacao4_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ms.gov.br/ws/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MS_NFeConsultaProtocolo4_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MS_NFeConsultaProtocolo4_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ms.gov.br/ws/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_MS_NFeStatusServico4_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_MS_NFeStatusServico4_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ce.gov.br/nfce4/services/NFeAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_CE_NFeAutorizacao_NFeAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_CE_NFeAutorizacao_NFeAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ce.gov.br/nfce4/services/NFeRetAutorizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_CE_NFeRetAutorizacao_NFeRetAutorizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_CE_NFeRetAutorizacao_NFeRetAutorizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ce.gov.br/nfce4/services/NFeInutilizacao4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_CE_NFeInutilizacao1_NFeInutilizacao4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_CE_NFeInutilizacao1_NFeInutilizacao4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ce.gov.br/nfce4/services/NFeConsultaProtocolo4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_CE_NFeConsultaProtocolo1_NFeConsultaProtocolo4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_CE_NFeConsultaProtocolo1_NFeConsultaProtocolo4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ce.gov.br/nfce4/services/NFeStatusServico4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_CE_NFeStatusServico_NFeStatusServico4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_CE_NFeStatusServico_NFeStatusServico4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("http://nfce.sefaz.ce.gov.br:80/nfce4/services/CadConsultaCadastro4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_CE_CadConsultaCadastro_CadConsultaCadastro4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_CE_CadConsultaCadastro_CadConsultaCadastro4"),String)
            End Get
        End Property

        <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.SpecialSettingAttribute(Global.System.Configuration.SpecialSetting.WebServiceUrl),  _
         Global.System.Configuration.DefaultSettingValueAttribute("https://nfce.sefaz.ce.gov.br/nfce4/services/NFeRecepcaoEvento4")>  _
        Public ReadOnly Property NFeManager_API_wsNFCe4_CE_NFeRecepcaoEvento1_NFeRecepcaoEvento4() As String
            Get
                Return CType(Me("NFeManager_API_wsNFCe4_CE_NFeRecepcaoEvento1_NFeRecepcaoEvento4"),String)
            End Get
        End Property

        ''' <summary>
        ''' Empty: each client goes to its own SEFAZ address. Set (e.g. http://127.0.0.1:8080): every client goes to
        ''' this server instead, with its service's path.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property SefazUrlBase() As String
            Get
                Return CType(Me("SefazUrlBase"),String)
            End Get
            Set
                Me("SefazUrlBase") = value
            End Set
        End Property
    End Class
End Namespace
