using System.ComponentModel;
using System.Drawing;
using System.Resources;
using System.Windows.Forms;

namespace Alrarel.ComprovanteMultichannel.Views;

public class FrmLoadStatus : Form
{
	private string _textoParaExibir;

	private TextBox txtLogEnvio;

	private Button btnEnviar;

	private Label lbDecorrido;

	private Panel panel1;

	private PictureBox pictureBox1;

	private Label lblStatus;

	private BackgroundWorker bkgStatus;

	private IContainer components = null;

	public FrmLoadStatus(string textoParaExibir)
	{
		InitializeComponent();
		_textoParaExibir = textoParaExibir;
		bkgStatus.WorkerReportsProgress = true;
		bkgStatus.RunWorkerAsync();
	}

	private void bkgStatus_DoWork(object sender, DoWorkEventArgs e)
	{
		bkgStatus.ReportProgress(0);
		System.Threading.Thread.Sleep(2000);
	}

	private void bkgStatus_ProgressChanged(object sender, ProgressChangedEventArgs e)
	{
		if (!string.IsNullOrEmpty(_textoParaExibir))
		{
			lblStatus.Visible = true;
			lblStatus.Text = _textoParaExibir;
		}
	}

	private void bkgStatus_RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs e)
	{
		Close();
	}

	protected override void Dispose(bool disposing)
	{
		if (disposing && components != null)
		{
			components.Dispose();
		}
		base.Dispose(disposing);
	}

	private void InitializeComponent()
	{
		ComponentResourceManager resources = new ComponentResourceManager(typeof(FrmLoadStatus));
		txtLogEnvio = new TextBox();
		btnEnviar = new Button();
		lbDecorrido = new Label();
		panel1 = new Panel();
		lblStatus = new Label();
		pictureBox1 = new PictureBox();
		bkgStatus = new BackgroundWorker();
		panel1.SuspendLayout();
		((System.ComponentModel.ISupportInitialize)pictureBox1).BeginInit();
		SuspendLayout();
		txtLogEnvio.BorderStyle = BorderStyle.FixedSingle;
		txtLogEnvio.Font = new Font("Tahoma", 11f, FontStyle.Bold, GraphicsUnit.Point, 0);
		txtLogEnvio.Location = new Point(23, 46);
		txtLogEnvio.Multiline = true;
		txtLogEnvio.Name = "txtLogEnvio";
		txtLogEnvio.ReadOnly = true;
		txtLogEnvio.ScrollBars = ScrollBars.Both;
		txtLogEnvio.Size = new Size(0, 90);
		txtLogEnvio.TabIndex = 0;
		txtLogEnvio.TabStop = false;
		btnEnviar.BackColor = Color.FromArgb(88, 186, 110);
		btnEnviar.FlatStyle = FlatStyle.Flat;
		btnEnviar.Font = new Font("Tahoma", 8.25f, FontStyle.Bold, GraphicsUnit.Point, 0);
		btnEnviar.ForeColor = Color.White;
		btnEnviar.Location = new Point(621, 144);
		btnEnviar.Name = "btnEnviar";
		btnEnviar.Size = new Size(75, 23);
		btnEnviar.TabIndex = 10;
		btnEnviar.TabStop = false;
		btnEnviar.Text = "Enviar";
		btnEnviar.UseVisualStyleBackColor = false;
		lbDecorrido.AutoSize = true;
		lbDecorrido.BackColor = Color.Gold;
		lbDecorrido.Font = new Font("Tahoma", 12f, FontStyle.Bold, GraphicsUnit.Point, 0);
		lbDecorrido.Location = new Point(19, 19);
		lbDecorrido.Name = "lbDecorrido";
		lbDecorrido.Size = new Size(0, 19);
		lbDecorrido.TabIndex = 5;
		panel1.BackColor = Color.Gold;
		panel1.BackgroundImageLayout = ImageLayout.Stretch;
		panel1.BorderStyle = BorderStyle.FixedSingle;
		panel1.Controls.Add(lblStatus);
		panel1.Controls.Add(pictureBox1);
		panel1.Dock = DockStyle.Fill;
		panel1.Location = new Point(0, 0);
		panel1.Name = "panel1";
		panel1.Size = new Size(350, 180);
		panel1.TabIndex = 6;
		lblStatus.AutoSize = true;
		lblStatus.Font = new Font("Tahoma", 10f, FontStyle.Bold);
		lblStatus.Location = new Point(11, 8);
		lblStatus.Name = "lblStatus";
		lblStatus.Size = new Size(0, 17);
		lblStatus.TabIndex = 1;
		lblStatus.Visible = false;
		pictureBox1.Image = (Image)resources.GetObject("pictureBox1.Image");
		pictureBox1.Location = new Point(112, 45);
		pictureBox1.Name = "pictureBox1";
		pictureBox1.Size = new Size(136, 90);
		pictureBox1.SizeMode = PictureBoxSizeMode.Zoom;
		pictureBox1.TabIndex = 0;
		pictureBox1.TabStop = false;
		bkgStatus.DoWork += bkgStatus_DoWork;
		bkgStatus.ProgressChanged += bkgStatus_ProgressChanged;
		bkgStatus.RunWorkerCompleted += bkgStatus_RunWorkerCompleted;
		AutoScaleDimensions = new SizeF(6f, 13f);
		AutoScaleMode = AutoScaleMode.Font;
		BackgroundImageLayout = ImageLayout.Stretch;
		ClientSize = new Size(350, 180);
		ControlBox = false;
		Controls.Add(lbDecorrido);
		Controls.Add(btnEnviar);
		Controls.Add(txtLogEnvio);
		Controls.Add(panel1);
		DoubleBuffered = true;
		FormBorderStyle = FormBorderStyle.None;
		KeyPreview = true;
		MaximizeBox = false;
		MinimizeBox = false;
		Name = "FrmLoadStatus";
		ShowIcon = false;
		ShowInTaskbar = false;
		SizeGripStyle = SizeGripStyle.Hide;
		StartPosition = FormStartPosition.CenterScreen;
		panel1.ResumeLayout(false);
		panel1.PerformLayout();
		((System.ComponentModel.ISupportInitialize)pictureBox1).EndInit();
		ResumeLayout(false);
		PerformLayout();
	}
}
