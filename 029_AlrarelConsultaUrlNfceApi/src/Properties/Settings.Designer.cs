namespace Alrarel.ConsultaUrlNfce.Api.Properties {
    
    
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "16.10.0.0")]
    internal sealed partial class Settings : global::System.Configuration.ApplicationSettingsBase {
        
        private static Settings defaultInstance = ((Settings)(global::System.Configuration.ApplicationSettingsBase.Synchronized(new Settings())));
        
        public static Settings Default {
            get {
                return defaultInstance;
            }
        }
        
        [global::System.Configuration.UserScopedSettingAttribute()]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        [global::System.Configuration.DefaultSettingValueAttribute("[{\"uf\":\"AC\",\"codigo_uf\":12,\"descricao\":\"Acre\",\"url_homologacao_consulta" +
            "\":\"www.sefaznet.ac.gov.br/nfce/consulta\",\"url_homologacao_qrcode\":\"http://www" +
            ".hml.sefaznet.ac.gov.br/nfce/qrcode?\",\"url_producao_consulta\":\"www.sefaznet.ac" +
            ".gov.br/nfce/consulta\",\"url_producao_qrcode\":\"http://www.sefaznet.ac.gov.br/nfce/" +
            "qrcode?\"},{\"uf\":\"AL\",\"codigo_uf\":27,\"descricao\":\"Alagoas\",\"url_homologacao_cons" +
            "ulta\":\"www.sefaz.al.gov.br/nfce/consulta\",\"url_homologacao_qrcode\":\"http://nfce.s" +
            "efaz.al.gov.br/QRCode/consultarNFCe.jsp\",\"url_producao_consulta\":\"www.sefaz.al.gov" +
            ".br/nfce/consulta\",\"url_producao_qrcode\":\"http://nfce.sefaz.al.gov.br/QRCode/consu" +
            "ltarNFCe.jsp\"},{\"uf\":\"AM\",\"codigo_uf\":13,\"descricao\":\"Amazonas\",\"url_homologacao" +
            "_consulta\":\"www.sefaz.am.gov.br/nfce/consulta\",\"url_homologacao_qrcode\":\"sistemas" +
            ".sefaz.am.gov.br/nfceweb/consultarNFCe.jsp?\",\"url_producao_consulta\":\"www.sefaz.am" +
            ".gov.br/nfce/consulta\",\"url_producao_qrcode\":\"homnfce.sefaz.am.gov.br/nfceweb/cons" +
            "ultarNFCe.jsp?\"},{\"uf\":\"AP\",\"codigo_uf\":16,\"descricao\":\"Amapá\",\"url_homologacao_c" +
            "onsulta\":\"www.sefaz.ap.gov.br/nfce/consulta\",\"url_homologacao_qrcode\":\"https://ww" +
            "w.sefaz.ap.gov.br/nfcehml/nfce.php\",\"url_producao_consulta\":\"www.sefaz.ap.gov.br/nf" +
            "ce/consulta\",\"url_producao_qrcode\":\"https://www.sefaz.ap.gov.br/nfce/nfcep.php\"},{" +
            "\"uf\":\"BA\",\"codigo_uf\":29,\"descricao\":\"Bahia\",\"url_homologacao_consulta\":\"http:/" +
            "/hinternet.sefaz.ba.gov.br/nfce/consulta\",\"url_homologacao_qrcode\":\"http://nfe.sefa" +
            "z.ba.gov.br/servicos/nfce/qrcode.aspx\",\"url_producao_consulta\":\"www.sefaz.ba.gov.br" +
            "/nfce/consulta\",\"url_producao_qrcode\":\"http://nfe.sefaz.ba.gov.br/servicos/nfce/qr" +
            "code.aspx\"},{\"uf\":\"CE\",\"codigo_uf\":23,\"descricao\":\"Ceará\",\"url_homologacao_consu" +
            "lta\":\"www.sefaz.ce.gov.br/nfce/consulta\",\"url_homologacao_qrcode\":\"http://nfceh.s" +
            "efaz.ce.gov.br/pages/ShowNFCe.html\",\"url_producao_consulta\":\"www.sefaz.ce.gov.br/nf" +
            "ce/consulta\",\"url_producao_qrcode\":\"http://nfce.sefaz.ce.gov.br/pages/ShowNFCe.html" +
            "\"},{\"uf\":\"DF\",\"codigo_uf\":53,\"descricao\":\"Distrito Federal\",\"url_homologacao_co" +
            "nsulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\":null,\"url_produ" +
            "cao_qrcode\":null},{\"uf\":\"ES\",\"codigo_uf\":32,\"descricao\":\"Espírito Santo\",\"url_hom" +
            "ologacao_consulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\":null," +
            "\"url_producao_qrcode\":null},{\"uf\":\"GO\",\"codigo_uf\":52,\"descricao\":\"Goiás\",\"url_" +
            "homologacao_consulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\":nu" +
            "ll,\"url_producao_qrcode\":null},{\"uf\":\"MA\",\"codigo_uf\":21,\"descricao\":\"Maranhão\"" +
            ",\"url_homologacao_consulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consu" +
            "lta\":null,\"url_producao_qrcode\":null},{\"uf\":\"MG\",\"codigo_uf\":31,\"descricao\":\"Mi" +
            "nas Gerais\",\"url_homologacao_consulta\":\"http://hnfce.fazenda.mg.gov.br/portalnfce/\"" +
            ",\"url_homologacao_qrcode\":\"https://nfce.fazenda.mg.gov.br/portalnfce/sistema/qrcode" +
            ".xhtml\",\"url_producao_consulta\":\"http://nfce.fazenda.mg.gov.br/portalnfce\",\"url_pro" +
            "ducao_qrcode\":\"https://nfce.fazenda.mg.gov.br/portalnfce/sistema/qrcode.xhtml\"},{\"u" +
            "f\":\"MS\",\"codigo_uf\":50,\"descricao\":\"Mato Grosso do Sul\",\"url_homologacao_consulta" +
            "\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\":null,\"url_producao_qr" +
            "code\":null},{\"uf\":\"MT\",\"codigo_uf\":51,\"descricao\":\"Mato Grosso\",\"url_homologacao" +
            "_consulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\":null,\"url_pr" +
            "oducao_qrcode\":null},{\"uf\":\"PA\",\"codigo_uf\":15,\"descricao\":\"Pará\",\"url_homologaca" +
            "o_consulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\":null,\"url_p" +
            "roducao_qrcode\":null},{\"uf\":\"PB\",\"codigo_uf\":25,\"descricao\":\"Paraíba\",\"url_homol" +
            "ogacao_consulta\":\"www.receita.pb.gov.br/nfcehom\",\"url_homologacao_qrcode\":\"http://" +
            "www.receita.pb.gov.br/nfcehom\",\"url_producao_consulta\":\"www.receita.pb.gov.br/nfce/" +
            "consulta\",\"url_producao_qrcode\":\"http://www.receita.pb.gov.br/nfce\"},{\"uf\":\"PE\",\"" +
            "codigo_uf\":26,\"descricao\":\"Pernambuco\",\"url_homologacao_consulta\":\"nfce.sefaz.pe." +
            "gov.br/nfce/consulta \",\"url_homologacao_qrcode\":\"http://nfcehomolog.sefaz.pe.gov.br" +
            "/nfce/consulta\",\"url_producao_consulta\":\"nfce.sefaz.pe.gov.br/nfce/consulta \",\"url" +
            "_producao_qrcode\":\"http://nfce.sefaz.pe.gov.br/nfce/consulta\"},{\"uf\":\"PI\",\"codigo_u" +
            "f\":22,\"descricao\":\"Piauí\",\"url_homologacao_consulta\":null,\"url_homologacao_qrcode\"" +
            ":null,\"url_producao_consulta\":null,\"url_producao_qrcode\":null},{\"uf\":\"PR\",\"codigo" +
            "_uf\":41,\"descricao\":\"Paraná\",\"url_homologacao_consulta\":null,\"url_homologacao_qrco" +
            "de\":null,\"url_producao_consulta\":null,\"url_producao_qrcode\":null},{\"uf\":\"RJ\",\"cod" +
            "igo_uf\":33,\"descricao\":\"Rio de Janeiro\",\"url_homologacao_consulta\":null,\"url_homo" +
            "logacao_qrcode\":null,\"url_producao_consulta\":null,\"url_producao_qrcode\":null},{\"uf\"" +
            ":\"RN\",\"codigo_uf\":24,\"descricao\":\"Rio Grande do Norte\",\"url_homologacao_consulta\"" +
            ":\"www.set.rn.gov.br/nfce/consulta\",\"url_homologacao_qrcode\":\"http://hom.nfce.set.r" +
            "n.gov.br/consultarNFCe.aspx\",\"url_producao_consulta\":\"www.set.rn.gov.br/nfce/consul" +
            "ta\",\"url_producao_qrcode\":\"http://nfce.set.rn.gov.br/consultarNFCe.aspx\"},{\"uf\":\"R" +
            "O\",\"codigo_uf\":11,\"descricao\":\"Rondônia\",\"url_homologacao_consulta\":null,\"url_hom" +
            "ologacao_qrcode\":null,\"url_producao_consulta\":null,\"url_producao_qrcode\":null},{\"uf" +
            "\":\"RR\",\"codigo_uf\":14,\"descricao\":\"Roraima\",\"url_homologacao_consulta\":null,\"url" +
            "_homologacao_qrcode\":null,\"url_producao_consulta\":null,\"url_producao_qrcode\":null},{" +
            "\"uf\":\"RS\",\"codigo_uf\":43,\"descricao\":\"Rio Grande do Sul\",\"url_homologacao_consul" +
            "ta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\":null,\"url_producao_" +
            "qrcode\":null},{\"uf\":\"SC\",\"codigo_uf\":42,\"descricao\":\"Santa Catarina\",\"url_homolo" +
            "gacao_consulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\":null,\"ur" +
            "l_producao_qrcode\":null},{\"uf\":\"SE\",\"codigo_uf\":28,\"descricao\":\"Sergipe\",\"url_hom" +
            "ologacao_consulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\":null," +
            "\"url_producao_qrcode\":null},{\"uf\":\"SP\",\"codigo_uf\":35,\"descricao\":\"São Paulo\",\"u" +
            "rl_homologacao_consulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_consulta\"" +
            ":null,\"url_producao_qrcode\":null},{\"uf\":\"TO\",\"codigo_uf\":17,\"descricao\":\"Tocanti" +
            "ns\",\"url_homologacao_consulta\":null,\"url_homologacao_qrcode\":null,\"url_producao_con" +
            "sulta\":null,\"url_producao_qrcode\":null}]")]
        public string Urls {
            get {
                return ((string)(this["Urls"]));
            }
            set {
                this["Urls"] = value;
            }
        }
    }
}
