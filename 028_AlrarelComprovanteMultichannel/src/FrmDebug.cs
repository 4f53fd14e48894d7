/*
 * A test form that fills one DadosEnvioModel with fixed customer, Softconnect and attachment
 * values and passes it to Service.OpenMultichannel when the Abrir Menu button is clicked.
 */
using Alrarel.ComprovanteMultichannel.Enums;
using Alrarel.ComprovanteMultichannel.Models;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using static Alrarel.ComprovanteMultichannel.Enums.Enumeradores;

namespace Alrarel.ComprovanteMultichannel
{
    public partial class FrmDebug : Form
    {
        public FrmDebug()
        {
            // Creates both buttons and attaches their Click handlers, so neither handler below
            // fires without this call.
            InitializeComponent();

        }

        /// <summary>
        /// Builds a new model and a new Service on every click, so nothing carries over between
        /// clicks.
        /// </summary>
        private void btnAbrirMenu_Click(object sender, EventArgs e)
        {
            DadosEnvioModel parametros = new DadosEnvioModel()
            {
                ClienteNome = "LOJA EXEMPLO LTDA",
                ClienteTelefone = "00900000000",
                ClienteEmail = "cliente@exemplo.example",
                Mensagem = "Teste de mensagem",
                SoftconnectCompanyId = "<COMPANY_ID>",
                SoftconnectDeviceId = "<DEVICE_ID>",
                SoftconnectClientId = "<CLIENT_ID>",
                SoftconnectClientSecret = "<CLIENT_SECRET>",
                Arquivos = new List<DadosEnvioFileModel>()
                {
                   new DadosEnvioFileModel()
                   {
                   ArquivoFisicoOuBase64 = "124",
                   DescricaoOpcional = "DescricaoOpcional",
                   NomeDoArquivoComExtensao = "NomeDoArquivoComExtensao"
                   }
                }
            };

            Service service = new Service();
            // Both flags are set before OpenMultichannel so that the call receives them already
            // filled in on the same model instance.
            parametros.DocumentoAutorizado = true;
            parametros.TipoDocumento = Tipo_Documento.NFCe;
            service.OpenMultichannel(parametros);

        }

        private void btnGerarPDF_Click(object sender, EventArgs e)
        {

        }
    }
}
