using SAT.Api.Controller;

namespace SAT.Api.Models
{
    /// <summary>
    /// Device choice and paths for one SAT or MFe setup. Fabricante, the activation code and the
    /// paths are set only by the constructors. Only MFe_ChaveAcessoValidador can change later.
    /// </summary>
    public class SATReq
    {
        private Enum_SAT_Fabricantes _Fabricante { get; set; }

        /// <summary>
        /// Fabricante do SAT
        /// </summary>
        public Enum_SAT_Fabricantes Fabricante
        {
            get { return _Fabricante; }
        }

        private string _CodigoDeAtivacao { get; set; }

        /// <summary>
        /// Código de ativação do SAT
        /// </summary>
        public string CodigoDeAtivacao
        {
            get { return _CodigoDeAtivacao; }
        }

        /// <summary>
        /// Somente ao utilizar o MFe sem intermediária, necessario informar a chave do validador.
        /// </summary>
        public string MFe_ChaveAcessoValidador { get; set; } = "YOUR_MFE_VALIDATOR_KEY"; //Necessario informar no SAT MFe

        /// <summary>
        /// Informar o fabricante que será usado e o código de ativação.
        /// Os campos LocalSalvamentoXMLAutorizado e LocalSalvamentoXMLCancelado são opcionais.
        /// </summary>
        /// <param name="FabricanteSAT">Informar o valor em Enum_SAT_Fabricantes</param>
        /// <param name="CodigoAtivacao">Código de ativação do fabricante SAT</param>
        /// <param name="LocalSalvamentoXMLAutorizado">Local onde o SAT Api salvará o xml de retorno da função Autorizar Venda. (Default c:\SAT\XML_Autorizacao)</param>
        /// <param name="LocalSalvamentoXMLCancelado">Local onde o SAT Api salvará o xml de retorno da função Cancelar Venda. (Default Mesmo Path do LocalSalvamentoXMLAutorizado)</param>
        public SATReq(Enum_SAT_Fabricantes FabricanteSAT, string CodigoAtivacao, string LocalSalvamentoXMLAutorizado = null, string LocalSalvamentoXMLCancelado = null)
        {
            _Fabricante = FabricanteSAT;
            _CodigoDeAtivacao = CodigoAtivacao;

            // Stored as given. LocalSalvamentoXMLAutorizado is returned unchanged, null included.
            // The cancellation path falls back to it when empty.
            _LocalSalvamentoXMLAutorizado = LocalSalvamentoXMLAutorizado;
            _LocalSalvamentoXMLCancelado = LocalSalvamentoXMLCancelado;
        }

        /// <summary>
        /// Informar o fabricante que será usado e o código de ativação.
        /// Informar as patas MFeInputXML e MFeOutputXML é necessário quando utilizar o SAT MFe
        /// </summary>
        /// <param name="FabricanteSAT">Informar o valor em Enum_SAT_Fabricantes</param>
        /// <param name="MFeInputXML">Path local de leitura dos arquivos XML de entrada quando utilizar o SA</param>
        /// <param name="MFeOutputXML">Path local de leitura dos arquivos XML de retorno quando utilizar o SAT MFe</param>
        /// <param name="CodigoAtivacao">Código de ativação do fabricante SAT</param>
        /// <param name="LocalSalvamentoXMLAutorizado">Local onde o SAT Api salvará o xml de retorno da função Autorizar Venda. (Default c:\SAT\XML_Autorizacao)</param>
        /// <param name="LocalSalvamentoXMLCancelado">Local onde o SAT Api salvará o xml de retorno da função Cancelar Venda. (Default Mesmo Path do LocalSalvamentoXMLAutorizado)</param>
        public SATReq(Enum_SAT_Fabricantes FabricanteSAT, string MFeInputXML, string MFeOutputXML, string CodigoAtivacao, string LocalSalvamentoXMLAutorizado = null, string LocalSalvamentoXMLCancelado = null)
        {
            _Fabricante = FabricanteSAT;
            _CodigoDeAtivacao = CodigoAtivacao;

            _LocalSalvamentoXMLAutorizado = LocalSalvamentoXMLAutorizado;
            _LocalSalvamentoXMLCancelado = LocalSalvamentoXMLCancelado;
            // Null or empty MFe paths are kept here and replaced by the fixed C:\Integrador
            // folders only in the getters.
            _MFeInputXML = MFeInputXML;
            _MFeOutputXML = MFeOutputXML;
        }

