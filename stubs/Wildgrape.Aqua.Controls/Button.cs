// Stand-in for Wildgrape.Aqua.Controls.Button (a control library not in the tree), written from
// 022_AquaSample's use of it: a push button drawn in a glossy "Aqua" style (a rounded pill with a
// gradient and a highlight), clear when idle and blue when pulsing or pressed. With Pulse set, a
// timer makes the blue glow rise and fall. As a System.Windows.Forms.Button it is an IButtonControl
// with a DialogResult, so the form's AcceptButton and CancelButton work through it.
namespace Wildgrape.Aqua.Controls {
    using System;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Windows.Forms;

    public class Button : System.Windows.Forms.Button {
        private readonly Timer pulseTimer = new Timer { Interval = 50 };
        private bool pressed;

        /// <summary>0..1, where the pulsing glow stands; it rises and falls about once a second.</summary>
        private float PulsePhase;

        public Button() {
            pulseTimer.Tick += (s, e) => { PulsePhase = (float)((Math.Sin(Environment.TickCount / 1000.0 * 2 * Math.PI) + 1) / 2); Invalidate(); };
        }

        /// <summary>Makes the button glow and fade on a timer, as a default button does.</summary>
        public bool Pulse {
            get { return pulseTimer.Enabled; }
            set { pulseTimer.Enabled = value; if (!value) PulsePhase = 0; Invalidate(); }
        }

        protected override void OnMouseDown(MouseEventArgs e) { pressed = e.Button == MouseButtons.Left; Invalidate(); base.OnMouseDown(e); }
        protected override void OnMouseUp(MouseEventArgs e) { pressed = false; Invalidate(); base.OnMouseUp(e); }

        protected override void Dispose(bool disposing) {
            if (disposing) pulseTimer.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>The body colour: blue when pressed, between a pale and a deep blue while pulsing, else clear.</summary>
        private Color BodyColor {
            get {
                if (pressed) return Color.FromArgb(40, 100, 200);
                if (!Pulse) return Color.FromArgb(230, 232, 236);
                return Blend(Color.FromArgb(150, 190, 240), Color.FromArgb(60, 130, 230), PulsePhase);
            }
        }

        private static Color Blend(Color a, Color b, float t) {
            return Color.FromArgb((int)(a.R + (b.R - a.R) * t), (int)(a.G + (b.G - a.G) * t), (int)(a.B + (b.B - a.B) * t));
        }

        protected override void OnPaint(PaintEventArgs e) {
            Graphics g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            using (SolidBrush back = new SolidBrush(Parent != null ? Parent.BackColor : BackColor)) g.FillRectangle(back, ClientRectangle);

            Rectangle body = new Rectangle(1, 1, Width - 3, Height - 4);
            Color color = Enabled ? BodyColor : Color.FromArgb(235, 235, 235);
            using (GraphicsPath pill = Pill(new Rectangle(body.X + 1, body.Y + 2, body.Width, body.Height)))
            using (SolidBrush shadow = new SolidBrush(Color.FromArgb(50, Color.Black)))
                g.FillPath(shadow, pill);
            using (GraphicsPath pill = Pill(body)) {
                using (LinearGradientBrush fill = new LinearGradientBrush(body, Blend(color, Color.White, 0.3f), Blend(color, Color.Black, 0.15f), LinearGradientMode.Vertical))
                    g.FillPath(fill, pill);
                Rectangle top = new Rectangle(body.X + body.Height / 4, body.Y + 1, body.Width - body.Height / 2, body.Height / 2);
                using (GraphicsPath gloss = Pill(top))
                using (LinearGradientBrush shine = new LinearGradientBrush(new Rectangle(top.X, top.Y - 1, top.Width, top.Height + 2), Color.FromArgb(220, Color.White), Color.FromArgb(40, Color.White), LinearGradientMode.Vertical))
                    g.FillPath(shine, gloss);
                using (Pen edge = new Pen(Blend(color, Color.Black, 0.45f)))
                    g.DrawPath(edge, pill);
            }
            TextRenderer.DrawText(g, Text, Font, body, Enabled ? ForeColor : SystemColors.GrayText,
                TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.SingleLine);
            if (Focused && ShowFocusCues) ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(body, -body.Height / 3, -4));
        }

        /// <summary>A rectangle with fully rounded ends.</summary>
        private static GraphicsPath Pill(Rectangle r) {
            GraphicsPath path = new GraphicsPath();
            int d = Math.Max(2, Math.Min(r.Height, r.Width));
            path.AddArc(r.X, r.Y, d, d, 90, 180);
            path.AddArc(r.Right - d, r.Y, d, d, 270, 180);
            path.CloseFigure();
            return path;
        }
    }
}
