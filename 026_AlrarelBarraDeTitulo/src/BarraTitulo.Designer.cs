namespace Alrarel.BarraDeTitulo
{
    partial class BarraTitulo
    {
        /// <summary> 
        /// Variável de designer necessária.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Limpar os recursos que estão sendo usados.
        /// </summary>
        /// <param name="disposing">true se for necessário descartar os recursos gerenciados; caso contrário, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Código gerado pelo Designer de BarraTitulo

        /// <summary> 
        /// Método necessário para suporte do Designer - não modifique 
        /// o conteúdo deste método com o editor de código.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(BarraTitulo));
            this.tblLayoutTitulo = new System.Windows.Forms.TableLayoutPanel();
            this.imgRestaurar = new System.Windows.Forms.PictureBox();
            this.imgMaximizar = new System.Windows.Forms.PictureBox();
            this.imgIconeAlrarel = new System.Windows.Forms.PictureBox();
            this.imgVideo = new System.Windows.Forms.PictureBox();
            this.lblVideo = new System.Windows.Forms.LinkLabel();
            this.lblAjuda = new System.Windows.Forms.LinkLabel();
            this.imgAjuda = new System.Windows.Forms.PictureBox();
            this.lblTitulo = new System.Windows.Forms.Label();
            this.imgFechar = new System.Windows.Forms.PictureBox();
            this.tblLayoutTitulo.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.imgRestaurar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgMaximizar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgIconeAlrarel)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgVideo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgAjuda)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgFechar)).BeginInit();
            this.SuspendLayout();
            // 
            // tblLayoutTitulo
            // 
            this.tblLayoutTitulo.BackColor = System.Drawing.SystemColors.ControlLight;
            this.tblLayoutTitulo.ColumnCount = 9;
            this.tblLayoutTitulo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tblLayoutTitulo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tblLayoutTitulo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tblLayoutTitulo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tblLayoutTitulo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tblLayoutTitulo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tblLayoutTitulo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tblLayoutTitulo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tblLayoutTitulo.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle());
            this.tblLayoutTitulo.Controls.Add(this.imgRestaurar, 6, 0);
            this.tblLayoutTitulo.Controls.Add(this.imgMaximizar, 7, 0);
            this.tblLayoutTitulo.Controls.Add(this.imgIconeAlrarel, 0, 0);
            this.tblLayoutTitulo.Controls.Add(this.imgVideo, 2, 0);
            this.tblLayoutTitulo.Controls.Add(this.lblVideo, 3, 0);
            this.tblLayoutTitulo.Controls.Add(this.lblAjuda, 5, 0);
            this.tblLayoutTitulo.Controls.Add(this.imgAjuda, 4, 0);
            this.tblLayoutTitulo.Controls.Add(this.lblTitulo, 1, 0);
            this.tblLayoutTitulo.Controls.Add(this.imgFechar, 8, 0);
            this.tblLayoutTitulo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.tblLayoutTitulo.Location = new System.Drawing.Point(0, 0);
            this.tblLayoutTitulo.Name = "tblLayoutTitulo";
            this.tblLayoutTitulo.RowCount = 1;
            this.tblLayoutTitulo.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tblLayoutTitulo.Size = new System.Drawing.Size(500, 42);
            this.tblLayoutTitulo.TabIndex = 2;
            // 
            // imgRestaurar
            // 
            this.imgRestaurar.Cursor = System.Windows.Forms.Cursors.Hand;
            this.imgRestaurar.Dock = System.Windows.Forms.DockStyle.Fill;
            this.imgRestaurar.ErrorImage = null;
            this.imgRestaurar.Image = global::Alrarel.BarraDeTitulo.Properties.Resources.BtnRestaurar25;
            this.imgRestaurar.Location = new System.Drawing.Point(388, 3);
            this.imgRestaurar.Name = "imgRestaurar";
            this.imgRestaurar.Padding = new System.Windows.Forms.Padding(4, 4, 4, 0);
            this.imgRestaurar.Size = new System.Drawing.Size(31, 36);
            this.imgRestaurar.TabIndex = 4;
            this.imgRestaurar.TabStop = false;
            this.imgRestaurar.Visible = false;
            this.imgRestaurar.Click += new System.EventHandler(this.btnRestaurar_Click);
            // 
            // imgMaximizar
            // 
            this.imgMaximizar.Cursor = System.Windows.Forms.Cursors.Hand;
            this.imgMaximizar.Dock = System.Windows.Forms.DockStyle.Fill;
            this.imgMaximizar.ErrorImage = null;
            this.imgMaximizar.Image = global::Alrarel.BarraDeTitulo.Properties.Resources.BtnMaximizar25;
            this.imgMaximizar.Location = new System.Drawing.Point(425, 3);
            this.imgMaximizar.Name = "imgMaximizar";
            this.imgMaximizar.Padding = new System.Windows.Forms.Padding(4, 4, 4, 0);
            this.imgMaximizar.Size = new System.Drawing.Size(33, 36);
            this.imgMaximizar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.imgMaximizar.TabIndex = 3;
            this.imgMaximizar.TabStop = false;
            this.imgMaximizar.Visible = false;
            this.imgMaximizar.Click += new System.EventHandler(this.btnMaximizar_Click);
            // 
            // imgIconeAlrarel
            // 
            this.imgIconeAlrarel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.imgIconeAlrarel.Image = ((System.Drawing.Image)(resources.GetObject("imgIconeAlrarel.Image")));
            this.imgIconeAlrarel.InitialImage = ((System.Drawing.Image)(resources.GetObject("imgIconeAlrarel.InitialImage")));
            this.imgIconeAlrarel.Location = new System.Drawing.Point(3, 3);
            this.imgIconeAlrarel.Name = "imgIconeAlrarel";
            this.imgIconeAlrarel.Size = new System.Drawing.Size(34, 36);
            this.imgIconeAlrarel.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage;
            this.imgIconeAlrarel.TabIndex = 1;
            this.imgIconeAlrarel.TabStop = false;
            this.imgIconeAlrarel.MouseDown += new System.Windows.Forms.MouseEventHandler(this.imgIconeAlrarel_MouseDown);
            // 
            // imgVideo
            // 
            this.imgVideo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.imgVideo.Image = global::Alrarel.BarraDeTitulo.Properties.Resources.BtnVideo25;
            this.imgVideo.Location = new System.Drawing.Point(137, 3);
            this.imgVideo.Name = "imgVideo";
            this.imgVideo.Padding = new System.Windows.Forms.Padding(0, 4, 0, 0);
            this.imgVideo.Size = new System.Drawing.Size(25, 36);
            this.imgVideo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.imgVideo.TabIndex = 1;
            this.imgVideo.TabStop = false;
            this.imgVideo.Visible = false;
            this.imgVideo.Click += new System.EventHandler(this.imgVideo_Click);
            // 
            // lblVideo
            // 
            this.lblVideo.AutoSize = true;
            this.lblVideo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblVideo.Font = new System.Drawing.Font("Tahoma", 9.75F);
            this.lblVideo.Location = new System.Drawing.Point(168, 0);
            this.lblVideo.Name = "lblVideo";
            this.lblVideo.Padding = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.lblVideo.Size = new System.Drawing.Size(130, 42);
            this.lblVideo.TabIndex = 1;
            this.lblVideo.TabStop = true;
            this.lblVideo.Text = "Assistir Treinamento";
            this.lblVideo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            this.lblVideo.Visible = false;
            this.lblVideo.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lblVideo_LinkClicked);
            // 
            // lblAjuda
            // 
            this.lblAjuda.Anchor = System.Windows.Forms.AnchorStyles.Left;
            this.lblAjuda.AutoSize = true;
            this.lblAjuda.Font = new System.Drawing.Font("Tahoma", 9.75F);
            this.lblAjuda.Location = new System.Drawing.Point(337, 13);
            this.lblAjuda.Name = "lblAjuda";
            this.lblAjuda.Padding = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.lblAjuda.Size = new System.Drawing.Size(45, 16);
            this.lblAjuda.TabIndex = 1;
            this.lblAjuda.TabStop = true;
            this.lblAjuda.Text = "Ajuda";
            this.lblAjuda.Visible = false;
            this.lblAjuda.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lblAjuda_LinkClicked);
            // 
            // imgAjuda
            // 
            this.imgAjuda.Dock = System.Windows.Forms.DockStyle.Fill;
            this.imgAjuda.Image = global::Alrarel.BarraDeTitulo.Properties.Resources.BtnAjuda25;
            this.imgAjuda.Location = new System.Drawing.Point(304, 3);
            this.imgAjuda.Name = "imgAjuda";
            this.imgAjuda.Padding = new System.Windows.Forms.Padding(2, 4, 0, 0);
            this.imgAjuda.Size = new System.Drawing.Size(27, 36);
            this.imgAjuda.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.imgAjuda.TabIndex = 1;
            this.imgAjuda.TabStop = false;
            this.imgAjuda.Visible = false;
            this.imgAjuda.Click += new System.EventHandler(this.imgAjuda_Click);
            // 
            // lblTitulo
            // 
            this.lblTitulo.AutoSize = true;
            this.lblTitulo.BackColor = System.Drawing.Color.Transparent;
            this.lblTitulo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.lblTitulo.Font = new System.Drawing.Font("Tahoma", 10F);
            this.lblTitulo.Location = new System.Drawing.Point(43, 0);
            this.lblTitulo.Name = "lblTitulo";
            this.lblTitulo.Padding = new System.Windows.Forms.Padding(5, 0, 0, 0);
            this.lblTitulo.Size = new System.Drawing.Size(88, 42);
            this.lblTitulo.TabIndex = 1;
            this.lblTitulo.Text = "Título";
            this.lblTitulo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.lblTitulo.MouseDown += new System.Windows.Forms.MouseEventHandler(this.PainelBarraTitulo_MouseDown);
            this.lblTitulo.MouseMove += new System.Windows.Forms.MouseEventHandler(this.PainelBarraTitulo_MouseMove);
            this.lblTitulo.MouseUp += new System.Windows.Forms.MouseEventHandler(this.PainelBarraTitulo_MouseUp);
            // 
            // imgFechar
            // 
            this.imgFechar.Cursor = System.Windows.Forms.Cursors.Hand;
            this.imgFechar.Dock = System.Windows.Forms.DockStyle.Fill;
            this.imgFechar.ErrorImage = null;
            this.imgFechar.Image = global::Alrarel.BarraDeTitulo.Properties.Resources.BtnFechar32;
            this.imgFechar.Location = new System.Drawing.Point(464, 3);
            this.imgFechar.Name = "imgFechar";
            this.imgFechar.Padding = new System.Windows.Forms.Padding(4, 4, 4, 0);
            this.imgFechar.Size = new System.Drawing.Size(33, 36);
            this.imgFechar.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize;
            this.imgFechar.TabIndex = 2;
            this.imgFechar.TabStop = false;
            this.imgFechar.Click += new System.EventHandler(this.btnFechar_Click);
            // 
            // BarraTitulo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.Black;
            this.Controls.Add(this.tblLayoutTitulo);
            this.Font = new System.Drawing.Font("Tahoma", 8.25F);
            this.ForeColor = System.Drawing.Color.Black;
            this.MinimumSize = new System.Drawing.Size(0, 42);
            this.Name = "BarraTitulo";
            this.Size = new System.Drawing.Size(500, 42);
            this.Load += new System.EventHandler(this.BarraTitulo_Load);
            this.MouseDown += new System.Windows.Forms.MouseEventHandler(this.PainelBarraTitulo_MouseDown);
            this.MouseMove += new System.Windows.Forms.MouseEventHandler(this.PainelBarraTitulo_MouseMove);
            this.MouseUp += new System.Windows.Forms.MouseEventHandler(this.PainelBarraTitulo_MouseUp);
            this.tblLayoutTitulo.ResumeLayout(false);
            this.tblLayoutTitulo.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.imgRestaurar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgMaximizar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgIconeAlrarel)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgVideo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgAjuda)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.imgFechar)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        private System.Windows.Forms.TableLayoutPanel tblLayoutTitulo;
        private System.Windows.Forms.PictureBox imgIconeAlrarel;
        private System.Windows.Forms.PictureBox imgVideo;
        private System.Windows.Forms.LinkLabel lblVideo;
        private System.Windows.Forms.LinkLabel lblAjuda;
        private System.Windows.Forms.PictureBox imgAjuda;
        private System.Windows.Forms.Label lblTitulo;
        private System.Windows.Forms.PictureBox imgFechar;
        private System.Windows.Forms.PictureBox imgMaximizar;
        private System.Windows.Forms.PictureBox imgRestaurar;
    }
}