        private string _LocalSalvamentoXMLAutorizado { get; set; }

        /// <summary>
        /// Local de salvamento do XML de retorno do SAT apos a autorização da venda.
        /// Utilizado para envio da XSD ao contador, em caso de auditorias, envia-se apenas o HD e-SAT e o XML desta pasta.
        /// Lembrando que o envio manual não é valido fiscalmente, essa funcionalidade deve ser tratada na aplicação.
        /// </summary>
        public string LocalSalvamentoXMLAutorizado
        {
            get { return _LocalSalvamentoXMLAutorizado; }
        }

        private string _LocalSalvamentoXMLCancelado { get; set; }

        /// <summary>
        /// Local de salvamento do XML de retorno do SAT apos o cancelamento da venda.
        /// Utilizado para envio da XSD ao contador, em caso de auditorias, envia-se apenas o HD e-SAT e o XML desta pasta.
        /// Lembrando que o envio manual não é valido fiscalmente, essa funcionalidade deve ser tratada na aplicação.
        /// </summary>
        public string LocalSalvamentoXMLCancelado
        {
            get
            {
                // An empty cancellation path reuses the authorisation path, so both XMLs share one
                // folder unless set apart. If both are empty, this returns the authorisation
                // value, null or empty.
                if (string.IsNullOrEmpty(_LocalSalvamentoXMLCancelado))
                    return _LocalSalvamentoXMLAutorizado;
                else
                    return _LocalSalvamentoXMLCancelado;
            }
        }

        private string _MFeInputXML { get; set; }
        public string MFeInputXML
        {
            get
            {
                // Null or empty gives the default input folder. The first constructor never sets
                // this field, so an object built with it always reads the default.
                if (string.IsNullOrEmpty(_MFeInputXML))
                    return @"C:\Integrador\Input";
                else
                    return _MFeInputXML;
            }
        }
        
        private string _MFeOutputXML { get; set; }
        public string MFeOutputXML
        {
            get
            {
                // Null or empty gives the default output folder, as for MFeInputXML.
                if (string.IsNullOrEmpty(_MFeOutputXML))
                    return @"C:\Integrador\Output";
                else
                    return _MFeOutputXML;
            }
        }

        /// <summary>
        /// Tipo do SAT utilizado, SP ou do MFe
        /// </summary>
        public Enum_SAT_TipoSAT TipoSAT
        {
            get
            {
                // Only MFE_GERAL and MFE_GERAL_DIRETO map to MFE_CE. Any other value, including an
                // enum member not listed here, maps to SAT_SP.
                switch (Fabricante)
                {
                    case Enum_SAT_Fabricantes.EMULADOR:
                    case Enum_SAT_Fabricantes.BEMATECH:
                    case Enum_SAT_Fabricantes.ELGIN:
                    case Enum_SAT_Fabricantes.DIMEP:
                    case Enum_SAT_Fabricantes.CONTROL_ID:
                        return Enum_SAT_TipoSAT.SAT_SP;
                    case Enum_SAT_Fabricantes.MFE_GERAL:
                    case Enum_SAT_Fabricantes.MFE_GERAL_DIRETO:
                        return Enum_SAT_TipoSAT.MFE_CE;
                    default:
                        return Enum_SAT_TipoSAT.SAT_SP;
                }
            }
        }
    }
}
