using System;
using System.Drawing;
using System.Windows.Forms;

namespace Mireria.TEF.TEFs.Paygoweb.CustomClasses
{
    /// <summary>
    /// Message window of the PayGo Web flow. ShowDialog(mensagem, tempo) shows a message for the
    /// given milliseconds; ShowDialog() shows the window without blocking, so the caller can go on
    /// with ChangeText, watch isAborted (the Cancelar button) and close it with Stop.
    /// </summary>
    public class FrmDisplayMessage : Form
    {
        private readonly Label lbMensagem;
        private readonly Button btnCancelar;
        private bool _abortado;

        public FrmDisplayMessage()
        {
            lbMensagem = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter, Font = new Font("Tahoma", 14F, FontStyle.Bold) };
            btnCancelar = new Button { Dock = DockStyle.Bottom, Height = 36, Text = "Cancelar" };
            btnCancelar.Click += (s, e) => _abortado = true;
            Controls.Add(lbMensagem);
            Controls.Add(btnCancelar);
            ClientSize = new Size(420, 180);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            ShowInTaskbar = false;
            ControlBox = false;
            Text = "Aguarde";
        }

        public void ShowDialog(string mensagem, int tempoMilissegundos)
        {
            btnCancelar.Visible = false;
            ChangeText(mensagem);
            Show();
            DateTime fim = DateTime.Now.AddMilliseconds(tempoMilissegundos);
            while (DateTime.Now < fim)
            {
                Application.DoEvents();
                System.Threading.Thread.Sleep(50);
            }
            Stop();
        }

        public new void ShowDialog()
        {
            Show();
            Application.DoEvents();
        }

        public void ChangeText(string mensagem)
        {
            lbMensagem.Text = mensagem;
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
            if (!IsDisposed)
                Close();
        }
    }
}
