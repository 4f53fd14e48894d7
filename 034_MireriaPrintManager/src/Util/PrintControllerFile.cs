using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;

namespace Mireria.PrintManager.Util
{
    /// <summary>
    /// Print controller that draws each page on a bitmap instead of a printer and saves the pages,
    /// one below the other, as one image file in the given format: &lt;temp&gt;/&lt;nome&gt;_&lt;date&gt;.&lt;ext&gt;.
    /// CaminhoArquivo holds the path of the last file written.
    /// </summary>
    public class PrintControllerFile : PrintController
    {
        public static string CaminhoArquivo { get; private set; }

        private readonly ImageFormat mFormato;
        private readonly float mEscala;
        private readonly long mQualidade;
        private readonly string mNome;
        private readonly List<Bitmap> mPaginas = new List<Bitmap>();
        private Graphics mGraphics;

        /// <param name="escala">Pixels per hundredth of an inch (the page unit).</param>
        /// <param name="qualidade">JPEG quality, 0 to 100.</param>
        /// <param name="nomeArquivo">Name of the file, without folder or extension.</param>
        public PrintControllerFile(ImageFormat formato, float escala, long qualidade, string nomeArquivo)
        {
            mFormato = formato;
            mEscala = escala;
            mQualidade = qualidade;
            mNome = nomeArquivo;
        }

        public override void OnStartPrint(PrintDocument document, PrintEventArgs e)
        {
            mPaginas.Clear();
        }

        public override Graphics OnStartPage(PrintDocument document, PrintPageEventArgs e)
        {
            PaperSize papel = e.PageSettings.PaperSize;
            Bitmap pagina = new Bitmap(Math.Max(1, (int)(papel.Width * mEscala)), Math.Max(1, (int)(papel.Height * mEscala)));
            pagina.SetResolution(100 * mEscala, 100 * mEscala);
            mPaginas.Add(pagina);
            mGraphics = Graphics.FromImage(pagina);
            mGraphics.Clear(Color.White);
            mGraphics.PageUnit = GraphicsUnit.Display;
            return mGraphics;
        }

        public override void OnEndPage(PrintDocument document, PrintPageEventArgs e)
        {
            mGraphics.Dispose();
        }

        public override void OnEndPrint(PrintDocument document, PrintEventArgs e)
        {
            if (mPaginas.Count == 0) return;
            int altura = 0, largura = 0;
            foreach (Bitmap pagina in mPaginas) { altura += pagina.Height; largura = Math.Max(largura, pagina.Width); }
            string extensao = mFormato.Equals(ImageFormat.Jpeg) ? "jpg" : mFormato.ToString().ToLowerInvariant();
            string caminho = Path.Combine(Path.GetTempPath(), mNome + "_" + DateTime.Now.ToString("yyyyMMddHHmmssfff") + "." + extensao);
            using (Bitmap arquivo = new Bitmap(largura, altura))
            {
                using (Graphics g = Graphics.FromImage(arquivo))
                {
                    g.Clear(Color.White);
                    int y = 0;
                    foreach (Bitmap pagina in mPaginas) { g.DrawImageUnscaled(pagina, 0, y); y += pagina.Height; pagina.Dispose(); }
                }
                ImageCodecInfo codec = PrintControllerFormat.GetImageCodecInfo(mFormato);
                EncoderParameters parametros = new EncoderParameters(1);
                parametros.Param[0] = new EncoderParameter(System.Drawing.Imaging.Encoder.Quality, mQualidade);
                if (codec != null) arquivo.Save(caminho, codec, parametros);
                else arquivo.Save(caminho, mFormato);
            }
            mPaginas.Clear();
            CaminhoArquivo = caminho;
        }
    }
}
