// Stand-in for the JCS.ToggleSwitch WinForms control (an on/off switch), with the members 033's
// screens use: Checked, CheckedChanged, Style, OnFont, OffFont, UseAnimation. A click flips the
// switch before the Click event is raised; the switch is drawn as a plain track and knob.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace JCS
{
    public class ToggleSwitch : Control
    {
        public enum ToggleSwitchStyle { IOS5 }

        private bool _checked;

        public event EventHandler CheckedChanged;

        public ToggleSwitch()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            Size = new Size(50, 19);
        }

        public bool Checked
        {
            get { return _checked; }
            set
            {
                if (_checked == value) return;
                _checked = value;
                Invalidate();
                CheckedChanged?.Invoke(this, EventArgs.Empty);
            }
        }

        public ToggleSwitchStyle Style { get; set; }
        public Font OnFont { get; set; }
        public Font OffFont { get; set; }
        public bool UseAnimation { get; set; }

        protected override void OnClick(EventArgs e)
        {
            Checked = !Checked;
            base.OnClick(e);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var area = new Rectangle(0, 0, Width - 1, Height - 1);
            using (var trilho = new SolidBrush(Checked ? Color.FromArgb(76, 175, 80) : Color.LightGray))
                e.Graphics.FillRectangle(trilho, area);
            int lado = Height - 3;
            var botao = new Rectangle(Checked ? Width - lado - 2 : 1, 1, lado, lado);
            e.Graphics.FillRectangle(Brushes.White, botao);
            e.Graphics.DrawRectangle(Pens.Gray, area);
        }
    }
}
