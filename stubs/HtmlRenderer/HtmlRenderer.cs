// Plain stand-in for TheArtOfDev.HtmlRenderer.WinForms (HtmlToolTip, HtmlPanel), which is not served
// here. It renders no HTML: the tool tip shows its text as given, and the panel shows the text
// without its tags. Only the members that the project uses.
using System.Drawing;
using System.Net;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace TheArtOfDev.HtmlRenderer.WinForms
{
    public class HtmlToolTip : ToolTip
    {
    }

    public class HtmlPanel : Panel
    {
        public string BaseStylesheet { get; set; }
        public bool UseSystemCursors { get; set; }

        public override string Text
        {
            get { return base.Text; }
            set { base.Text = value; this.Invalidate(); }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            string texto = WebUtility.HtmlDecode(Regex.Replace(Regex.Replace(this.Text ?? "", @"<br\s*/?>|</p>", "\n", RegexOptions.IgnoreCase), "<[^>]*>", ""));
            TextRenderer.DrawText(e.Graphics, texto, this.Font, this.ClientRectangle, this.ForeColor, TextFormatFlags.WordBreak | TextFormatFlags.NoPrefix);
        }
    }
}
