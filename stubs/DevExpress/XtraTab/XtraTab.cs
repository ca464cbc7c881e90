// Stand-in for DevExpress.XtraTab: XtraTabControl is a WinForms TabControl of XtraTabPages; SelectedPageChanged
// follows the selection, and with TabButtons.Close in HeaderButtons the selected tab shows a close mark whose click
// raises CloseButtonClick (Prev / Next are the tab strip's own scroll arrows).
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.XtraTab
{
    [Flags] public enum TabButtons { Prev = 1, Next = 2, Close = 4 }

    public class TabPageChangedEventArgs : EventArgs { }
    public delegate void TabPageChangedEventHandler(object sender, TabPageChangedEventArgs e);

    public class XtraTabPage : TabPage { }

    public class XtraTabControl : TabControl, ISupportInitialize
    {
        TabButtons hb;
        public XtraTabPage SelectedTabPage { get => SelectedTab as XtraTabPage; set => SelectedTab = value; }
        public event TabPageChangedEventHandler SelectedPageChanged;
        public event EventHandler CloseButtonClick;

        public TabButtons HeaderButtons
        {
            get => hb;
            set { hb = value; DrawMode = (value & TabButtons.Close) != 0 ? TabDrawMode.OwnerDrawFixed : TabDrawMode.Normal; Padding = new Point(DrawMode == TabDrawMode.Normal ? 6 : 14, 3); }
        }

        Rectangle CloseMark(int i) { var r = GetTabRect(i); return new Rectangle(r.Right - 16, r.Top + (r.Height - 12) / 2, 12, 12); }

        protected override void OnDrawItem(DrawItemEventArgs e)
        {
            var r = GetTabRect(e.Index);
            TextRenderer.DrawText(e.Graphics, TabPages[e.Index].Text, Font, new Rectangle(r.X + 4, r.Y, r.Width - 20, r.Height), ForeColor, TextFormatFlags.VerticalCenter);
            if (e.Index == SelectedIndex)
            {
                var m = CloseMark(e.Index);
                e.Graphics.DrawLine(SystemPens.ControlText, m.Left + 2, m.Top + 2, m.Right - 2, m.Bottom - 2);
                e.Graphics.DrawLine(SystemPens.ControlText, m.Left + 2, m.Bottom - 2, m.Right - 2, m.Top + 2);
            }
            base.OnDrawItem(e);
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if ((hb & TabButtons.Close) != 0 && SelectedIndex >= 0 && CloseMark(SelectedIndex).Contains(e.Location)) CloseButtonClick?.Invoke(this, EventArgs.Empty);
        }

        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            SelectedPageChanged?.Invoke(this, new TabPageChangedEventArgs());
        }

        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }
}
