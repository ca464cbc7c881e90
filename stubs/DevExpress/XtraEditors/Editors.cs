// Stand-in for DevExpress.XtraEditors (with .Controls, .Mask and .Repository): each editor is the matching WinForms
// control with EditValue, Properties and the events as the Obtaza forms, DraleRen, the shell core and BriteZa call them.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { MiddleCenter = 1 }
    public enum LineLocation { Bottom = 1 }
    public enum LabelLineOrientation { Horizontal = 1 }

    public class SimpleButton : Button
    {
        public SimpleButton() { Appearance = new AppearanceObject(this); }
        public AppearanceObject Appearance { get; }
        public ImageLocation ImageLocation { get; set; }
    }

    public class LabelControl : Label
    {
        public LabelControl() { Appearance = new AppearanceObject(this); }
        public AppearanceObject Appearance { get; }
        public new BorderStyles BorderStyle { get; set; }
        public LineLocation LineLocation { get; set; }
        public LabelLineOrientation LineOrientation { get; set; }
        public bool LineVisible { get; set; }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (LineVisible) e.Graphics.DrawLine(SystemPens.ControlDark, 0, Height - 1, Width, Height - 1);
        }
    }

    public class PanelControl : Panel, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class GroupControl : GroupBox, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class SplitterControl : Splitter { }

    /// <summary>Text editor: EditValue follows the text; a numeric mask lets only numbers be typed.</summary>
    public class TextEdit : TextBox
    {
        internal static readonly ToolTip Tips = new ToolTip();
        object ev; bool setting; SuperToolTip st;
        public TextEdit() { Properties = CreateProperties(); }
        protected virtual RepositoryItemTextEdit CreateProperties() => new RepositoryItemTextEdit(this);
        public RepositoryItemTextEdit Properties { get; }
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get => ev;
            set
            {
                setting = true; Text = Convert.ToString(value); setting = false;
                if (!Equals(ev, value)) { ev = value; EditValueChanged?.Invoke(this, EventArgs.Empty); }
            }
        }
        protected override void OnTextChanged(EventArgs e)
        {
            if (!setting) { ev = Text; EditValueChanged?.Invoke(this, e); }
            base.OnTextChanged(e);
        }
        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (Properties.Mask.MaskType == MaskType.Numeric && !char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar) && "-.,".IndexOf(e.KeyChar) < 0) e.Handled = true;
            base.OnKeyPress(e);
        }
        public SuperToolTip SuperTip { get => st; set { st = value; Tips.SetToolTip(this, value?.ToString()); } }
        public string ToolTipTitle { get; set; }
        public ToolTipIconType ToolTipIconType { get; set; }
    }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() { Multiline = true; AcceptsReturn = true; ScrollBars = ScrollBars.Vertical; }
    }

    /// <summary>Text editor with its buttons on the right; a click on one raises ButtonClick.</summary>
    public class ButtonEdit : TextEdit
    {
        protected override RepositoryItemTextEdit CreateProperties() => new RepositoryItemButtonEdit(this);
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        public event ButtonPressedEventHandler ButtonClick;
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            foreach (var b in Properties.Buttons)
            {
                var k = new Label { Text = b.Kind == ButtonPredefines.Combo ? "v" : "...", Bounds = new Rectangle(ClientSize.Width - 22, 0, 22, ClientSize.Height), Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Right, Cursor = Cursors.Default, BackColor = SystemColors.Control, BorderStyle = BorderStyle.FixedSingle, TextAlign = ContentAlignment.MiddleCenter };
                k.Click += (s, e) => ButtonClick?.Invoke(this, new ButtonPressedEventArgs());
                Controls.Add(k);
            }
        }
    }

    /// <summary>Combo of Properties.Items; an EditValue set before the items are there is selected once shown.</summary>
    public class ComboBoxEdit : ComboBox
    {
        object ev;
        public ComboBoxEdit() { Properties = new RepositoryItemComboBox(this); }
        public RepositoryItemComboBox Properties { get; }
        public object EditValue { get => SelectedItem ?? Text; set { ev = value; Text = Convert.ToString(value); } }
        protected override void OnCreateControl()
        {
            base.OnCreateControl();
            if (SelectedIndex < 0 && ev != null) SelectedIndex = Items.IndexOf(ev);
        }
    }

    /// <summary>List-only combo of ImageComboBoxItems (shown by their description).</summary>
    public class ImageComboBoxEdit : ComboBoxEdit
    {
        public ImageComboBoxEdit() { DropDownStyle = ComboBoxStyle.DropDownList; }
    }

    public class CheckEdit : CheckBox
    {
        SuperToolTip st;
        public CheckEdit() { Properties = new RepositoryItemCheckEdit(this); }
        public RepositoryItemCheckEdit Properties { get; }
        public event EventHandler EditValueChanged;
        public object EditValue { get => Checked; set => Checked = value != null && !(value is DBNull) && Convert.ToBoolean(value); }
        protected override void OnCheckedChanged(EventArgs e) { base.OnCheckedChanged(e); EditValueChanged?.Invoke(this, e); }
        public SuperToolTip SuperTip { get => st; set { st = value; TextEdit.Tips.SetToolTip(this, value?.ToString()); } }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { NoBorder = 1 }
    public enum ButtonPredefines { Combo = 1 }
    public enum TextEditStyles { Standard, HideTextEditor }

    public class EditorButton
    {
        internal readonly ButtonPredefines Kind;
        public EditorButton() { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
    }

    public class ButtonPressedEventArgs : EventArgs { }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class ComboBoxItem
    {
        protected ComboBoxItem(object value) { Value = value; }
        public object Value { get; }
    }

    public class ImageComboBoxItem : ComboBoxItem
    {
        readonly string d;
        public ImageComboBoxItem(string description, object value, int imageIndex) : base(value) { d = description; }
        public override string ToString() => d;
    }
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { Numeric = 1 }
    public class MaskProperties { public MaskType MaskType { get; set; } }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>An editor's Properties: settings that go onto the WinForms control behind it.</summary>
    public class RepositoryItem : ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        readonly TextBox t;
        public RepositoryItemTextEdit(TextBox t) { this.t = t; Appearance = new AppearanceObject(t); }
        public DefaultBoolean AllowNullInput { get; set; }
        public AppearanceObject Appearance { get; }
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject(null);
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
        public MaskProperties Mask { get; } = new MaskProperties();
        public string NullText { get; set; }
        public string NullValuePrompt { get; set; }
        public int MaxLength { get => t.MaxLength; set => t.MaxLength = value; }
        public char PasswordChar { get => t.PasswordChar; set => t.PasswordChar = value; }
        public bool AcceptsTab { get => t.AcceptsTab; set => t.AcceptsTab = value; }
        public bool HideSelection { get => t.HideSelection; set => t.HideSelection = value; }
        public bool ReadOnly { get => t.ReadOnly; set => t.ReadOnly = value; }
        public bool WordWrap { get => t.WordWrap; set => t.WordWrap = value; }
        public ScrollBars ScrollBars { get => t.ScrollBars; set => t.ScrollBars = value; }
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        public RepositoryItemButtonEdit(TextBox t) : base(t) { }
        public List<EditorButton> Buttons { get; } = new List<EditorButton>();
    }

    public class RepositoryItemComboBox : RepositoryItem
    {
        readonly ComboBox c;
        public RepositoryItemComboBox(ComboBox c) { this.c = c; }
        public List<EditorButton> Buttons { get; } = new List<EditorButton>();
        public ComboBox.ObjectCollection Items => c.Items;
        public TextEditStyles TextEditStyle
        {
            get => c.DropDownStyle == ComboBoxStyle.DropDownList ? TextEditStyles.HideTextEditor : TextEditStyles.Standard;
            set => c.DropDownStyle = value == TextEditStyles.HideTextEditor ? ComboBoxStyle.DropDownList : ComboBoxStyle.DropDown;
        }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        readonly CheckBox c;
        public RepositoryItemCheckEdit(CheckBox c) { this.c = c; }
        public string Caption { get => c.Text; set => c.Text = value; }
    }
}
