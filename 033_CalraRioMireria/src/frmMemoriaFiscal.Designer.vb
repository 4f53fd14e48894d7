<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMemoriaFiscal
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.tlpCampos = New System.Windows.Forms.TableLayoutPanel()
        Me.lbTipo = New System.Windows.Forms.Label()
        Me.cbTipo = New System.Windows.Forms.ComboBox()
        Me.lbTipoIntervalo = New System.Windows.Forms.Label()
        Me.cbTipoIntervalo = New System.Windows.Forms.ComboBox()
        Me.lbInicial = New System.Windows.Forms.Label()
        Me.dtpInicial = New System.Windows.Forms.DateTimePicker()
        Me.nudInicial = New System.Windows.Forms.NumericUpDown()
        Me.lbFinal = New System.Windows.Forms.Label()
        Me.dtpFinal = New System.Windows.Forms.DateTimePicker()
        Me.nudFinal = New System.Windows.Forms.NumericUpDown()
        Me.lbModo = New System.Windows.Forms.Label()
        Me.cbModo = New System.Windows.Forms.ComboBox()
        Me.lbConv = New System.Windows.Forms.Label()
        Me.cbConvenio = New System.Windows.Forms.ComboBox()
        Me.lbECF = New System.Windows.Forms.Label()
        Me.cbECF = New System.Windows.Forms.ComboBox()
        Me.lbLayout = New System.Windows.Forms.Label()
        Me.cbLayout = New System.Windows.Forms.ComboBox()
        Me.lbFiltroDav = New System.Windows.Forms.Label()
        Me.cbFiltroDav = New System.Windows.Forms.ComboBox()
        Me.btnConfirmar = New System.Windows.Forms.Button()
        Me.btnCancelar = New System.Windows.Forms.Button()
        CType(Me.nudInicial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudFinal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tlpCampos.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpCampos: one row per label and field, in the order below
        '
        Me.tlpCampos.ColumnCount = 3
        Me.tlpCampos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 130.0!))
        Me.tlpCampos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.tlpCampos.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 190.0!))
        Me.tlpCampos.Location = New System.Drawing.Point(12, 12)
        Me.tlpCampos.Name = "tlpCampos"
        Me.tlpCampos.Size = New System.Drawing.Size(520, 270)
        Me.tlpCampos.Controls.Add(Me.lbTipo, 0, 0)
        Me.tlpCampos.Controls.Add(Me.cbTipo, 1, 0)
        Me.tlpCampos.Controls.Add(Me.lbTipoIntervalo, 0, 1)
        Me.tlpCampos.Controls.Add(Me.cbTipoIntervalo, 1, 1)
        Me.tlpCampos.Controls.Add(Me.lbInicial, 0, 2)
        Me.tlpCampos.Controls.Add(Me.dtpInicial, 1, 2)
        Me.tlpCampos.Controls.Add(Me.nudInicial, 2, 2)
        Me.tlpCampos.Controls.Add(Me.lbFinal, 0, 3)
        Me.tlpCampos.Controls.Add(Me.dtpFinal, 1, 3)
        Me.tlpCampos.Controls.Add(Me.nudFinal, 2, 3)
        Me.tlpCampos.Controls.Add(Me.lbModo, 0, 4)
        Me.tlpCampos.Controls.Add(Me.cbModo, 1, 4)
        Me.tlpCampos.Controls.Add(Me.lbConv, 0, 5)
        Me.tlpCampos.Controls.Add(Me.cbConvenio, 1, 5)
        Me.tlpCampos.Controls.Add(Me.lbECF, 0, 6)
        Me.tlpCampos.Controls.Add(Me.cbECF, 1, 6)
        Me.tlpCampos.Controls.Add(Me.lbLayout, 0, 7)
        Me.tlpCampos.Controls.Add(Me.cbLayout, 1, 7)
        Me.tlpCampos.Controls.Add(Me.lbFiltroDav, 0, 8)
        Me.tlpCampos.Controls.Add(Me.cbFiltroDav, 1, 8)
        '
        'labels
        '
        Me.lbTipo.Text = "Tipo"
        Me.lbTipoIntervalo.Text = "Intervalo"
        Me.lbInicial.Text = "Inicial"
        Me.lbFinal.Text = "Final"
        Me.lbModo.Text = "Modo"
        Me.lbConv.Text = "Convênio"
        Me.lbECF.Text = "ECF"
        Me.lbLayout.Text = "Layout"
        Me.lbFiltroDav.Text = "Filtro"
        Me.lbConv.Visible = False
        Me.lbECF.Visible = False
        Me.lbLayout.Visible = False
        Me.lbFiltroDav.Visible = False
        '
        'combos
        '
        Me.cbTipo.Name = "cbTipo"
        Me.cbTipo.Items.AddRange(New Object() {"COMPLETA", "SIMPLES"})
        Me.cbTipo.Text = "COMPLETA"
        Me.cbTipoIntervalo.Name = "cbTipoIntervalo"
        Me.cbTipoIntervalo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTipoIntervalo.Items.AddRange(New Object() {"DATA", "CRZ"})
        Me.cbModo.Name = "cbModo"
        Me.cbModo.Items.AddRange(New Object() {"IMPRESSÃO", "ARQUIVO"})
        Me.cbModo.Text = "IMPRESSÃO"
        Me.cbConvenio.Name = "cbConvenio"
        Me.cbConvenio.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cbConvenio.Text = "1"
        Me.cbConvenio.Visible = False
        Me.cbECF.Name = "cbECF"
        Me.cbECF.Visible = False
        Me.cbLayout.Name = "cbLayout"
        Me.cbLayout.Items.AddRange(New Object() {"SPED", "SINTEGRA"})
        Me.cbLayout.Visible = False
        Me.cbFiltroDav.Name = "cbFiltroDav"
        Me.cbFiltroDav.Items.AddRange(New Object() {"TODOS", "DAV", "DAVOS"})
        Me.cbFiltroDav.Visible = False
        '
        'interval fields: dates for DATA, numbers (CRZ or COO) otherwise
        '
        Me.dtpInicial.Name = "dtpInicial"
        Me.dtpInicial.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpFinal.Name = "dtpFinal"
        Me.dtpFinal.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.nudInicial.Name = "nudInicial"
        Me.nudInicial.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudInicial.Visible = False
        Me.nudFinal.Name = "nudFinal"
        Me.nudFinal.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.nudFinal.Visible = False
        '
        'btnConfirmar
        '
        Me.btnConfirmar.Location = New System.Drawing.Point(332, 292)
        Me.btnConfirmar.Name = "btnConfirmar"
        Me.btnConfirmar.Size = New System.Drawing.Size(95, 32)
        Me.btnConfirmar.Text = "Confirmar"
        '
        'btnCancelar
        '
        Me.btnCancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancelar.Location = New System.Drawing.Point(437, 292)
        Me.btnCancelar.Name = "btnCancelar"
        Me.btnCancelar.Size = New System.Drawing.Size(95, 32)
        Me.btnCancelar.Text = "Cancelar"
        '
        'frmMemoriaFiscal
        '
        Me.AcceptButton = Me.btnConfirmar
        Me.CancelButton = Me.btnCancelar
        Me.ClientSize = New System.Drawing.Size(544, 336)
        Me.Controls.Add(Me.tlpCampos)
        Me.Controls.Add(Me.btnConfirmar)
        Me.Controls.Add(Me.btnCancelar)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMemoriaFiscal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Relatórios PAF-ECF"
        CType(Me.nudInicial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudFinal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tlpCampos.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents tlpCampos As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lbTipo As System.Windows.Forms.Label
    Friend WithEvents cbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lbTipoIntervalo As System.Windows.Forms.Label
    Friend WithEvents cbTipoIntervalo As System.Windows.Forms.ComboBox
    Friend WithEvents lbInicial As System.Windows.Forms.Label
    Friend WithEvents dtpInicial As System.Windows.Forms.DateTimePicker
    Friend WithEvents nudInicial As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbFinal As System.Windows.Forms.Label
    Friend WithEvents dtpFinal As System.Windows.Forms.DateTimePicker
    Friend WithEvents nudFinal As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbModo As System.Windows.Forms.Label
    Friend WithEvents cbModo As System.Windows.Forms.ComboBox
    Friend WithEvents lbConv As System.Windows.Forms.Label
    Friend WithEvents cbConvenio As System.Windows.Forms.ComboBox
    Friend WithEvents lbECF As System.Windows.Forms.Label
    Friend WithEvents cbECF As System.Windows.Forms.ComboBox
    Friend WithEvents lbLayout As System.Windows.Forms.Label
    Friend WithEvents cbLayout As System.Windows.Forms.ComboBox
    Friend WithEvents lbFiltroDav As System.Windows.Forms.Label
    Friend WithEvents cbFiltroDav As System.Windows.Forms.ComboBox
    Friend WithEvents btnConfirmar As System.Windows.Forms.Button
    Friend WithEvents btnCancelar As System.Windows.Forms.Button
End Class
