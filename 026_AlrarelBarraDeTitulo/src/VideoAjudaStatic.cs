/*
 * Fills a BarraTitulo with training-video and help data looked up by form name through
 * VideoAjudaClient.Capturar. A null result changes nothing; a non-empty VideoURL sets the video
 * title and id and shows picture and link, and a non-empty ToolTipMensagem shows help the same
 * way, stored as IdAjuda.
 */
using System.Windows.Forms;
using TheArtOfDev.HtmlRenderer.WinForms;
using Alrarel.VideoAjuda.API;

namespace Alrarel.BarraDeTitulo
{
    public static class VideoAjudaStatic
    {

        public static void VideoAjuda(string NomeFormulario, ref BarraTitulo barraTitulo)
        {
            VideoAjudaInfo videoAjudaInfo = VideoAjudaClient.Capturar(NomeFormulario);

            if (videoAjudaInfo != null)
            {
                if (!string.IsNullOrEmpty(videoAjudaInfo.VideoURL))
                {
                    barraTitulo.TituloVideo = videoAjudaInfo.TituloDoVideo;
                    barraTitulo.IdVideo = videoAjudaInfo.VideoURL;
                    barraTitulo.VisibleVideo = ViewOptions.ImageAndText;
                }

                if (!string.IsNullOrEmpty(videoAjudaInfo.ToolTipMensagem))
                {
                    barraTitulo.VisibleAjuda = ViewOptions.ImageAndText;
                    barraTitulo.IdAjuda = videoAjudaInfo.ToolTipMensagem;
                }
            }
        }
    }
}
