using System.Drawing;
using System.Windows.Forms;

namespace Mireria.TEF.TEFs.Paygoweb.CustomClasses
{
    /// <summary>
    /// Window showing the QR code the library hands over (PWINFO_DSPQRCODE) while the customer
    /// pays with it: Start shows it, ChangeText sets prompt and code, isAborted reports the
    /// Cancelar button, Stop closes it. The code is shown as its text.
    /// </summary>
    public class FrmDisplayQRcode : Form
    {
        private readonly Label lbMensagem;
        private readonly TextBox txtQrCode;
        private readonly Button btnCancelar;
        private bool _abortado;

        public FrmDisplayQRcode()
        {
            lbMensagem = new Label { Dock = DockStyle.Top, Height = 50, TextAlign = ContentAlignment.MiddleCenter, Font = new Font("Tahoma", 12F, FontStyle.Bold) };
            txtQrCode = new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true };
            btnCancelar = new Button { Dock = DockStyle.Bottom, Height = 36, Text = "Cancelar" };
            btnCancelar.Click += (s, e) => _abortado = true;
            Controls.Add(txtQrCode);
            Controls.Add(lbMensagem);
            Controls.Add(btnCancelar);
            ClientSize = new Size(420, 360);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            ControlBox = false;
            Text = "QR Code";
        }

        public void Start()
        {
            if (!Visible && !IsDisposed)
                Show();
        }

        public void ChangeText(string mensagem, string qrCode)
        {
            lbMensagem.Text = mensagem;
            txtQrCode.Text = qrCode;
            if (Visible)
                Refresh();
        }

        public bool isAborted()
        {
            if (Visible)
                Application.DoEvents();
            return _abortado;
        }

        public void Stop()
        {
            if (Visible)
                Close();
        }
    }
}
