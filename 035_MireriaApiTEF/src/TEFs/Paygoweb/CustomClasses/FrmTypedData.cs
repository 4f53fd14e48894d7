using System.Drawing;
using System.Windows.Forms;
using Mireria.Api.TEF.TEFs.Paygoweb;

namespace Mireria.TEF.TEFs.Paygoweb.CustomClasses
{
    /// <summary>
    /// Asks the operator to type the item the library asks for (prompt and size limits of the
    /// PW_GetData). ShowDialog gives back the text, or the cancel flag.
    /// </summary>
    public class FrmTypedData : Form
    {
        private readonly PW_GetData _dado;
        private readonly Label lbPrompt;
        private readonly TextBox txtDado;
        private readonly Button btnOk;
        private readonly Button btnCancelar;

        public FrmTypedData(PW_GetData dado)
        {
            _dado = dado;
            lbPrompt = new Label { Dock = DockStyle.Top, Height = 60, TextAlign = ContentAlignment.MiddleCenter, Text = dado.szPrompt, Font = new Font("Tahoma", 11F, FontStyle.Bold) };
            txtDado = new TextBox { Dock = DockStyle.Top, Name = "txtDado", Font = new Font("Tahoma", 14F) };
            if (dado.bTamanhoMaximo > 0)
                txtDado.MaxLength = dado.bTamanhoMaximo;
            btnOk = new Button { Name = "btnOk", Text = "OK", Dock = DockStyle.Right, Width = 120 };
            btnCancelar = new Button { Name = "btnCancelar", Text = "Cancelar", Dock = DockStyle.Left, Width = 120, DialogResult = DialogResult.Cancel };
            btnOk.Click += (s, e) =>
            {
                if (txtDado.Text.Length >= _dado.bTamanhoMinimo)
                    DialogResult = DialogResult.OK;
            };
            Panel botoes = new Panel { Dock = DockStyle.Bottom, Height = 40 };
            botoes.Controls.Add(btnOk);
            botoes.Controls.Add(btnCancelar);
            Controls.Add(txtDado);
            Controls.Add(lbPrompt);
            Controls.Add(botoes);
            AcceptButton = btnOk;
            CancelButton = btnCancelar;
            ClientSize = new Size(420, 160);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            Text = "Informe o dado";
        }

        public void ShowDialog(ref bool cancelado, ref string dadoDigitado)
        {
            cancelado = ShowDialog() != DialogResult.OK;
            if (!cancelado)
                dadoDigitado = txtDado.Text;
        }
    }
}
