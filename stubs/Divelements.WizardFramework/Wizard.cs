// Stand-in for Divelements.WizardFramework: a Wizard (filling its form) shows its pages one at a time, starting with the first page added,
// under a header with the page's Text and its description; Back / Next follow PreviousPage / NextPage, Finish (on the
// FinishPage) and Next raise BeforeMoveNext first, where Cancel keeps the page. A passed Finish closes OwnerForm with
// OK, Cancel closes it with Cancel. Each shown page raises BeforeDisplay, then AfterDisplay.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Divelements.WizardFramework
{
    public delegate void WizardPageEventHandler(object sender, CancelEventArgs e);

    public class WizardPageBase : Panel
    {
        public WizardPageBase NextPage { get; set; }
        public WizardPageBase PreviousPage { get; set; }
        public event EventHandler BeforeDisplay, AfterDisplay;
        public event WizardPageEventHandler BeforeMoveNext;
        internal virtual string Info => null;
        internal void Display(bool after) => (after ? AfterDisplay : BeforeDisplay)?.Invoke(this, EventArgs.Empty);
        internal bool MoveNext() { var e = new CancelEventArgs(); BeforeMoveNext?.Invoke(this, e); return !e.Cancel; }
    }

    public class WizardPage : WizardPageBase { public string Description { get; set; } internal override string Info => Description; }
    public class IntroductionPage : WizardPageBase { public string IntroductionText { get; set; } internal override string Info => IntroductionText; }
    public class FinishPage : WizardPageBase { public string FinishText { get; set; } internal override string Info => FinishText; }

    public class Wizard : Panel
    {
        readonly Button back = new Button { Text = "< Back" }, next = new Button { Text = "Next >" }, finish = new Button { Text = "Finish" }, cancel = new Button { Text = "Cancel" };
        readonly FlowLayoutPanel bar = new FlowLayoutPanel { Dock = DockStyle.Bottom, Height = 40, FlowDirection = FlowDirection.RightToLeft, Padding = new Padding(6) };
        WizardPageBase cur;

        public Wizard()
        {
            ResizeRedraw = true;
            Dock = DockStyle.Fill;
            Padding = new Padding(0, 56, 0, 0);
            bar.Controls.AddRange(new Control[] { cancel, finish, next, back });
            Controls.Add(bar);
            back.Click += (s, e) => Show(cur.PreviousPage);
            next.Click += (s, e) => { if (cur.MoveNext()) Show(cur.NextPage); };
            finish.Click += (s, e) => { if (cur.MoveNext()) Close(DialogResult.OK); };
            cancel.Click += (s, e) => Close(DialogResult.Cancel);
        }

        public Form OwnerForm { get; set; }

        void Close(DialogResult r)
        {
            if (OwnerForm == null) return;
            OwnerForm.DialogResult = r;
            if (!OwnerForm.Modal) OwnerForm.Close();
        }

        void Show(WizardPageBase p)
        {
            if (p == null) return;
            p.Display(false);
            if (cur != null) cur.Visible = false;
            cur = p;
            p.Visible = true;
            back.Enabled = p.PreviousPage != null;
            next.Enabled = p.NextPage != null;
            finish.Enabled = p is FinishPage;
            Invalidate();
            p.Display(true);
        }

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control is WizardPageBase p) { p.Dock = DockStyle.Fill; p.Visible = false; bar.SendToBack(); }
        }

        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            if (cur == null) Show(Controls.OfType<WizardPageBase>().FirstOrDefault());
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var g = e.Graphics;
            g.FillRectangle(SystemBrushes.Window, 0, 0, Width, Padding.Top);
            g.DrawLine(SystemPens.ControlDark, 0, Padding.Top - 1, Width, Padding.Top - 1);
            if (cur == null) return;
            using (var f = new Font(Font, FontStyle.Bold)) TextRenderer.DrawText(g, cur.Text, f, new Point(12, 10), SystemColors.WindowText);
            TextRenderer.DrawText(g, cur.Info, Font, new Rectangle(24, 28, Width - 36, Padding.Top - 30), SystemColors.WindowText, TextFormatFlags.WordBreak);
        }
    }
}
