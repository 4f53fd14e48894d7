/*
 * Dialog for the connection settings of a device. The user pastes a URL whose query string fills
 * the client, company and device fields and stamps a device id. Registering the device asks the
 * server for a secret, writes it into the form and saves; a separate button tests the connection,
 * and saving by hand requires six fields. The FormClosing handler blocks every close until save,
 * register or cancel clears mCancelClose, so their DialogResult is what ends the dialog. Each
 * action reads the fields back through GetConfiguracao rather than editing mConfiguracao.
 */
using IntegracaoBriveVo.Models.BriveVo.Device;
using CalraRio.ApiManager.Controller;
using CalraRio.ApiManager.Model;
using System;
using System.Linq;
using System.Windows.Forms;

namespace CalraRio.ApiManager.View
{
    public partial class frmConfigBriveVo : Form
    {
        #region Atributos
        private ConfigBriveVo mConfiguracao;
        /// <summary>
        /// Starts true so any close attempt is cancelled. Save has a designer DialogResult of
        /// Cancel, so a click that fails validation still tries to close, and this flag keeps the
        /// dialog open.
        /// </summary>
        private bool mCancelClose = true;
        /// <summary>
        /// Machine and user joined by a slash, for example "PC01/user1". It is written into the
        /// DeviceID field only after a URL parses, and the deviceName constructor replaces it.
        /// </summary>
        private string mDeviceId = Environment.MachineName + "/" + Environment.UserName;

        #endregion

        #region Construtor
        /// <summary>
        /// Keeps the config for the Load handler, which copies it into the fields.
        /// </summary>
        public frmConfigBriveVo(ConfigBriveVo configuracao)
        {
            InitializeComponent();
            mConfiguracao = configuracao;
        }

        /// <summary>
        /// Only changes the id stamped after URL parsing; no fields are prefilled because
        /// mConfiguracao stays null.
        /// </summary>
        public frmConfigBriveVo(string deviceName)
        {
            InitializeComponent();
            mDeviceId = deviceName;
        }
        public frmConfigBriveVo()
        {
            InitializeComponent();
        }

        #endregion

        #region Eventos
        private void frmConfigBriveVocs_Load(object sender, EventArgs e)
        {
            PoplarDadosFormulario();
            // Focus starts in the URL box so that pasting and pressing Tab fires Leave, which
            // parses the URL.
            txtBRIVEVO_URL.Select();
        }

