// Stand-in for DevExpress.Utils and DevExpress.LookAndFeel: the appearance, format, super tool-tip and look-and-feel
// types as the Obtaza forms and the XtraEditors stand-in use them. Appearance values go onto the WinForms control they
// belong to; a super tool-tip is the list of its items, shown as one plain tool-tip text.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { False = 1 }
    public enum FormatType { Numeric = 1 }
    public enum HorzAlignment { Far = 1 }
    public enum ToolTipIconType { None }

    public class FormatInfo { public FormatType FormatType { get; set; } }

    public class AppearanceOptions { public bool UseFont, UseForeColor, UseBackColor, UseTextOptions; }

    public class TextOptions
    {
        readonly Control c; HorzAlignment h;
        internal TextOptions(Control c) { this.c = c; }
        public HorzAlignment HAlignment
        {
            get => h;
            set { h = value; if (c is TextBox t) t.TextAlign = value == HorzAlignment.Far ? HorizontalAlignment.Right : HorizontalAlignment.Left; }
        }
    }

    /// <summary>Appearance of a control (or, without one, kept values only).</summary>
    public class AppearanceObject
    {
        readonly Control c; Font f; Color fc, bc;
        public AppearanceObject(Control c) { this.c = c; TextOptions = new TextOptions(c); }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; }
        public Font Font { get => f; set { f = value; if (c != null) c.Font = value; } }
        public Color ForeColor { get => fc; set { fc = value; if (c != null) c.ForeColor = value; } }
        public Color BackColor { get => bc; set { bc = value; if (c != null) c.BackColor = value; } }
    }

    public class BaseToolTipItem { public string Text { get; set; } }
    public class ToolTipTitleItem : BaseToolTipItem { }
    public class ToolTipItem : BaseToolTipItem { public int LeftIndent { get; set; } }

    public class SuperToolTip
    {
        public List<BaseToolTipItem> Items { get; } = new List<BaseToolTipItem>();
        public override string ToString() => string.Join(Environment.NewLine, Items.ConvertAll(i => i.Text));
    }
}

namespace DevExpress.LookAndFeel
{
    public class UserLookAndFeel { public string SkinName { get; set; } }

    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel(IContainer container) { container.Add(this); }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
    }
}
