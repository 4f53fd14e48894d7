namespace Mireria.ApiFiscalNFeManager.Properties {
    
    
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.13.0.0")]
    internal sealed class Settings : global::System.Configuration.ApplicationSettingsBase {
        
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));
        
        public static Settings Default {
            get {
                return defaultInstance;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("00000000-0000-0000-0000-000000000000")]
        public string Chave_Instrumentacao_Azure_Insighs {
            get {
                return ((string)(this["Chave_Instrumentacao_Azure_Insighs"]));
            }
            set {
                this["Chave_Instrumentacao_Azure_Insighs"] = value;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("[{\"Codigo\":\"105\",\"Descricao\":\"Lote em Processamento\"},{\"Codigo\":\"203\",\"Descrica" +
            "o\":\"Rejeição: Emissor não habilitado para emissão de NF-e\"},{\"Codigo\":\"204\",\""+
            "Descricao\":\"Duplicidade de NFe\"},{\"Codigo\":\"205\",\"Descricao\":\"NF-e está dene" +
            "gada na base de dados da SEFAZ\"},{\"Codigo\":\"206\",\"Descricao\":\"NFe já está inuti" +
            "lizada na base de dados da SEFAZ.\"},{\"Codigo\":\"218\",\"Descricao\":\"NF-e já está" +
            " cancelada na base de dados da SEFAZ\"},{\"Codigo\":\"245\",\"Descricao\":\"Rejeição: C" +
            "NPJ Emitente não cadastrado\"},{\"Codigo\":\"539\",\"Descricao\":\"Duplicidade de NFe " +
            "com diferença na chave de acesso.\"}]")]
        public string CodigosContingenciaAutomatica {
            get {
                return ((string)(this["CodigosContingenciaAutomatica"]));
            }
            set {
                this["CodigosContingenciaAutomatica"] = value;
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute(@"[
 {
   ""ID"": 1,
   ""CST"": 0,
   ""Descricao"": ""Tributada integralmente."",
   ""DestacarICMS"": 1,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N02"",
   ""ST"": ""01"",
   ""CSTEquivalente"": 0,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 2,
   ""CST"": 10,
   ""Descricao"": ""Tributada e com cobrança do ICMS por substituição tributária"",
   ""DestacarICMS"": 1,
   ""DestacarICMSST"": 1,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N03"",
   ""ST"": ""01"",
   ""CSTEquivalente"": 10,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 3,
   ""CST"": 40,
   ""Descricao"": ""Isenta"",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 1,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N06"",
   ""ST"": ""II"",
   ""CSTEquivalente"": 40,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 4,
   ""CST"": 20,
   ""Descricao"": ""Com redução da base de cálculo"",
   ""DestacarICMS"": 1,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 1,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N04"",
   ""ST"": """",
   ""CSTEquivalente"": 20,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 1
 },
 {
   ""ID"": 5,
   ""CST"": 41,
   ""Descricao"": ""Não tributada"",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 1,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N06"",
   ""ST"": """",
   ""CSTEquivalente"": 41,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 6,
   ""CST"": 50,
   ""Descricao"": ""Suspensão"",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 1,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N06"",
   ""ST"": """",
   ""CSTEquivalente"": 50,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 7,
   ""CST"": 51,
   ""Descricao"": ""Diferimento - A exigência do preenchimento das informações do ICMS diferido fica à critério de cada UF"",
   ""DestacarICMS"": 1,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N07"",
   ""ST"": """",
   ""CSTEquivalente"": 51,
   ""PossuiDiferimentoICMS"": 1,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 8,
   ""CST"": 60,
   ""Descricao"": ""ICMS cobrado anteriormente por substituição tributária"",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N08"",
   ""ST"": ""FF"",
   ""CSTEquivalente"": 60,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 9,
   ""CST"": 70,
   ""Descricao"": ""Com redução de base de cálculo e cobrança do ICMS por substituição tributária"",
   ""DestacarICMS"": 1,
   ""DestacarICMSST"": 1,
   ""PossuiDesoneracaoICMS"": 1,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N09"",
   ""ST"": """",
   ""CSTEquivalente"": 70,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 1
 },
 {
   ""ID"": 10,
   ""CST"": 90,
   ""Descricao"": ""Outros"",
   ""DestacarICMS"": 1,
   ""DestacarICMSST"": 1,
   ""PossuiDesoneracaoICMS"": 1,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N10"",
   ""ST"": """",
   ""CSTEquivalente"": 90,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 11,
   ""CST"": 30,
   ""Descricao"": ""Isenta ou não tributada e com cobrança do ICMS por substituição tributária"",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 1,
   ""PossuiDesoneracaoICMS"": 1,
   ""CRT"": 3,
   ""CodigoLinhaN"": ""N05"",
   ""ST"": ""FF"",
   ""CSTEquivalente"": 30,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 12,
   ""CST"": 101,
   ""Descricao"": ""Tributada pelo Simples Nacional com permissão de crédito."",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10c"",
   ""ST"": ""01"",
   ""CSTEquivalente"": 101,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 13,
   ""CST"": 102,
   ""Descricao"": ""Tributada pelo Simples Nacional sem permissão de crédito."",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10d"",
   ""ST"": ""01"",
   ""CSTEquivalente"": 102,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 14,
   ""CST"": 103,
   ""Descricao"": ""Isenção."",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10d"",
   ""ST"": ""II"",
   ""CSTEquivalente"": 103,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 15,
   ""CST"": 300,
   ""Descricao"": ""Imune."",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10d"",
   ""ST"": """",
   ""CSTEquivalente"": 300,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 16,
   ""CST"": 400,
   ""Descricao"": ""Não tributada pelo Simples Nacional."",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10d"",
   ""ST"": """",
   ""CSTEquivalente"": 400,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 17,
   ""CST"": 201,
   ""Descricao"": ""Tributada pelo Simples Nacional com permissão de crédito e com cobrança do ICMS por Substituição Tributária"",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 1,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10e"",
   ""ST"": ""01"",
   ""CSTEquivalente"": 201,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 18,
   ""CST"": 202,
   ""Descricao"": ""Tributada pelo Simples Nacional sem permissão de crédito e com cobrança do ICMS por Substituição Tributária."",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 1,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10f"",
   ""ST"": ""01"",
   ""CSTEquivalente"": 202,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 19,
   ""CST"": 203,
   ""Descricao"": ""Isenção do ICMS nos Simples Nacional para faixa de receita bruta e com cobrança do ICMS por Substituição Tributária."",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 1,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10f"",
   ""ST"": """",
   ""CSTEquivalente"": 203,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 20,
   ""CST"": 500,
   ""Descricao"": ""ICMS cobrado anteriormente por substituição tributária (substituído) ou por antecipação."",
   ""DestacarICMS"": 0,
   ""DestacarICMSST"": 0,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10g"",
   ""ST"": ""FF"",
   ""CSTEquivalente"": 500,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 },
 {
   ""ID"": 21,
   ""CST"": 900,
   ""Descricao"": ""Outros"",
   ""DestacarICMS"": 1,
   ""DestacarICMSST"": 1,
   ""PossuiDesoneracaoICMS"": 0,
   ""CRT"": 0,
   ""CodigoLinhaN"": ""N10h"",
   ""ST"": """",
   ""CSTEquivalente"": 900,
   ""PossuiDiferimentoICMS"": 0,
   ""PossuiReducaoICMS"": 0
 }
]")]
        public string NFE_CST {
            get {
                return ((string)(this["NFE_CST"]));
            }
        }
        
        [global::System.Configuration.ApplicationScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute(@"[
 {
   ""UF"": ""AC"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""AL"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""AM"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""AP"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""BA"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""CE"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""DF"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""ES"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""GO"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""MA"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""MT"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""MS"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""MG"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""PA"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""PB"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""PR"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""PE"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""PI"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""RN"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""RS"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""RJ"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""RO"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""RR"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""SC"",
   ""ALIQ"": 17
 },
 {
   ""UF"": ""SP"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""SE"",
   ""ALIQ"": 18
 },
 {
   ""UF"": ""TO"",
   ""ALIQ"": 18
 }
]")]
        public string NFCE_REGRASFISCAIS {
            get {
                return ((string)(this["NFCE_REGRASFISCAIS"]));
            }
        }
    }
}
