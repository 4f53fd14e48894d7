/*
 * Sends one SMTP message to a customer, using the company mail settings carried in the send data
 * and attaching the listed files. An empty customer address returns false without sending. A
 * completed send returns true. A failed send is tagged in the exception's Data and rethrown.
 * Cleanup in finally runs in both cases: it disposes the message, attachments and client, then
 * deletes the attached files and ignores any delete error.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Mail;
using System.Text;
using System.Security.Cryptography.X509Certificates;
using Alrarel.ComprovanteMultichannel.Models;

namespace Alrarel.ComprovanteMultichannel
{
    public class Mail
    {
        public bool EnviarEmail(DadosEnvioModel dadosEnvioModel)
        {
            if (dadosEnvioModel.ClienteEmail == string.Empty)
                return false;

            SmtpClient mSmtpClient = null;
            MailMessage mail = null;
            List<Attachment> mListaAnexo = null;

            // This is a process-wide setting, so it also applies to every later connection made
            // through ServicePointManager in this process.
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 | SecurityProtocolType.Tls11 | SecurityProtocolType.Tls;
            mSmtpClient = new SmtpClient();
            mail = null;
            mSmtpClient.Credentials = new NetworkCredential(dadosEnvioModel.dadosEmailEmpresa.EmailUsuario, dadosEnvioModel.dadosEmailEmpresa.EmailSenha);
            mSmtpClient.Port = dadosEnvioModel.dadosEmailEmpresa.EmailServidorPorta;
            mSmtpClient.Host = dadosEnvioModel.dadosEmailEmpresa.EmailSMTP;
            mSmtpClient.EnableSsl = dadosEnvioModel.dadosEmailEmpresa.EmailSSL;
            // Timeout is in milliseconds, so 600000 gives the synchronous Send ten minutes.
            mSmtpClient.Timeout = 600000;
            mail = new MailMessage();
            mListaAnexo = new List<Attachment>();
            try
            {
                // The sender's display name is the SMTP login user, not a separate name.
                mail.From = new MailAddress(dadosEnvioModel.dadosEmailEmpresa.EmailEndereco, dadosEnvioModel.dadosEmailEmpresa.EmailUsuario, System.Text.Encoding.UTF8);

                mail.To.Add(dadosEnvioModel.ClienteEmail);

                // A null subject is stored back into the model as empty.
                if (dadosEnvioModel.Assunto == null) dadosEnvioModel.Assunto = "";
                mail.Subject = dadosEnvioModel.Assunto;
                if (string.IsNullOrEmpty(dadosEnvioModel.Mensagem))
                {
                    mail.Body = "Segue anexo";
                }
                else
                {
                    mail.Body = dadosEnvioModel.Mensagem;
                }

                // Each path is opened as an Attachment, so a file that cannot be opened throws
                // here and lands in the catch.
                if (dadosEnvioModel.Arquivos.Count > 0)
                {
                    dadosEnvioModel.Arquivos.ForEach(f =>
                    {
                        mListaAnexo.Add(new Attachment(f.ArquivoFisico));
                    });
                    mListaAnexo.ForEach(f =>
                    {
                        mail.Attachments.Add(f);
                    });
                }
                mail.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure;
                // Replies go to the customer's own address, the same one the message is sent to.
                mail.ReplyToList.Add(new MailAddress(dadosEnvioModel.ClienteEmail));
                // The body, including the default text, is sent as HTML, so any markup in Mensagem
                // is rendered.
                mail.IsBodyHtml = true;
                mSmtpClient.Send(mail);

                return true;
            }
            catch (Exception ex)
            {
                // Key and value are both this object's ToString plus ".EnviarEmail", marking where
                // the failure passed.
                ex.Data.Add(this.ToString() + ".EnviarEmail", this.ToString() + ".EnviarEmail");
                throw ex;
            }
            finally
            {

                // Attachments are disposed before the files are deleted below, so the files are
                // closed first; this runs after both success and failure.
                mail.Attachments.Clear();
                mail.Attachments.Dispose();
                mail.Dispose();

                mListaAnexo?.ForEach(f =>
                {
                    f.Dispose();
                    f = null;
                });

                mSmtpClient.Dispose();
                mSmtpClient = null;

                // Errors while deleting the temporary files are swallowed, so they never replace
                // the true result or the rethrown send error.
                try
                {
                    //Arquivo temporários
                    foreach (var item in dadosEnvioModel.Arquivos)
                        System.IO.File.Delete(item.ArquivoFisico);

                }
                catch (Exception)
                {
                    //erro ao excluir aquivo--- ignorado
                }

            }
        }

        private bool GerarPDF(string arquivo)
        {
            return true;
        }

    }

}
