/*
 * Fixed-border dialog that renders a help string as HTML in an HtmlPanel; BarraTitulo opens it
 * with ShowDialog, passing IdAjuda, which holds the text itself.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using TheArtOfDev.HtmlRenderer.WinForms;

namespace Alrarel.BarraDeTitulo
{
    public class frmAjudaTextual : Form
    {
        #region Variáveis/Noticias
        private HtmlPanel _htmlPanel;
        private System.ComponentModel.IContainer components = null;

        #endregion 
        #region Construct
        public frmAjudaTextual(string TextoAjuda)
        {
            InitializeComponent();

            // Assigned after InitializeComponent, which creates the panel and sets its Text to
            // null.
            this._htmlPanel.Text = TextoAjuda;
        }

        #endregion 
        #region Métodos

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this._htmlPanel = new TheArtOfDev.HtmlRenderer.WinForms.HtmlPanel();
            this.SuspendLayout();
            // 
            // _htmlPanel
            // 
            this._htmlPanel.AutoScroll = true;
            this._htmlPanel.BackColor = System.Drawing.SystemColors.Window;
            this._htmlPanel.BaseStylesheet = null;
            this._htmlPanel.Cursor = System.Windows.Forms.Cursors.IBeam;
            this._htmlPanel.Location = new System.Drawing.Point(12, 12);
            this._htmlPanel.Name = "_htmlPanel";
            this._htmlPanel.Size = new System.Drawing.Size(371, 287);
            this._htmlPanel.TabIndex = 11;
            this._htmlPanel.Text = null;
            this._htmlPanel.UseSystemCursors = true;
            // 
            // frmAjudaTextual
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(384, 311);
            this.Controls.Add(this._htmlPanel);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.MinimumSize = new System.Drawing.Size(400, 350);
            this.Name = "frmAjudaTextual";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Ajuda";
            this.ResumeLayout(false);

        }
        #endregion

    }
}
