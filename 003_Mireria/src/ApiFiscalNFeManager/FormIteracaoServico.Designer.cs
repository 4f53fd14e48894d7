using System.Windows.Forms;

namespace ApiFiscalNFeManager
{
    partial class FormIteracaoServico
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FormIteracaoServico));
            this.txtLogEnvio = new System.Windows.Forms.TextBox();
            this.btnEnviar = new System.Windows.Forms.Button();
            this.btnVoltar = new System.Windows.Forms.Button();
            this.lbDecorrido = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this.lblAvisoDemora = new System.Windows.Forms.Label();
            this.btnMudarContingencia = new System.Windows.Forms.Button();
            this.pictureBox1 = new System.Windows.Forms.PictureBox();
            this.timerEnvio = new System.Windows.Forms.Timer(this.components);
            this.timerHumanizada = new System.Windows.Forms.Timer(this.components);
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).BeginInit();
            this.SuspendLayout();
            // 
            // txtLogEnvio
            // 
            this.txtLogEnvio.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.txtLogEnvio.Font = new System.Drawing.Font("Tahoma", 11F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.txtLogEnvio.Location = new System.Drawing.Point(23, 46);
            this.txtLogEnvio.Multiline = true;
            this.txtLogEnvio.Name = "txtLogEnvio";
            this.txtLogEnvio.ReadOnly = true;
            this.txtLogEnvio.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.txtLogEnvio.Size = new System.Drawing.Size(0, 90);
            this.txtLogEnvio.TabIndex = 0;
            this.txtLogEnvio.TabStop = false;
            // 
            // btnEnviar
            // 
            this.btnEnviar.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(88)))), ((int)(((byte)(186)))), ((int)(((byte)(110)))));
            this.btnEnviar.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnEnviar.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnEnviar.ForeColor = System.Drawing.Color.White;
            this.btnEnviar.Location = new System.Drawing.Point(621, 144);
            this.btnEnviar.Name = "btnEnviar";
            this.btnEnviar.Size = new System.Drawing.Size(75, 23);
            this.btnEnviar.TabIndex = 10;
            this.btnEnviar.TabStop = false;
            this.btnEnviar.Text = "Enviar";
            this.btnEnviar.UseVisualStyleBackColor = false;
            this.btnEnviar.Click += new System.EventHandler(this.btnEnviar_Click);
            // 
            // btnVoltar
            // 
            this.btnVoltar.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(78)))), ((int)(((byte)(50)))));
            this.btnVoltar.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnVoltar.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnVoltar.ForeColor = System.Drawing.Color.White;
            this.btnVoltar.Location = new System.Drawing.Point(540, 144);
            this.btnVoltar.Name = "btnVoltar";
            this.btnVoltar.Size = new System.Drawing.Size(75, 23);
            this.btnVoltar.TabIndex = 15;
            this.btnVoltar.TabStop = false;
            this.btnVoltar.Text = "Voltar";
            this.btnVoltar.UseVisualStyleBackColor = false;
            this.btnVoltar.Click += new System.EventHandler(this.btnVoltar_Click);
            // 
            // lbDecorrido
            // 
            this.lbDecorrido.AutoSize = true;
            this.lbDecorrido.BackColor = System.Drawing.Color.Gold;
            this.lbDecorrido.Font = new System.Drawing.Font("Tahoma", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lbDecorrido.Location = new System.Drawing.Point(19, 19);
            this.lbDecorrido.Name = "lbDecorrido";
            this.lbDecorrido.Size = new System.Drawing.Size(0, 19);
            this.lbDecorrido.TabIndex = 5;
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.Gold;
            this.panel1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.panel1.Controls.Add(this.lblAvisoDemora);
            this.panel1.Controls.Add(this.btnMudarContingencia);
            this.panel1.Controls.Add(this.pictureBox1);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(350, 180);
            this.panel1.TabIndex = 6;
            // 
            // lblAvisoDemora
            // 
            this.lblAvisoDemora.BackColor = System.Drawing.Color.Gold;
            this.lblAvisoDemora.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblAvisoDemora.Location = new System.Drawing.Point(22, 145);
            this.lblAvisoDemora.Name = "lblAvisoDemora";
            this.lblAvisoDemora.Size = new System.Drawing.Size(323, 29);
            this.lblAvisoDemora.TabIndex = 16;
            // 
            // btnMudarContingencia
            // 
            this.btnMudarContingencia.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(0)))), ((int)(((byte)(0)))), ((int)(((byte)(192)))));
            this.btnMudarContingencia.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnMudarContingencia.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnMudarContingencia.ForeColor = System.Drawing.Color.White;
            this.btnMudarContingencia.Location = new System.Drawing.Point(427, 143);
            this.btnMudarContingencia.Name = "btnMudarContingencia";
            this.btnMudarContingencia.Size = new System.Drawing.Size(106, 23);
            this.btnMudarContingencia.TabIndex = 16;
            this.btnMudarContingencia.TabStop = false;
            this.btnMudarContingencia.Text = "Contingência";
            this.btnMudarContingencia.UseVisualStyleBackColor = false;
            this.btnMudarContingencia.Click += new System.EventHandler(this.btnMudarContingencia_Click);
            // 
            // pictureBox1
            // 
            this.pictureBox1.Image = ((System.Drawing.Image)(resources.GetObject("pictureBox1.Image")));
            this.pictureBox1.Location = new System.Drawing.Point(112, 45);
            this.pictureBox1.Name = "pictureBox1";
            this.pictureBox1.Size = new System.Drawing.Size(136, 90);
            this.pictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom;
            this.pictureBox1.TabIndex = 0;
            this.pictureBox1.TabStop = false;
            // 
            // timerEnvio
            // 
            this.timerEnvio.Interval = 1000;
            this.timerEnvio.Tick += new System.EventHandler(this.timerEnvio_Tick);
            //
            //timerHumanizada
            this.timerHumanizada.Enabled = true;
            this.timerHumanizada.Tick += new System.EventHandler(this.timerHumanizada_Tick);
            // 
            // FormIteracaoServico
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch;
            this.ClientSize = new System.Drawing.Size(350, 180);
            this.ControlBox = false;
            this.Controls.Add(this.lbDecorrido);
            this.Controls.Add(this.btnVoltar);
            this.Controls.Add(this.btnEnviar);
            this.Controls.Add(this.txtLogEnvio);
            this.Controls.Add(this.panel1);
            this.DoubleBuffered = true;
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FormIteracaoServico";
            this.ShowIcon = false;
            this.ShowInTaskbar = false;
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "NFC-e";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.FormIteracaoServico_FormClosing);
            this.Load += new System.EventHandler(this.FormIteracaoServico_Load);
            this.KeyUp += new System.Windows.Forms.KeyEventHandler(this.FormIteracaoServico_KeyUp);
            this.panel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.pictureBox1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.TextBox txtLogEnvio;
        private System.Windows.Forms.Button btnEnviar;
        private System.Windows.Forms.Button btnVoltar;
        private Label lbDecorrido;
        private Panel panel1;
        private System.Windows.Forms.Timer timerEnvio;
        private System.Windows.Forms.PictureBox pictureBox1;
        private System.Windows.Forms.Timer timerHumanizada;
        private System.Windows.Forms.Button btnMudarContingencia;
        private Label lblAvisoDemora;
    }
}
