/*
 * Holds seven settings as a mutable object whose constructor copies each argument into the
 * property of the same name.
 */
namespace Mireria.Api.TEF.TEFs.SITEF
{
    public class SITEFConfig
    {
        public string Endereco { get; set; }
        public string Loja { get; set; }
        public string Terminal { get; set; }
        public bool HabilitarCieloPremia { get; set; }
        public string SenhaOperador { get; set; }
        public string ParametrosAdicionais { get; set; }
        public string Restricoes { get; set; }

        /// <summary>
        /// Nothing is validated, so null or empty strings are stored as given; the parameters share
        /// the property names, so each assignment needs this to reach the property.
        /// </summary>
        public SITEFConfig(string Endereco, string Loja, string Terminal, bool HabilitarCieloPremia, string SenhaOperador, string ParametrosAdicionais, string Restricoes)
        {
            this.Endereco = Endereco;
            this.Loja = Loja;
            this.Terminal = Terminal;
            this.HabilitarCieloPremia = HabilitarCieloPremia;
            this.SenhaOperador = SenhaOperador;
            this.ParametrosAdicionais = ParametrosAdicionais;
            this.Restricoes = Restricoes;
        }
    }
}
