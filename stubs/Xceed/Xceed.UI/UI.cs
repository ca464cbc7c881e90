// Stand-in for Xceed.UI (the UI base library of the Xceed grid and editors): the gradient mode enum and the control
// cloning helper, written from the calls the suite makes.
using System;
using System.Windows.Forms;

namespace Xceed.UI
{
	public enum GradientMode { Vertical }

	public static class ThemedControl
	{
		/// <summary>A new control of the same type carrying the template's text, size, font and colours.</summary>
		public static Control CloneControl(Control c)
		{
			var n = (Control)Activator.CreateInstance(c.GetType());
			n.Text = c.Text; n.Size = c.Size; n.Font = c.Font; n.ForeColor = c.ForeColor; n.BackColor = c.BackColor;
			return n;
		}
	}
}
