using System.Drawing;
using System.Windows.Forms;
using Mireria.Api.TEF.TEFs.Paygoweb;

namespace Mireria.TEF.TEFs.Paygoweb.CustomClasses
{
    /// <summary>
    /// Shows the options of a PW_GetData menu (bNumOpcoesMenu texts, the bItemInicial one chosen
    /// first). ShowDialog gives back the value of the chosen option, or the cancel flag.
    /// </summary>
    public class FrmMenu : Form
    {
        private readonly PW_GetData _dado;
        private readonly ListBox lstOpcoes;
        private readonly Button btnOk;
        private readonly Button btnCancelar;

        public FrmMenu(PW_GetData dado)
        {
            _dado = dado;
            Label lbPrompt = new Label { Dock = DockStyle.Top, Height = 40, TextAlign = ContentAlignment.MiddleCenter, Text = dado.szPrompt, Font = new Font("Tahoma", 11F, FontStyle.Bold) };
            lstOpcoes = new ListBox { Dock = DockStyle.Fill, Name = "lstOpcoes", Font = new Font("Tahoma", 12F) };
            for (int i = 0; i < dado.bNumOpcoesMenu; i++)
                lstOpcoes.Items.Add(dado.vszTextoMenu[i].szTextoMenu);
            if (dado.bItemInicial < lstOpcoes.Items.Count)
                lstOpcoes.SelectedIndex = dado.bItemInicial;
            btnOk = new Button { Name = "btnOk", Text = "OK", Dock = DockStyle.Right, Width = 120 };
            btnCancelar = new Button { Name = "btnCancelar", Text = "Cancelar", Dock = DockStyle.Left, Width = 120, DialogResult = DialogResult.Cancel };
            btnOk.Click += (s, e) =>
            {
                if (lstOpcoes.SelectedIndex >= 0)
                    DialogResult = DialogResult.OK;
            };
            lstOpcoes.DoubleClick += (s, e) => btnOk.PerformClick();
            Panel botoes = new Panel { Dock = DockStyle.Bottom, Height = 40 };
            botoes.Controls.Add(btnOk);
            botoes.Controls.Add(btnCancelar);
            Controls.Add(lstOpcoes);
            Controls.Add(lbPrompt);
            Controls.Add(botoes);
            AcceptButton = btnOk;
            CancelButton = btnCancelar;
            ClientSize = new Size(420, 320);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            Text = "Selecione";
        }

        public void ShowDialog(ref bool cancelado, ref string valorEscolhido)
        {
            cancelado = ShowDialog() != DialogResult.OK;
            if (!cancelado)
                valorEscolhido = _dado.vszValorMenu[lstOpcoes.SelectedIndex].szValorMenu;
        }
    }
}
