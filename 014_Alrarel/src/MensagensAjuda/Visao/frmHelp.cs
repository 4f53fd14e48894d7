using System;
using System.Diagnostics;
using System.Drawing;
using System.Windows.Forms;

namespace MensagensAjuda.Visao
{
    /// <summary>
    /// Shows one help message: its text (placeholders already filled by Tasks), the detailed
    /// error when there is one, the FAQ link, and the user and company it is shown for.
    /// </summary>
    public class frmHelp : Form
    {
        private readonly Tasks.ItemMensagem mItem;
        private TextBox txtMensagem;
        private TextBox txtDetalhe;
        private LinkLabel lnkAjuda;
        private Label lblUsuario;
        private Button btnOk;

        public frmHelp(Tasks.ItemMensagem item, string usuarioChat, string empresaChat, string mensagemDetalhe)
        {
            mItem = item;
            InitializeComponent();

            this.Text = "Ajuda - " + item.CodigoErro;
            txtMensagem.Text = item.Mensagem;
            txtDetalhe.Text = mensagemDetalhe;
            txtDetalhe.Visible = !String.IsNullOrEmpty(mensagemDetalhe);
            lnkAjuda.Text = item.Link;
            lnkAjuda.Visible = !String.IsNullOrEmpty(item.Link);
            lblUsuario.Text = usuarioChat + " - " + empresaChat;
        }

        private void lnkAjuda_LinkClicked(object sender, LinkLabelLinkClickedEventArgs e)
        {
            Process.Start(mItem.Link);
        }

        private void InitializeComponent()
        {
            this.txtMensagem = new TextBox();
            this.txtDetalhe = new TextBox();
            this.lnkAjuda = new LinkLabel();
            this.lblUsuario = new Label();
            this.btnOk = new Button();
            this.SuspendLayout();

            this.txtMensagem.Name = "txtMensagem";
            this.txtMensagem.Multiline = true;
            this.txtMensagem.ReadOnly = true;
            this.txtMensagem.ScrollBars = ScrollBars.Vertical;
            this.txtMensagem.Dock = DockStyle.Fill;

            this.txtDetalhe.Name = "txtDetalhe";
            this.txtDetalhe.Multiline = true;
            this.txtDetalhe.ReadOnly = true;
            this.txtDetalhe.Height = 60;
            this.txtDetalhe.Dock = DockStyle.Bottom;

            this.lnkAjuda.Name = "lnkAjuda";
            this.lnkAjuda.Dock = DockStyle.Bottom;
            this.lnkAjuda.LinkClicked += new LinkLabelLinkClickedEventHandler(this.lnkAjuda_LinkClicked);

            this.lblUsuario.Name = "lblUsuario";
            this.lblUsuario.Dock = DockStyle.Bottom;

            this.btnOk.Name = "btnOk";
            this.btnOk.Text = "OK";
            this.btnOk.DialogResult = DialogResult.OK;
            this.btnOk.Dock = DockStyle.Bottom;

            this.AcceptButton = this.btnOk;
            this.ClientSize = new Size(420, 300);
            this.Controls.Add(this.txtMensagem);
            this.Controls.Add(this.txtDetalhe);
            this.Controls.Add(this.lnkAjuda);
            this.Controls.Add(this.lblUsuario);
            this.Controls.Add(this.btnOk);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmHelp";
            this.StartPosition = FormStartPosition.CenterParent;
            this.ResumeLayout(false);
        }
    }
}
