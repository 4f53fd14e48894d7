using Alrarel.ComprovanteMultichannel.Models;
using Alrarel.ComprovanteMultichannel.Views;
using alrarel.softconnect.integration.api.Controllers;
using alrarel.softconnect.integration.api.Models;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using static Alrarel.ComprovanteMultichannel.Enums.Enumeradores;

namespace Alrarel.ComprovanteMultichannel
{
    /// <summary>
    /// Asks how the customer wants the receipt: sends it by e-mail (Mail.EnviarEmail) or WhatsApp
    /// (the messaging gateway, 030), or leaves the printing to the caller (Imprimir). Escape
    /// closes it with None and sets PreventEscape, so the caller ignores that key.
    /// </summary>
    public partial class FrmComprovantePagamentoMultichannel : Form
    {
        /// <summary>
        /// The messaging gateway's address: by default the one 030's ConfigModel names.
        /// </summary>
        public static string UrlSoftconnect { get; set; } = new ConfigModel().UrlBase;

        private readonly DadosEnvioModel dadosEnvio;

        public bool PreventEscape { get; private set; }
        public Comprovante_AcaoRealizadaOuARealizar AcaoRealizadaOuARealizar { get; private set; } = Comprovante_AcaoRealizadaOuARealizar.None;

        public FrmComprovantePagamentoMultichannel(DadosEnvioModel dadosEnvio)
        {
            InitializeComponent();
            this.dadosEnvio = dadosEnvio;
            lblCliente.Text = dadosEnvio.ClienteNome;
            txtEmail.Text = dadosEnvio.ClienteEmail;
            txtTelefone.Text = dadosEnvio.ClienteTelefone;
        }

        private void btnEmail_Click(object sender, EventArgs e)
        {
            dadosEnvio.ClienteEmail = txtEmail.Text.Trim();
            try
            {
                if (!new Mail().EnviarEmail(dadosEnvio))
                {
                    lblStatus.Text = "Informe o e-mail do cliente.";
                    return;
                }
            }
            catch (Exception ex)
            {
                lblStatus.Text = "Erro ao enviar o e-mail: " + ex.Message;
                return;
            }
            Concluir(Comprovante_AcaoRealizadaOuARealizar.EmailEnviado, "E-mail enviado!");
        }

        private void btnWhatsapp_Click(object sender, EventArgs e)
        {
            dadosEnvio.ClienteTelefone = txtTelefone.Text.Trim();
            if (string.IsNullOrEmpty(dadosEnvio.ClienteTelefone))
            {
                lblStatus.Text = "Informe o telefone do cliente.";
                return;
            }
            try
            {
                var api = new APIController(new ConfigModel
                {
                    UrlBase = UrlSoftconnect,
                    ClientID = dadosEnvio.SoftconnectClientId,
                    ClientSecret = dadosEnvio.SoftconnectClientSecret,
                    DeviceID = dadosEnvio.SoftconnectDeviceId
                });
                if (!api.GetServidorAcessivel())
                {
                    lblStatus.Text = "WhatsApp não conectado.";
                    return;
                }
                // The text first, then each file as its wire format (name, description, content).
                var mensagens = new List<RequisicaoMessage> { NovaMensagem("text", dadosEnvio.Mensagem) };
                foreach (var arquivo in dadosEnvio.Arquivos ?? new List<DadosEnvioFileModel>())
                    mensagens.Add(NovaMensagem("file", JsonConvert.SerializeObject(arquivo)));
                foreach (var mensagem in mensagens)
                {
                    var resposta = JObject.Parse(api.SendMessage(mensagem));
                    if (resposta["data"] == null)
                        throw new Exception((string)resposta["error"]);
                }
            }
            catch (Exception ex)
            {
                lblStatus.Text = "Erro ao enviar o WhatsApp: " + ex.Message;
                return;
            }
            Concluir(Comprovante_AcaoRealizadaOuARealizar.WhatsappEnviado, "WhatsApp enviado!");
        }

        private RequisicaoMessage NovaMensagem(string tipo, string mensagem)
        {
            return new RequisicaoMessage
            {
                CompanyId = dadosEnvio.SoftconnectCompanyId,
                DeviceId = dadosEnvio.SoftconnectDeviceId,
                Type = tipo,
                Message = mensagem,
                Additional = dadosEnvio.ClienteTelefone
            };
        }

        private void btnImprimir_Click(object sender, EventArgs e)
        {
            AcaoRealizadaOuARealizar = Comprovante_AcaoRealizadaOuARealizar.Imprimir;
            Close();
        }

        private void btnFechar_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void FrmComprovantePagamentoMultichannel_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode != Keys.Escape)
                return;
            PreventEscape = true;
            Close();
        }

        private void Concluir(Comprovante_AcaoRealizadaOuARealizar acao, string texto)
        {
            AcaoRealizadaOuARealizar = acao;
            using (var status = new FrmLoadStatus(texto))
                status.ShowDialog(this);
            Close();
        }
    }
}
