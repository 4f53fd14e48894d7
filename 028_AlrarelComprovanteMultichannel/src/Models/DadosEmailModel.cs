namespace Mireria.PrintManager.Models
{
    /// <summary>
    /// The company's e-mail account (SMTP server, port, SSL, sender address and login) that
    /// Mail.EnviarEmail sends the receipt through.
    /// </summary>
    public class DadosEmailModel
    {
        public string EmailSMTP { get; set; }
        public int EmailServidorPorta { get; set; }
        public bool EmailSSL { get; set; }
        public string EmailEndereco { get; set; }
        public string EmailUsuario { get; set; }
        public string EmailSenha { get; set; }
    }
}
