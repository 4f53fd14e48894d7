namespace Alrarel.ComprovanteMultichannel
{
    partial class FrmDebug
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

        private void InitializeComponent()
        {
            this.btnAbrirMenu = new System.Windows.Forms.Button();
            this.btnGerarPDF = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // btnAbrirMenu
            // 
            this.btnAbrirMenu.Location = new System.Drawing.Point(28, 34);
            this.btnAbrirMenu.Name = "btnAbrirMenu";
            this.btnAbrirMenu.Size = new System.Drawing.Size(139, 23);
            this.btnAbrirMenu.TabIndex = 0;
            this.btnAbrirMenu.Text = "Abrir Menu";
            this.btnAbrirMenu.UseVisualStyleBackColor = true;
            this.btnAbrirMenu.Click += new System.EventHandler(this.btnAbrirMenu_Click);
            // 
            // btnGerarPDF
            // 
            this.btnGerarPDF.Location = new System.Drawing.Point(28, 72);
            this.btnGerarPDF.Name = "btnGerarPDF";
            this.btnGerarPDF.Size = new System.Drawing.Size(139, 23);
            this.btnGerarPDF.TabIndex = 1;
            this.btnGerarPDF.Text = "Gerar PDF";
            this.btnGerarPDF.UseVisualStyleBackColor = true;
            this.btnGerarPDF.Click += new System.EventHandler(this.btnGerarPDF_Click);
            // 
            // FrmDebug
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(800, 450);
            this.Controls.Add(this.btnGerarPDF);
            this.Controls.Add(this.btnAbrirMenu);
            this.Name = "FrmDebug";
            this.Text = "FrmDebug";
            this.ResumeLayout(false);

        }

        private System.Windows.Forms.Button btnAbrirMenu;
        private System.Windows.Forms.Button btnGerarPDF;
    }
}
