// Stand-in for Telerik.WinControls.UI's RadTrackBar, RadProgressBar and RadWaitingBar (Telerik
// WinForms UI suite), drawn as plain WinForms controls.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Telerik.WinControls.UI
{
    public class RadTrackBar : Control
    {
        private readonly TrackBar bar = new TrackBar { Dock = DockStyle.Fill, TickStyle = TickStyle.None };
        private int minimum, maximum = 10, value;
        private bool raising;

        public RadTrackBar()
        {
            Controls.Add(bar);
            bar.Scroll += (s, e) => Value = bar.Value;
            Sync();
        }

        /// <summary>Raised when Value changes, but not again while a handler of it is running.</summary>
        public event EventHandler ValueChanged;

        public int Minimum { get { return minimum; } set { minimum = value; Value = this.value; Sync(); } }
        public int Maximum { get { return maximum; } set { maximum = value; Value = this.value; Sync(); } }

        /// <summary>Kept between Minimum and Maximum.</summary>
        public int Value
        {
            get { return value; }
            set
            {
                int v = Math.Max(minimum, Math.Min(Math.Max(minimum, maximum), value));
                if (v == this.value) return;
                this.value = v;
                Sync();
                if (raising) return;
                raising = true;
                try { ValueChanged?.Invoke(this, EventArgs.Empty); }
                finally { raising = false; }
            }
        }

        private void Sync()
        {
            bar.Minimum = minimum;
            bar.Maximum = Math.Max(minimum, maximum);
            bar.Value = value;
        }
    }

    public class RadProgressBar : Control
    {
        private int value1;

        public RadProgressBar()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor, true);
        }

        public int Minimum { get; set; }
        public int Maximum { get; set; } = 100;

        public int Value1 { get { return value1; } set { value1 = value; Invalidate(); } }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            var r = ClientRectangle;
            e.Graphics.FillRectangle(Brushes.WhiteSmoke, r);
            int span = Math.Max(1, Maximum - Minimum);
            e.Graphics.FillRectangle(Brushes.SteelBlue, 0, 0, r.Width * (value1 - Minimum) / span, r.Height);
            TextRenderer.DrawText(e.Graphics, Text, Font, r, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }
    }

    public class RadWaitingBar : Control
    {
        private readonly Timer timer = new Timer { Interval = 50 };
        private int offset;

        public RadWaitingBar()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.UserPaint | ControlStyles.ResizeRedraw | ControlStyles.SupportsTransparentBackColor, true);
            timer.Tick += (s, e) => { offset = (offset + 8) % Math.Max(1, Width); Invalidate(); };
        }

        public void StartWaiting() { timer.Start(); }

        public void EndWaiting() { timer.Stop(); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            e.Graphics.FillRectangle(Brushes.WhiteSmoke, ClientRectangle);
            if (timer.Enabled) e.Graphics.FillRectangle(Brushes.SteelBlue, offset, 0, Width / 5, Height);
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing) timer.Dispose();
            base.Dispose(disposing);
        }
    }
}
