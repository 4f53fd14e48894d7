namespace CalraRio.ApiManager.View
{
    partial class frmConfigBriveVo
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmConfigBriveVo));
            this.btnBrivevoTestarConexao = new System.Windows.Forms.Button();
            this.txtBRIVEVO_SecretID = new System.Windows.Forms.TextBox();
            this.lbBRIVEVO_DeviceID = new System.Windows.Forms.Label();
            this.txtBRIVEVO_DeviceID = new System.Windows.Forms.TextBox();
            this.Label101 = new System.Windows.Forms.Label();
            this.txtBRIVEVO_Device = new System.Windows.Forms.TextBox();
            this.txtBRIVEVO_URL = new System.Windows.Forms.TextBox();
            this.lbBRIVEVO_URL = new System.Windows.Forms.Label();
            this.lbBRIVEVO_SecretID = new System.Windows.Forms.Label();
            this.txtBRIVEVO_ClientID = new System.Windows.Forms.TextBox();
            this.lbBRIVEVO_Empresa = new System.Windows.Forms.Label();
            this.Label108 = new System.Windows.Forms.Label();
            this.txtBRIVEVO_Empresa = new System.Windows.Forms.TextBox();
            this.barraTitulo1 = new Alrarel.BarraDeTitulo.BarraTitulo();
            this.pnContent = new System.Windows.Forms.Panel();
            this.txtBRIVEVO_PastaXml = new System.Windows.Forms.TextBox();
            this.btnCadatrarDispositivo = new System.Windows.Forms.Button();
            this.btnSalvar = new System.Windows.Forms.Button();
            this.btnCancelar = new System.Windows.Forms.Button();
            this.Label6 = new System.Windows.Forms.Label();
            this.label8 = new System.Windows.Forms.Label();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.pnContent.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnBrivevoTestarConexao
            // 
            this.btnBrivevoTestarConexao.Dock = System.Windows.Forms.DockStyle.Fill;
            this.btnBrivevoTestarConexao.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnBrivevoTestarConexao.ForeColor = System.Drawing.SystemColors.ControlText;
            this.btnBrivevoTestarConexao.Image = ((System.Drawing.Image)(resources.GetObject("btnBrivevoTestarConexao.Image")));
            this.btnBrivevoTestarConexao.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnBrivevoTestarConexao.Location = new System.Drawing.Point(273, 3);
            this.btnBrivevoTestarConexao.Name = "btnBrivevoTestarConexao";
            this.btnBrivevoTestarConexao.Size = new System.Drawing.Size(265, 35);
            this.btnBrivevoTestarConexao.TabIndex = 52;
            this.btnBrivevoTestarConexao.Text = "3- Testar conexão";
            this.btnBrivevoTestarConexao.UseVisualStyleBackColor = true;
            this.btnBrivevoTestarConexao.Click += new System.EventHandler(this.btnBrivevoTestarConexao_Click);
            // 
            // txtBRIVEVO_SecretID
            // 
            this.txtBRIVEVO_SecretID.Enabled = false;
            this.txtBRIVEVO_SecretID.Location = new System.Drawing.Point(88, 151);
            this.txtBRIVEVO_SecretID.Name = "txtBRIVEVO_SecretID";
            this.txtBRIVEVO_SecretID.Size = new System.Drawing.Size(470, 21);
            this.txtBRIVEVO_SecretID.TabIndex = 51;
            this.txtBRIVEVO_SecretID.TextChanged += new System.EventHandler(this.txtBRIVEVO_SecretID_TextChanged);
            // 
            // lbBRIVEVO_DeviceID
            // 
            this.lbBRIVEVO_DeviceID.AutoSize = true;
            this.lbBRIVEVO_DeviceID.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold);
            this.lbBRIVEVO_DeviceID.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lbBRIVEVO_DeviceID.Location = new System.Drawing.Point(14, 127);
            this.lbBRIVEVO_DeviceID.Name = "lbBRIVEVO_DeviceID";
            this.lbBRIVEVO_DeviceID.Size = new System.Drawing.Size(68, 14);
            this.lbBRIVEVO_DeviceID.TabIndex = 55;
            this.lbBRIVEVO_DeviceID.Text = "Device ID:";
            // 
            // txtBRIVEVO_DeviceID
            // 
            this.txtBRIVEVO_DeviceID.Enabled = false;
            this.txtBRIVEVO_DeviceID.Location = new System.Drawing.Point(88, 125);
            this.txtBRIVEVO_DeviceID.MaxLength = 3;
            this.txtBRIVEVO_DeviceID.Name = "txtBRIVEVO_DeviceID";
            this.txtBRIVEVO_DeviceID.Size = new System.Drawing.Size(470, 21);
            this.txtBRIVEVO_DeviceID.TabIndex = 49;
            this.txtBRIVEVO_DeviceID.TextChanged += new System.EventHandler(this.txtBRIVEVO_DeviceID_TextChanged);
            // 
            // Label101
            // 
            this.Label101.AutoSize = true;
            this.Label101.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold);
            this.Label101.ForeColor = System.Drawing.SystemColors.ControlText;
            this.Label101.Location = new System.Drawing.Point(255, 75);
            this.Label101.Name = "Label101";
            this.Label101.Size = new System.Drawing.Size(50, 14);
            this.Label101.TabIndex = 53;
            this.Label101.Text = "Device:";
            // 
            // txtBRIVEVO_Device
            // 
            this.txtBRIVEVO_Device.Enabled = false;
            this.txtBRIVEVO_Device.Location = new System.Drawing.Point(320, 73);
            this.txtBRIVEVO_Device.MaxLength = 3;
            this.txtBRIVEVO_Device.Name = "txtBRIVEVO_Device";
            this.txtBRIVEVO_Device.Size = new System.Drawing.Size(238, 21);
            this.txtBRIVEVO_Device.TabIndex = 47;
            // 
            // txtBRIVEVO_URL
            // 
            this.txtBRIVEVO_URL.Location = new System.Drawing.Point(88, 45);
            this.txtBRIVEVO_URL.Name = "txtBRIVEVO_URL";
            this.txtBRIVEVO_URL.Size = new System.Drawing.Size(470, 21);
            this.txtBRIVEVO_URL.TabIndex = 45;
            this.txtBRIVEVO_URL.Leave += new System.EventHandler(this.txtBRIVEVO_URL_Leave);
            // 
            // lbBRIVEVO_URL
            // 
            this.lbBRIVEVO_URL.AutoSize = true;
            this.lbBRIVEVO_URL.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold);
            this.lbBRIVEVO_URL.ForeColor = System.Drawing.Color.Black;
            this.lbBRIVEVO_URL.Location = new System.Drawing.Point(14, 48);
            this.lbBRIVEVO_URL.Name = "lbBRIVEVO_URL";
            this.lbBRIVEVO_URL.Size = new System.Drawing.Size(35, 14);
            this.lbBRIVEVO_URL.TabIndex = 50;
            this.lbBRIVEVO_URL.Text = "URL:";
            // 
            // lbBRIVEVO_SecretID
            // 
            this.lbBRIVEVO_SecretID.AutoSize = true;
            this.lbBRIVEVO_SecretID.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold);
            this.lbBRIVEVO_SecretID.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lbBRIVEVO_SecretID.Location = new System.Drawing.Point(14, 154);
            this.lbBRIVEVO_SecretID.Name = "lbBRIVEVO_SecretID";
            this.lbBRIVEVO_SecretID.Size = new System.Drawing.Size(68, 14);
            this.lbBRIVEVO_SecretID.TabIndex = 52;
            this.lbBRIVEVO_SecretID.Text = "Secret ID:";
            // 
            // txtBRIVEVO_ClientID
            // 
            this.txtBRIVEVO_ClientID.Enabled = false;
            this.txtBRIVEVO_ClientID.Location = new System.Drawing.Point(88, 72);
            this.txtBRIVEVO_ClientID.Name = "txtBRIVEVO_ClientID";
            this.txtBRIVEVO_ClientID.Size = new System.Drawing.Size(161, 21);
            this.txtBRIVEVO_ClientID.TabIndex = 46;
            // 
            // lbBRIVEVO_Empresa
            // 
            this.lbBRIVEVO_Empresa.AutoSize = true;
            this.lbBRIVEVO_Empresa.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold);
            this.lbBRIVEVO_Empresa.ForeColor = System.Drawing.SystemColors.ControlText;
            this.lbBRIVEVO_Empresa.Location = new System.Drawing.Point(14, 102);
            this.lbBRIVEVO_Empresa.Name = "lbBRIVEVO_Empresa";
            this.lbBRIVEVO_Empresa.Size = new System.Drawing.Size(62, 14);
            this.lbBRIVEVO_Empresa.TabIndex = 49;
            this.lbBRIVEVO_Empresa.Text = "Empresa:";
            // 
            // Label108
            // 
            this.Label108.AutoSize = true;
            this.Label108.Font = new System.Drawing.Font("Tahoma", 9F, System.Drawing.FontStyle.Bold);
            this.Label108.ForeColor = System.Drawing.Color.Black;
            this.Label108.Location = new System.Drawing.Point(14, 75);
            this.Label108.Name = "Label108";
            this.Label108.Size = new System.Drawing.Size(64, 14);
            this.Label108.TabIndex = 51;
            this.Label108.Text = "Client ID:";
            // 
            // txtBRIVEVO_Empresa
            // 
            this.txtBRIVEVO_Empresa.Enabled = false;
            this.txtBRIVEVO_Empresa.Location = new System.Drawing.Point(88, 99);
            this.txtBRIVEVO_Empresa.Name = "txtBRIVEVO_Empresa";
            this.txtBRIVEVO_Empresa.Size = new System.Drawing.Size(470, 21);
            this.txtBRIVEVO_Empresa.TabIndex = 48;
            // 
            // barraTitulo1
            // 
            this.barraTitulo1.BackColor = System.Drawing.Color.Black;
            this.barraTitulo1.Dock = System.Windows.Forms.DockStyle.Top;
            this.barraTitulo1.DragForm = this;
            this.barraTitulo1.Font = new System.Drawing.Font("Tahoma", 8.25F);
            this.barraTitulo1.ForeColor = System.Drawing.Color.Black;
            this.barraTitulo1.Icone = null;
            this.barraTitulo1.IdAjuda = "";
            this.barraTitulo1.IdVideo = "";
            this.barraTitulo1.Location = new System.Drawing.Point(0, 0);
            this.barraTitulo1.MinimumSize = new System.Drawing.Size(0, 42);
            this.barraTitulo1.Name = "barraTitulo1";
            this.barraTitulo1.Padding = new System.Windows.Forms.Padding(1);
            this.barraTitulo1.Size = new System.Drawing.Size(575, 42);
            this.barraTitulo1.TabIndex = 58;
            this.barraTitulo1.Titulo = "Dispositivo";
            this.barraTitulo1.TituloVideo = "";
            this.barraTitulo1.VisibleAjuda = default(Alrarel.BarraDeTitulo.ViewOptions);
            this.barraTitulo1.VisibleFechar = true;
            this.barraTitulo1.VisibleIcone = false;
            this.barraTitulo1.VisibleMaximizar = false;
            this.barraTitulo1.VisibleVideo = default(Alrarel.BarraDeTitulo.ViewOptions);
            this.barraTitulo1.OnCloseClick += new System.EventHandler(this.barraTitulo1_OnCloseClick);
            // 
            // pnContent
            // 
            this.pnContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.pnContent.Controls.Add(this.tableLayoutPanel1);
            this.pnContent.Controls.Add(this.Label6);
            this.pnContent.Controls.Add(this.label8);
            this.pnContent.Controls.Add(this.txtBRIVEVO_PastaXml);
            this.pnContent.Controls.Add(this.txtBRIVEVO_URL);
            this.pnContent.Controls.Add(this.txtBRIVEVO_Empresa);
            this.pnContent.Controls.Add(this.Label108);
            this.pnContent.Controls.Add(this.txtBRIVEVO_SecretID);
            this.pnContent.Controls.Add(this.lbBRIVEVO_Empresa);
            this.pnContent.Controls.Add(this.lbBRIVEVO_DeviceID);
            this.pnContent.Controls.Add(this.txtBRIVEVO_ClientID);
            this.pnContent.Controls.Add(this.txtBRIVEVO_DeviceID);
            this.pnContent.Controls.Add(this.lbBRIVEVO_SecretID);
            this.pnContent.Controls.Add(this.Label101);
            this.pnContent.Controls.Add(this.lbBRIVEVO_URL);
            this.pnContent.Controls.Add(this.txtBRIVEVO_Device);
            this.pnContent.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnContent.Location = new System.Drawing.Point(0, 42);
            this.pnContent.Name = "pnContent";
            this.pnContent.Size = new System.Drawing.Size(575, 277);
            this.pnContent.TabIndex = 59;
            // 
            // txtBRIVEVO_PastaXml
            // 
            this.txtBRIVEVO_PastaXml.Enabled = false;
            this.txtBRIVEVO_PastaXml.Location = new System.Drawing.Point(320, 148);
            this.txtBRIVEVO_PastaXml.Name = "txtBRIVEVO_PastaXml";
            this.txtBRIVEVO_PastaXml.Size = new System.Drawing.Size(127, 21);
            this.txtBRIVEVO_PastaXml.TabIndex = 56;
            this.txtBRIVEVO_PastaXml.Visible = false;
            // 
            // btnCadatrarDispositivo
            // 
            this.btnCadatrarDispositivo.Dock = System.Windows.Forms.DockStyle.Fill;
            this.btnCadatrarDispositivo.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCadatrarDispositivo.ForeColor = System.Drawing.SystemColors.ControlText;
            this.btnCadatrarDispositivo.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnCadatrarDispositivo.Location = new System.Drawing.Point(3, 3);
            this.btnCadatrarDispositivo.Name = "btnCadatrarDispositivo";
            this.btnCadatrarDispositivo.Size = new System.Drawing.Size(264, 35);
            this.btnCadatrarDispositivo.TabIndex = 50;
            this.btnCadatrarDispositivo.Text = "2- Cadastrar Dispositivo";
            this.btnCadatrarDispositivo.UseVisualStyleBackColor = true;
            this.btnCadatrarDispositivo.Click += new System.EventHandler(this.btnCadatrarDispositivo_Click);
            // 
            // btnSalvar
            // 
            this.btnSalvar.BackColor = System.Drawing.Color.Green;
            this.btnSalvar.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnSalvar.Dock = System.Windows.Forms.DockStyle.Fill;
            this.btnSalvar.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnSalvar.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnSalvar.ForeColor = System.Drawing.Color.White;
            this.btnSalvar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnSalvar.Location = new System.Drawing.Point(272, 43);
            this.btnSalvar.Margin = new System.Windows.Forms.Padding(2);
            this.btnSalvar.Name = "btnSalvar";
            this.btnSalvar.Size = new System.Drawing.Size(267, 37);
            this.btnSalvar.TabIndex = 54;
            this.btnSalvar.Text = "4- Salvar";
            this.btnSalvar.UseVisualStyleBackColor = false;
            this.btnSalvar.Click += new System.EventHandler(this.btnSalvar_Click);
            // 
            // btnCancelar
            // 
            this.btnCancelar.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(240)))), ((int)(((byte)(78)))), ((int)(((byte)(50)))));
            this.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.btnCancelar.Dock = System.Windows.Forms.DockStyle.Fill;
            this.btnCancelar.FlatStyle = System.Windows.Forms.FlatStyle.Flat;
            this.btnCancelar.Font = new System.Drawing.Font("Tahoma", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnCancelar.ForeColor = System.Drawing.Color.White;
            this.btnCancelar.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.btnCancelar.Location = new System.Drawing.Point(2, 43);
            this.btnCancelar.Margin = new System.Windows.Forms.Padding(2);
            this.btnCancelar.Name = "btnCancelar";
            this.btnCancelar.Size = new System.Drawing.Size(266, 37);
            this.btnCancelar.TabIndex = 53;
            this.btnCancelar.Text = "Cancelar";
            this.btnCancelar.UseVisualStyleBackColor = false;
            this.btnCancelar.Click += new System.EventHandler(this.btnCancelar_Click);
            // 
            // Label6
            // 
            this.Label6.AutoSize = true;
            this.Label6.BackColor = System.Drawing.Color.Transparent;
            this.Label6.Font = new System.Drawing.Font("Tahoma", 9.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.Label6.Location = new System.Drawing.Point(33, 19);
            this.Label6.Name = "Label6";
            this.Label6.Size = new System.Drawing.Size(527, 16);
            this.Label6.TabIndex = 141;
            this.Label6.Text = "No Brivevo, copie a URL do dispositivo, cole no campo URL e pressione TAB:";
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.BackColor = System.Drawing.Color.Transparent;
            this.label8.Font = new System.Drawing.Font("Tahoma", 27.75F);
            this.label8.Location = new System.Drawing.Point(4, 3);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(40, 45);
            this.label8.TabIndex = 140;
            this.label8.Text = "1";
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 2;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.Controls.Add(this.btnCadatrarDispositivo, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.btnBrivevoTestarConexao, 1, 0);
            this.tableLayoutPanel1.Controls.Add(this.btnCancelar, 0, 1);
            this.tableLayoutPanel1.Controls.Add(this.btnSalvar, 1, 1);
            this.tableLayoutPanel1.Location = new System.Drawing.Point(17, 178);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 2;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50F));
            this.tableLayoutPanel1.Size = new System.Drawing.Size(541, 82);
            this.tableLayoutPanel1.TabIndex = 142;
            // 
            // frmConfigBriveVo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.CancelButton = this.btnCancelar;
            this.ClientSize = new System.Drawing.Size(575, 319);
            this.ControlBox = false;
            this.Controls.Add(this.pnContent);
            this.Controls.Add(this.barraTitulo1);
            this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.Name = "frmConfigBriveVo";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Cadastro de Dispositivos";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.frmConfigBriveVo_FormClosing);
            this.Load += new System.EventHandler(this.frmConfigBriveVocs_Load);
            this.pnContent.ResumeLayout(false);
            this.pnContent.PerformLayout();
            this.tableLayoutPanel1.ResumeLayout(false);
            this.ResumeLayout(false);

        }

        #endregion

        internal System.Windows.Forms.Button btnBrivevoTestarConexao;
        internal System.Windows.Forms.TextBox txtBRIVEVO_SecretID;
        internal System.Windows.Forms.Label lbBRIVEVO_DeviceID;
        internal System.Windows.Forms.TextBox txtBRIVEVO_DeviceID;
        internal System.Windows.Forms.Label Label101;
        internal System.Windows.Forms.TextBox txtBRIVEVO_Device;
        internal System.Windows.Forms.TextBox txtBRIVEVO_URL;
        internal System.Windows.Forms.Label lbBRIVEVO_URL;
        internal System.Windows.Forms.Label lbBRIVEVO_SecretID;
        internal System.Windows.Forms.TextBox txtBRIVEVO_ClientID;
        internal System.Windows.Forms.Label lbBRIVEVO_Empresa;
        internal System.Windows.Forms.Label Label108;
        internal System.Windows.Forms.TextBox txtBRIVEVO_Empresa;
        private Alrarel.BarraDeTitulo.BarraTitulo barraTitulo1;
        private System.Windows.Forms.Panel pnContent;
        internal System.Windows.Forms.Button btnSalvar;
        internal System.Windows.Forms.Button btnCancelar;
        internal System.Windows.Forms.Button btnCadatrarDispositivo;
        internal System.Windows.Forms.TextBox txtBRIVEVO_PastaXml;
        private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
        private System.Windows.Forms.Label Label6;
        private System.Windows.Forms.Label label8;
    }
}
