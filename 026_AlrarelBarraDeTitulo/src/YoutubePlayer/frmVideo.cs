// Plain stand-in for the Alrarel.YoutubePlayer video window: it plays nothing, and shows the
// video's title and address.
using System.Drawing;
using System.Windows.Forms;

namespace Alrarel.YoutubePlayer
{
    public class frmVideo : Form
    {
        public frmVideo(string IdVideo, string TituloVideo)
        {
            this.Text = TituloVideo;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.ClientSize = new Size(640, 360);
            this.Controls.Add(new Label { Dock = DockStyle.Fill, Text = IdVideo, TextAlign = ContentAlignment.MiddleCenter });
        }
    }
}
