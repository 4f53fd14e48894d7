using Mireria.Api.TEF.Modelo;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Mireria.Api.TEF.TEFs.NTKPGWeb.Visao
{
    /// <summary>
    /// Lets the operator choose the POS terminal for the operation among those connected. The list
    /// is the API's own (ListagemDispositivos); while the window is open the API's connection loop
    /// runs every second, so a terminal that connects shows up. Confirmar returns OK with
    /// IDTerminalSelecionado set; Cancelar returns Cancel.
    /// </summary>
    public class frmSelecionarDispositivo : Form
    {
        private readonly NTKPGWebTEFApi _api;
        private List<TerminalInfo> _dispositivos;
        private readonly DataGridView dgListaDispositivos;
        private readonly Button btnConfirmar;
        private readonly Button btnAtualizar;
        private readonly Button btnCancelar;
        private readonly Timer tmConexao;

        public TerminalInfo IDTerminalSelecionado { get; private set; }

        public frmSelecionarDispositivo(NTKPGWebTEFApi api, ref List<TerminalInfo> dispositivos)
        {
            _api = api;
            _dispositivos = dispositivos;

            dgListaDispositivos = new DataGridView
            {
                Name = "dgListaDispositivos",
                Dock = DockStyle.Fill,
                AllowUserToAddRows = false,
                AllowUserToDeleteRows = false,
                ReadOnly = true,
                MultiSelect = false,
                RowHeadersVisible = false,
                SelectionMode = DataGridViewSelectionMode.FullRowSelect,
                AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
            };
            dgListaDispositivos.Columns.Add("terminalId", "Terminal");
            dgListaDispositivos.Columns.Add("model", "Modelo");
            dgListaDispositivos.Columns.Add("mac", "MAC");
            dgListaDispositivos.Columns.Add("serialNumber", "Número de série");

            btnConfirmar = new Button { Name = "btnConfirmar", Text = "Confirmar", Dock = DockStyle.Right, Width = 120 };
            btnAtualizar = new Button { Name = "btnAtualizar", Text = "Atualizar", Dock = DockStyle.Right, Width = 120 };
            btnCancelar = new Button { Name = "btnCancelar", Text = "Cancelar", Dock = DockStyle.Left, Width = 120, DialogResult = DialogResult.Cancel };
            btnConfirmar.Click += btnConfirmar_Click;
            btnAtualizar.Click += (s, e) => CarregarTerminais();

            Panel botoes = new Panel { Dock = DockStyle.Bottom, Height = 40 };
            botoes.Controls.Add(btnAtualizar);
            botoes.Controls.Add(btnConfirmar);
            botoes.Controls.Add(btnCancelar);
            Label lbSelecione = new Label { Dock = DockStyle.Top, Height = 30, Text = "Selecione o Dispositivo", Font = new Font("Tahoma", 11F, FontStyle.Bold) };
            Controls.Add(dgListaDispositivos);
            Controls.Add(lbSelecione);
            Controls.Add(botoes);

            tmConexao = new Timer { Interval = 1000 };
            tmConexao.Tick += (s, e) => CarregarTerminais();

            CancelButton = btnCancelar;
            ClientSize = new Size(631, 290);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            MaximizeBox = false;
            MinimizeBox = false;
            Text = "Selecione o Dispositivo";
            Load += (s, e) => { CarregarTerminais(); tmConexao.Start(); };
            FormClosed += (s, e) => tmConexao.Stop();
        }

        /// <summary>
        /// Runs the connection loop once and shows the terminals known, one row per terminal id.
        /// </summary>
        private void CarregarTerminais()
        {
            _dispositivos = _api.GetListaTerminais();
            foreach (TerminalInfo terminal in _dispositivos)
            {
                DataGridViewRow linha = null;
                foreach (DataGridViewRow l in dgListaDispositivos.Rows)
                    if (Equals(l.Cells[0].Value, terminal.terminalId))
                        linha = l;
                if (linha == null)
                    dgListaDispositivos.Rows.Add(terminal.terminalId, terminal.model, terminal.mac, terminal.serialNumber);
                else
                {
                    linha.Cells[1].Value = terminal.model;
                    linha.Cells[2].Value = terminal.mac;
                    linha.Cells[3].Value = terminal.serialNumber;
                }
            }
        }

        private void btnConfirmar_Click(object sender, EventArgs e)
        {
            if (dgListaDispositivos.SelectedRows.Count == 0)
                return;
            string terminalId = Convert.ToString(dgListaDispositivos.SelectedRows[0].Cells[0].Value);
            IDTerminalSelecionado = _dispositivos.Find(t => t.terminalId == terminalId);
            if (IDTerminalSelecionado != null)
                DialogResult = DialogResult.OK;
        }
    }
}
