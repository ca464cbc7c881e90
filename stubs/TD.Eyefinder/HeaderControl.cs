// Stand-in for TD.Eyefinder: HeaderControl is a panel that draws its Text in a header band (HeaderFont, HeaderStyle)
// above its children; DocumentPresentation is a padded document panel.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace TD.Eyefinder
{
    public enum HeaderStyle { Standard, Dot, Vista }

    public class HeaderControl : Panel, ISupportInitialize
    {
        Font hf; HeaderStyle hs;
        public HeaderControl() { ResizeRedraw = true; HeaderFont = new Font(Font, FontStyle.Bold); }
        public Font HeaderFont { get => hf; set { hf = value; Padding = new Padding(0, value.Height + 2, 0, 0); Invalidate(); } }
        public HeaderStyle HeaderStyle { get => hs; set { hs = value; Invalidate(); } }

        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var r = new Rectangle(0, 0, Width, Padding.Top);
            if (r.Width < 1) return;
            var g = e.Graphics;
            if (hs == HeaderStyle.Dot)
                using (var p = new Pen(ForeColor) { DashStyle = DashStyle.Dot }) g.DrawLine(p, 0, r.Bottom - 1, r.Right, r.Bottom - 1);
            else
                using (var b = new LinearGradientBrush(r, SystemColors.ActiveCaption, hs == HeaderStyle.Vista ? SystemColors.GradientActiveCaption : SystemColors.ActiveCaption, 90f)) g.FillRectangle(b, r);
            TextRenderer.DrawText(g, Text, hf, r, hs == HeaderStyle.Dot ? ForeColor : SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class DocumentPresentation : Panel, ISupportInitialize
    {
        public DocumentPresentation() { Padding = new Padding(8); BackColor = SystemColors.Window; }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
