// Stand-in for the ComponentOwl.BetterSplitButton WinForms control (a button with a drop-down part),
// with what 033's frmNFCeApi uses: a Button whose ContextMenuStrip drops down from the arrow part at
// its right edge. A click on the face raises Click as any button; a click on the arrow part opens the
// menu under the button instead.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace ComponentOwl.BetterSplitButton
{
    public class BetterSplitButton : Button
    {
        private const int LarguraSeta = 20;
        private bool cliqueNaSeta;

        protected override void OnMouseDown(MouseEventArgs mevent)
        {
            cliqueNaSeta = ContextMenuStrip != null && mevent.X >= Width - LarguraSeta;
            base.OnMouseDown(mevent);
        }

        protected override void OnClick(EventArgs e)
        {
            if (cliqueNaSeta)
            {
                cliqueNaSeta = false;
                ContextMenuStrip.Show(this, new Point(0, Height));
                return;
            }
            base.OnClick(e);
        }

        protected override void OnPaint(PaintEventArgs pevent)
        {
            base.OnPaint(pevent);
            if (ContextMenuStrip == null) return;
            int x = Width - LarguraSeta;
            pevent.Graphics.DrawLine(SystemPens.ControlDark, x, 4, x, Height - 4);
            int meio = Height / 2, centro = x + LarguraSeta / 2;
            pevent.Graphics.FillPolygon(SystemBrushes.ControlText, new[] { new Point(centro - 4, meio - 2), new Point(centro + 4, meio - 2), new Point(centro, meio + 2) });
        }
    }
}
