/*
 * Sends one e-mail with the SMTP settings held in MireriaConfig, attaches the given files and then
 * deletes them from disk. EnviarEmail returns false without sending when the recipient, SMTP host
 * or user setting is an empty string, and returns true after a send. Any failure while building or
 * sending is rethrown after a key naming this method is added to the exception's Data, the
 * collection whose keys Log.Main writes out.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Mail;
using System.Text;
using Mireria.Configuracao;

namespace Mireria.ApiFiscalNFeManager.Util
{
    public class Mail
    {
        public bool EnviarEmail(string destino, string menssagem, string numero, List<string> anexos, string from)
        {
            // Validar os campos que são obrigatorios
            if (destino == string.Empty)
                return false;

            // Only an exact empty string stops here; a null setting passes these checks.
            if (MireriaConfig.Email_SMTP == string.Empty)
                return false;

            if (MireriaConfig.Email_Usuario == string.Empty)
                return false;

            // settando protocolo de  segurança
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls;

            SmtpClient smtp = new SmtpClient();
            MailMessage mail = null;
            smtp.Credentials = new NetworkCredential(MireriaConfig.Email_Usuario, MireriaConfig.Email_Senha);
            smtp.Port = MireriaConfig.Email_ServidorPorta;
            smtp.Host = MireriaConfig.Email_SMTP;
            smtp.EnableSsl = MireriaConfig.Email_SSL;
            // Timeout is in milliseconds, so 600000 gives Send ten minutes.
            smtp.Timeout = 600000;

            mail = new MailMessage();

            try
            {
                //Setando o remetente

                mail.From = new MailAddress(MireriaConfig.Email_Endereco, from, System.Text.Encoding.UTF8);

                // Setando o destinatario
                mail.To.Add(destino);
                //Setando o assunto do e-mail
                if (MireriaConfig.Email_Assunto == null)
                    MireriaConfig.Email_Assunto = "";

                // The subject is the configured subject, a space, then the sender display name.
                // The null check above also writes "" back into the shared configuration.
                mail.Subject = MireriaConfig.Email_Assunto + " " + from;

                // A numero of "0" forces the fixed body even when a message is supplied.
                if (String.IsNullOrEmpty(menssagem) || numero == "0")
                {
                    mail.Body = "Segue anexo";
                }
                else
                {
                    mail.Body = menssagem;
                }

                List<Attachment> mListaAnexo = new List<Attachment>();
                // A null anexos list throws here inside the try, so it is rethrown rather than
                // returning false.
                if (anexos.Count > 0)
                {
                    anexos.ForEach(f =>
                    {
                        // Each Attachment opens its file when it is built, so a missing path
                        // throws and the send is abandoned.
                        mListaAnexo.Add(new Attachment(f));
                    });

                    mListaAnexo.ForEach(f =>
                    {
                        mail.Attachments.Add(f);
                    });
                }
                mail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure;
                // Replies are directed to the recipient address itself.
                mail.ReplyToList.Add(new MailAddress(destino));

                //Linha necessária para usar o Body em html
                mail.IsBodyHtml = true;
                smtp.Send(mail);

                // The attachments are disposed before the files are deleted, because each
                // Attachment keeps its file open until it is disposed.
                mail.Attachments.Clear();
                mail.Attachments.Dispose();
                mail.Dispose();

                // Disposing an attachment a second time is harmless. Setting f to null only clears
                // the lambda parameter.
                mListaAnexo.ForEach(f =>
                {
                    f.Dispose();
                    f = null;
                });
                smtp.Dispose();
                smtp = null;
                try
                {
                    // The sent attachments (temporary files) are deleted. A failed delete is
                    // only logged, and true is still returned.
                    anexos.ForEach(File.Delete);
                }
                catch (Exception ex)
                {
                    Log.Main(ex, "");
                }

                return true;
            }
            catch (Exception ex)
            {
                // Data.Add throws ArgumentException when the same key is already present, for
                // example on an exception that already passed through here.
                ex.Data.Add(this.ToString() + ".EnviarEmail", this.ToString() + ".EnviarEmail");
                // Rethrowing with throw ex makes the stack trace start at this method.
                throw ex;
            }
        }
    }
}
