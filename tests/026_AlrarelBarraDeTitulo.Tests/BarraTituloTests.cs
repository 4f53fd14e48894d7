using System;
using System.Collections.Generic;
using System.Net;
using System.Reflection;
using System.Windows.Forms;
using Alrarel.VideoAjuda.API;
using Alrarel.VideoAjuda.API.Models;
using StandInHttp;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Alrarel.BarraDeTitulo.Tests
{
    public class BarraTituloTests
    {
        private static Form NovaTela(string nome, out BarraTitulo barra, string titulo = "Cadastro de Produtos")
        {
            Form form = new Form { Name = nome, Text = "Texto da tela", MinimumSize = new System.Drawing.Size(300, 200), Size = new System.Drawing.Size(500, 300) };
            barra = new BarraTitulo { Dock = DockStyle.Top, DragForm = form, VisibleMaximizar = true };
            barra.Titulo = titulo;
            form.Controls.Add(barra);
            form.Show();
            Application.DoEvents();
            return form;
        }

        private static T Controle<T>(BarraTitulo barra, string nome) where T : Control => (T)barra.Controls.Find(nome, true)[0];

        private static void Clicar(Control c) =>
            typeof(Control).GetMethod("OnClick", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(c, new object[] { EventArgs.Empty });

        [Fact]
        public void BarraMostraTituloOuTextoDaTela()
        {
            Form form = NovaTela("frmTitulo", out BarraTitulo barra);
            try
            {
                Assert.Equal("Cadastro de Produtos", Controle<Label>(barra, "lblTitulo").Text);
                Assert.True(Controle<Label>(barra, "lblTitulo").Visible);
                barra.Titulo = "";
                Assert.Equal("Texto da tela", Controle<Label>(barra, "lblTitulo").Text);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void FecharFechaTelaOuSoAvisaQuemAssina()
        {
            Form form = NovaTela("frmFechar", out BarraTitulo barra);
            bool fechou = false;
            form.FormClosed += (s, e) => fechou = true;
            Clicar(Controle<PictureBox>(barra, "imgFechar"));
            Application.DoEvents();
            Assert.True(fechou);

            form = NovaTela("frmFechar2", out barra);
            try
            {
                int avisos = 0;
                barra.OnCloseClick += (s, e) => avisos++;
                Clicar(Controle<PictureBox>(barra, "imgFechar"));
                Application.DoEvents();
                Assert.Equal(1, avisos);
                Assert.True(form.Visible);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void MaximizarERestaurarAgemNaTelaOuSoAvisamQuemAssina()
        {
            Form form = NovaTela("frmMaximizar", out BarraTitulo barra);
            try
            {
                PictureBox maximizar = Controle<PictureBox>(barra, "imgMaximizar"), restaurar = Controle<PictureBox>(barra, "imgRestaurar");
                // Xvfb runs no window manager, so the form's WindowState reads back Normal: the
                // MaximumSize that maximizing sets shows that the bar acted on the form.
                Clicar(maximizar);
                Assert.Equal(Screen.PrimaryScreen.WorkingArea.Size, form.MaximumSize);
                Assert.True(restaurar.Visible);
                Assert.False(maximizar.Visible);

                Clicar(restaurar);
                Assert.Equal(form.MinimumSize, form.Size);
                Assert.True(maximizar.Visible);

                int avisos = 0;
                barra.OnMaximizeClick += (s, e) => avisos++;
                barra.OnRestaurarClick += (s, e) => avisos++;
                form.Size = new System.Drawing.Size(500, 300);
                Clicar(maximizar);
                Assert.True(maximizar.Visible);
                Clicar(restaurar);
                Assert.Equal(2, avisos);
                Assert.Equal(new System.Drawing.Size(500, 300), form.Size);
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void ModoDeExibicaoEscolheImagemELink()
        {
            Form form = NovaTela("frmModos", out BarraTitulo barra);
            try
            {
                PictureBox img = Controle<PictureBox>(barra, "imgVideo");
                LinkLabel lbl = Controle<LinkLabel>(barra, "lblVideo");
                barra.VisibleVideo = ViewOptions.Image;
                Assert.Equal((true, false), (img.Visible, lbl.Visible));
                barra.VisibleVideo = ViewOptions.Text;
                Assert.Equal((false, true), (img.Visible, lbl.Visible));
                barra.VisibleVideo = ViewOptions.ImageAndText;
                Assert.Equal((true, true), (img.Visible, lbl.Visible));
                barra.VisibleVideo = ViewOptions.Invisible;
                Assert.Equal((false, false), (img.Visible, lbl.Visible));
            }
            finally { form.Dispose(); }
        }

        [Fact]
        public void TelaComAjudaNoServicoMostraVideoEAjuda()
        {
            using (VideoAjudaWsStandIn ws = new VideoAjudaWsStandIn())
            {
                ws.Telas[7] = new List<DadosWSRetorno>
                {
                    new DadosWSRetorno { NomeFormulario = "frmVendas", VideoURL = "abc123", TituloDoVideo = "Como vender", ToolTipMensagem = "<b>Venda</b>" }
                };
                VideoAjudaHandler.BaseUrl = ws.Url;
                VideoAjudaClient.DadosDeTelas = new VideoAjudaHandler("chave", 7).Buscar(new DadosWS { AppVersaoMajor = 1 }).Dados;
                try
                {
                    Form form = NovaTela("frmVendas", out BarraTitulo barra);
                    try
                    {
                        Assert.Equal(("abc123", "Como vender", "<b>Venda</b>"), (barra.IdVideo, barra.TituloVideo, barra.IdAjuda));
                        Assert.True(Controle<LinkLabel>(barra, "lblVideo").Visible);
                        Assert.True(Controle<LinkLabel>(barra, "lblAjuda").Visible);
                    }
                    finally { form.Dispose(); }

                    // A screen with no entry keeps the bar as it was.
                    form = NovaTela("frmOutra", out barra);
                    try
                    {
                        Assert.Null(barra.IdVideo);
                        Assert.False(Controle<LinkLabel>(barra, "lblVideo").Visible);
                    }
                    finally { form.Dispose(); }
                }
                finally { VideoAjudaClient.DadosDeTelas = null; }
            }
        }

        [Fact]
        public void BuscarComServicoForaDoArLancaWebException()
        {
            using var fechada = new PortaFechada();
            VideoAjudaHandler.BaseUrl = fechada.Url + "/api/";

            Assert.Throws<WebException>(() => new VideoAjudaHandler("chave", 7).Buscar(new DadosWS()));
        }
    }
}