        private void btnSalvar_Click(object sender, EventArgs e)
        {
            if (ValidarConfiguracao())
            {
                ConfigBriveVoController.Add(GetConfiguracao());
                this.DialogResult = DialogResult.OK;
                mCancelClose = false;
            }
            else
                MessageBox.Show(this, "Todas as informações são obrigatórias, favor preencher os dados corretamente.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        /// <summary>
        /// Tests the values currently typed, not a saved config. Exceptions are not caught here;
        /// finally only restores the cursor.
        /// </summary>
        private void btnBrivevoTestarConexao_Click(object sender, EventArgs e)
        {
            try
            {
                this.Cursor = Cursors.WaitCursor;
                if (ApiManagerController.TestWebServiceConnection(GetConfiguracao()))
                {
                    MessageBox.Show(this, "Conectado com sucesso!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                else
                {
                    MessageBox.Show(this, "Não foi possível conectar com o servidor, favor verifique a configuração", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        private void txtBRIVEVO_URL_Leave(object sender, EventArgs e)
        {
            CapturarInformacoesURL(txtBRIVEVO_URL.Text);
        }

        private void frmConfigBriveVo_FormClosing(object sender, FormClosingEventArgs e)
        {
            if (mCancelClose)
                e.Cancel = true;
        }

        private void btnCancelar_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            mCancelClose = false;
        }

        /// <summary>
        /// Registration saves and closes without calling ValidarConfiguracao. A reply with null
        /// data shows the server's text and keeps the dialog open.
        /// </summary>
        private void btnCadatrarDispositivo_Click(object sender, EventArgs e)
        {
            RespostaDeviceAdd resp = new RespostaDeviceAdd();
            try
            {
                this.Cursor = Cursors.WaitCursor;
                var config = ApiManagerController.ParseConfig(GetConfiguracao());
                IntegracaoBriveVo.Controller.BriveVoController brivevo = new IntegracaoBriveVo.Controller.BriveVoController(config);
                resp = brivevo.AddDevice();
                if (resp.data == null)
                {
                    MessageBox.Show(this, resp.human, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    return;
                }
                // Filling the secret fires its TextChanged handler, which disables this button.
                // These values must be set before GetConfiguracao below so the saved config
                // includes them.
                txtBRIVEVO_SecretID.Text = resp.data.client_secret;
                txtBRIVEVO_PastaXml.Text = resp.data.resources.pasta_xmls;
                MessageBox.Show(this, "Dispositivo cadastrado com sucesso!", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Information);


                ConfigBriveVoController.Add(GetConfiguracao());
                this.DialogResult = DialogResult.OK;
                mCancelClose = false;

            }
            catch (Exception)
            {
                // resp keeps whatever it held when the exception was thrown. Its human text picks
                // the message: "OK" gives a connection error, empty text gives a generic error,
                // and any other text is appended to the message.
                if (resp.human == "OK")
                {
                    MessageBox.Show(this, "Não foi possível conectar com o servidor, favor verifique a conexão com o brivevo.", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error);
                }
                else
                    if (string.IsNullOrEmpty(resp.human))
                    MessageBox.Show(this, "Não foi possível cadastrar o dispositivo, favor verifique a configuração", "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error);
                else
                    MessageBox.Show(this, "Não foi possível cadastrar o dispositivo\nErro: " + resp.human, "Aviso", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
            finally
            {
                this.Cursor = Cursors.Default;
            }
        }

        private void txtBRIVEVO_DeviceID_TextChanged(object sender, EventArgs e)
        {

        }

        private void txtBRIVEVO_SecretID_TextChanged(object sender, EventArgs e)
        {
            // Registration stays possible only while there is no secret, so a loaded config that
            // has a secret keeps the button disabled.
            btnCadatrarDispositivo.Enabled = string.IsNullOrEmpty(txtBRIVEVO_SecretID.Text);
        }

        private void barraTitulo1_OnCloseClick(object sender, EventArgs e)
        {
            // Routing through cancel clears the flag, so the title bar's close button can end the
            // dialog.
            btnCancelar_Click(sender, e);
        }
        #endregion

        #region Métodos
        private void PoplarDadosFormulario()
        {
            // With no config, for example from the parameterless constructor, all fields stay
            // empty.
            if (mConfiguracao != null)
            {
                txtBRIVEVO_URL.Text = mConfiguracao.URL;
                txtBRIVEVO_ClientID.Text = mConfiguracao.ClientID;
                txtBRIVEVO_Device.Text = mConfiguracao.Device;
                txtBRIVEVO_Empresa.Text = mConfiguracao.Empresa;
                txtBRIVEVO_DeviceID.Text = mConfiguracao.DeviceID;
                txtBRIVEVO_SecretID.Text = mConfiguracao.SecretID;
                txtBRIVEVO_PastaXml.Text = mConfiguracao.PastaXml;
            }
        }

        /// <summary>
        /// Builds a new object on each call, so callers never share the instance held in
        /// mConfiguracao.
        /// </summary>
        public ConfigBriveVo GetConfiguracao()
        {
            ConfigBriveVo config = new ConfigBriveVo();
            config.URL = txtBRIVEVO_URL.Text;
            config.ClientID = txtBRIVEVO_ClientID.Text;
            config.Device = txtBRIVEVO_Device.Text;
            config.Empresa = txtBRIVEVO_Empresa.Text;
            config.DeviceID = txtBRIVEVO_DeviceID.Text;
            config.SecretID = txtBRIVEVO_SecretID.Text;
            config.PastaXml = txtBRIVEVO_PastaXml.Text;
            return config;
        }

        /// <summary>
        /// PastaXml is not required, and whitespace-only text passes because only null or empty
        /// text is rejected.
        /// </summary>
        private bool ValidarConfiguracao()
        {
            var conf = GetConfiguracao();
            if (string.IsNullOrEmpty(conf.Device)) return false;
            if (string.IsNullOrEmpty(conf.ClientID)) return false;
            if (string.IsNullOrEmpty(conf.DeviceID)) return false;
            if (string.IsNullOrEmpty(conf.Empresa)) return false;
            if (string.IsNullOrEmpty(conf.SecretID)) return false;
            if (string.IsNullOrEmpty(conf.URL)) return false;
            return true;
        }

        private void CapturarInformacoesURL(string url)
        {
            try
            {

                // Uri throws on relative or malformed text, and the empty catch swallows it,
                // leaving the fields as they were.
                var uri = new Uri(url);
                var query = uri.Query;
                var queryDictionary = System.Web.HttpUtility.ParseQueryString(query);

                txtBRIVEVO_ClientID.Text = queryDictionary.GetValues("client_id").FirstOrDefault().ToString();
                txtBRIVEVO_Empresa.Text = queryDictionary.GetValues("empresa_name").FirstOrDefault().ToString();
                txtBRIVEVO_Device.Text = queryDictionary.GetValues("device_name").FirstOrDefault().ToString();

                // This is reached only when all three keys parse.
                txtBRIVEVO_DeviceID.Text = mDeviceId;
            }
            catch (Exception)
            {
            }
        }

        #endregion

    }
}
