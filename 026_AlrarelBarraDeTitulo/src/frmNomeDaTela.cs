/*
 * Small fixed-size window, whose minimum and maximum sizes are both 238 by 74, that shows a screen
 * name in a text box so it can be read or copied. BarraTitulo opens it with ShowDialog after five
 * presses on its icon, passing the host form's Name.
 */
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace Alrarel.BarraDeTitulo
{
    public class frmNomeDaTela : Form
    {
        #region Variáveis
        private System.Windows.Forms.TextBox txtNomeDaTela;
        private System.ComponentModel.IContainer components = null;
        #endregion

        #region Construct
        public frmNomeDaTela()
        {
            this.InitializeComponent();
        }

        public frmNomeDaTela(string NomeDaTela)
        {
            this.InitializeComponent();
            this.txtNomeDaTela.Text = NomeDaTela;
        }

        #endregion

        #region InitializeComponents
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
        System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmNomeDaTela));
        this.txtNomeDaTela = new System.Windows.Forms.TextBox();
        this.SuspendLayout();
        // 
        // txtNomeDaTela
        // 
        this.txtNomeDaTela.Location = new System.Drawing.Point(4, 8);
        this.txtNomeDaTela.Name = "txtNomeDaTela";
        this.txtNomeDaTela.Size = new System.Drawing.Size(214, 20);
        this.txtNomeDaTela.TabIndex = 0;
        // 
        // frmNomeDaTela
        // 
        this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
        this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
        this.ClientSize = new System.Drawing.Size(222, 35);
        this.Controls.Add(this.txtNomeDaTela);
        this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
        this.MaximizeBox = false;
        this.MaximumSize = new System.Drawing.Size(238, 74);
        this.MinimizeBox = false;
        this.MinimumSize = new System.Drawing.Size(238, 74);
        this.Name = "frmNomeDaTela";
        this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
        this.Text = "Nome da Tela";
        this.ResumeLayout(false);
        this.PerformLayout();
 
        }
        #endregion InitializeComponents
    }
}
