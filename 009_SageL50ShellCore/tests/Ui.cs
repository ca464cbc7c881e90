using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;

/// <summary>
/// Drives the windows a call opens: at each step it waits until the window on top is of the step's type, records the
/// texts it shows and acts on it (clicks are posted, so a dialog they open is the next step's). A window nobody
/// expects is closed after 20 s, so that a test fails instead of hanging.
/// </summary>
static class Ui
{
    public static List<string> Run(Action body, params (string form, Action<Form> act)[] steps)
    {
        var seen = new List<string>();
        int next = 0, idle = 0;
        var timer = new Timer { Interval = 200 };
        timer.Tick += (s, e) =>
        {
            var top = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && !f.IsMdiChild);
            if (top == null) return;
            if (next < steps.Length && top.GetType().Name == steps[next].form)
            {
                idle = 0;
                seen.Add(Texts(top));
                steps[next++].act(top);
            }
            else if (++idle > 100)
            {
                idle = 0;
                seen.Add("UNEXPECTED " + Texts(top));
                top.Close();
            }
        };
        timer.Start();
        try { body(); }
        finally { timer.Dispose(); }
        return seen;
    }

    /// <summary>Type name, caption and every text shown (a message box's text included).</summary>
    public static string Texts(Control c)
    {
        var msg = c.GetType().GetField("msgbox_text", BindingFlags.Instance | BindingFlags.NonPublic)?.GetValue(c);
        return c.GetType().Name + ": " + c.Text + " " + msg + " " + string.Join(" ", c.Controls.Cast<Control>().Where(x => x.Visible).Select(Texts));
    }

    static IEnumerable<Control> All(Control c) => c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(All(x)));
    public static T Find<T>(Control c, string name) where T : Control => (T)All(c).Where(x => x.Name == name).OrderBy(x => !x.Visible).First();
    public static Button Button(Control c, string text) => All(c).OfType<Button>().Single(b => b.Text == text && b.Visible);
    public static void Click(Form f, string name) => f.BeginInvoke((Action)(() => Find<Button>(f, name).PerformClick()));
    public static void Answer(Form f, DialogResult r) => f.DialogResult = r;
}
