// Stand-in for XCtrls.BitmapButton (a control library not in the tree), written from 014_bmtestapp's
// use of it: a button drawn from an image per state (normal, mouse over, pressed, focused, inactive),
// with an outer border, an inner border coloured by state, drop shadows, alignment, stretch, an
// offset while pressed and a focus rectangle.
namespace XCtrls {
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Windows.Forms;

    public class BitmapButton : Button {
        private bool mouseOver;
        private bool pressed;

        public Color BorderColor { get; set; } = Color.DarkBlue;
        public Color ImageBorderColor { get; set; } = Color.Chocolate;
        public Color InnerBorderColor { get; set; } = Color.LightGray;
        public Color InnerBorderColor_Focus { get; set; } = Color.LightBlue;
        public Color InnerBorderColor_MouseOver { get; set; } = Color.Gold;

        public bool FocusRectangleEnabled { get; set; } = true;
        public bool ImageBorderEnabled { get; set; } = true;
        public bool ImageDropShadow { get; set; } = true;
        public bool TextDropShadow { get; set; } = true;
        public bool OffsetPressedContent { get; set; } = true;
        public bool StretchImage { get; set; }

        public Image ImageNormal { get; set; }
        public Image ImageMouseOver { get; set; }
        public Image ImagePressed { get; set; }
        public Image ImageFocused { get; set; }
        public Image ImageInactive { get; set; }

        /// <summary>Space in pixels between the borders and the image and text.</summary>
        public new int Padding { get; set; } = 5;

        /// <summary>The image for the present state; a state without its own image shows ImageNormal.</summary>
        private Image CurrentImage {
            get {
                if (!Enabled) return ImageInactive ?? ImageNormal;
                if (pressed) return ImagePressed ?? ImageNormal;
                if (mouseOver) return ImageMouseOver ?? ImageNormal;
                if (Focused) return ImageFocused ?? ImageNormal;
                return ImageNormal;
            }
        }

        /// <summary>The inner border's colour for the present state.</summary>
        private Color CurrentInnerBorderColor {
            get {
                if (Enabled && (pressed || mouseOver)) return InnerBorderColor_MouseOver;
                if (Focused) return InnerBorderColor_Focus;
                return InnerBorderColor;
            }
        }

        protected override void OnMouseEnter(System.EventArgs e) { mouseOver = true; Invalidate(); base.OnMouseEnter(e); }
        protected override void OnMouseLeave(System.EventArgs e) { mouseOver = false; Invalidate(); base.OnMouseLeave(e); }
        protected override void OnMouseDown(MouseEventArgs e) { if (e.Button == MouseButtons.Left) { pressed = true; Invalidate(); } base.OnMouseDown(e); }
        protected override void OnMouseUp(MouseEventArgs e) { pressed = false; Invalidate(); base.OnMouseUp(e); }
        protected override void OnGotFocus(System.EventArgs e) { Invalidate(); base.OnGotFocus(e); }
        protected override void OnLostFocus(System.EventArgs e) { Invalidate(); base.OnLostFocus(e); }

        protected override void OnPaint(PaintEventArgs e) {
            Graphics g = e.Graphics;
            Rectangle r = ClientRectangle;
            using (SolidBrush back = new SolidBrush(BackColor)) g.FillRectangle(back, r);

            Rectangle content = Rectangle.Inflate(r, -Padding, -Padding);
            if (pressed && OffsetPressedContent) content.Offset(1, 1);

            Image image = CurrentImage;
            if (image != null) {
                Rectangle ir = StretchImage ? content : Align(image.Size, content, ImageAlign);
                if (ImageDropShadow) {
                    using (SolidBrush shadow = new SolidBrush(Color.FromArgb(96, Color.Black))) g.FillRectangle(shadow, ir.X + 2, ir.Y + 2, ir.Width, ir.Height);
                }
                if (Enabled || ImageInactive != null) g.DrawImage(image, ir);
                else using (Bitmap b = new Bitmap(image, ir.Size)) ControlPaint.DrawImageDisabled(g, b, ir.X, ir.Y, BackColor);
                if (ImageBorderEnabled) using (Pen pen = new Pen(ImageBorderColor)) g.DrawRectangle(pen, ir.X, ir.Y, ir.Width - 1, ir.Height - 1);
            }

            if (!string.IsNullOrEmpty(Text)) {
                using (StringFormat sf = new StringFormat()) {
                    sf.Alignment = (StringAlignment)(Column(TextAlign));
                    sf.LineAlignment = (StringAlignment)(Row(TextAlign));
                    if (TextDropShadow && Enabled) {
                        Rectangle sr = content; sr.Offset(1, 1);
                        using (SolidBrush shadow = new SolidBrush(Color.FromArgb(128, Color.Gray))) g.DrawString(Text, Font, shadow, sr, sf);
                    }
                    using (SolidBrush fore = new SolidBrush(Enabled ? ForeColor : SystemColors.GrayText)) g.DrawString(Text, Font, fore, content, sf);
                }
            }

            using (Pen inner = new Pen(CurrentInnerBorderColor, 2)) g.DrawRectangle(inner, 2, 2, r.Width - 4, r.Height - 4);
            using (Pen outer = new Pen(Enabled ? BorderColor : SystemColors.GrayText)) g.DrawRectangle(outer, 0, 0, r.Width - 1, r.Height - 1);
            if (FocusRectangleEnabled && Focused && ShowFocusCues) ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(r, -4, -4));
        }

        /// <summary>0, 1, 2 for the left, centre and right column of a ContentAlignment.</summary>
        private static int Column(ContentAlignment a) {
            int v = (int)a;
            return (v & 0x111) != 0 ? 0 : (v & 0x222) != 0 ? 1 : 2;
        }

        /// <summary>0, 1, 2 for the top, middle and bottom row of a ContentAlignment.</summary>
        private static int Row(ContentAlignment a) {
            int v = (int)a;
            return v < 0x10 ? 0 : v < 0x100 ? 1 : 2;
        }

        /// <summary>A box of the given size placed in area as the alignment says.</summary>
        private static Rectangle Align(Size size, Rectangle area, ContentAlignment a) {
            int x = area.X + Column(a) * (area.Width - size.Width) / 2;
            int y = area.Y + Row(a) * (area.Height - size.Height) / 2;
            return new Rectangle(x, y, size.Width, size.Height);
        }
    }
}
