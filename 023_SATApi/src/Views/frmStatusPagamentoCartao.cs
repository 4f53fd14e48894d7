using System;
using System.Windows.Forms;
using SAT.Api.Models;

namespace SAT.Api.Views
{
    /// <summary>
    /// Asks the operator for the card data the POS did not give (first six digits, holder,
    /// expiry, last four digits) before EnviarStatusPagamento sends them. OK keeps the typed
    /// values in _Envio; Cancel leaves the payment status unsent.
    /// </summary>
    internal class frmStatusPagamentoCartao : Form
    {
        internal MFEEnviarStatusPagamento _Envio;

        private readonly TextBox txtBin = new TextBox();
        private readonly TextBox txtDonoCartao = new TextBox();
        private readonly TextBox txtDataExpiracao = new TextBox();
        private readonly TextBox txtUltimosQuatroDigitos = new TextBox();
        private readonly Button btnOK = new Button();
        private readonly Button btnCancelar = new Button();

        internal frmStatusPagamentoCartao(MFEEnviarStatusPagamento Envio)
        {
            _Envio = Envio;

            Text = "Dados do Cartão";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            MaximizeBox = false;
            MinimizeBox = false;
            ClientSize = new System.Drawing.Size(320, 190);

            AdicionarCampo("Primeiros 6 dígitos:", txtBin, Envio.Bin, 10, 6);
            AdicionarCampo("Titular do cartão:", txtDonoCartao, Envio.DonoCartao, 40, 0);
            AdicionarCampo("Validade (MM/AA):", txtDataExpiracao, Envio.DataExpiracao, 70, 5);
            AdicionarCampo("Últimos 4 dígitos:", txtUltimosQuatroDigitos, Envio.UltimosQuatroDigitos, 100, 4);

            btnOK.Text = "OK";
            btnOK.SetBounds(140, 145, 80, 28);
            btnOK.Click += btnOK_Click;
            btnCancelar.Text = "Cancelar";
            btnCancelar.SetBounds(228, 145, 80, 28);
            btnCancelar.DialogResult = DialogResult.Cancel;
            Controls.Add(btnOK);
            Controls.Add(btnCancelar);
            AcceptButton = btnOK;
            CancelButton = btnCancelar;
        }

        private void AdicionarCampo(string Rotulo, TextBox Campo, string Valor, int Topo, int Tamanho)
        {
            Label lbl = new Label() { Text = Rotulo, AutoSize = false };
            lbl.SetBounds(10, Topo + 3, 120, 20);
            Campo.SetBounds(135, Topo, 173, 22);
            Campo.Text = Valor ?? "";
            if (Tamanho > 0) Campo.MaxLength = Tamanho;
            Controls.Add(lbl);
            Controls.Add(Campo);
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            if (string.IsNullOrWhiteSpace(txtBin.Text) || string.IsNullOrWhiteSpace(txtDonoCartao.Text) ||
                string.IsNullOrWhiteSpace(txtDataExpiracao.Text) || string.IsNullOrWhiteSpace(txtUltimosQuatroDigitos.Text))
            {
                MessageBox.Show("Preencha todos os dados do cartão.", Text, MessageBoxButtons.OK, MessageBoxIcon.Warning);
                return;
            }

            _Envio.Bin = txtBin.Text.Trim();
            _Envio.DonoCartao = txtDonoCartao.Text.Trim();
            _Envio.DataExpiracao = txtDataExpiracao.Text.Trim();
            _Envio.UltimosQuatroDigitos = txtUltimosQuatroDigitos.Text.Trim();
            DialogResult = DialogResult.OK;
        }
    }
}
