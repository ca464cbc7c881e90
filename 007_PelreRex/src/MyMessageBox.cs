using System;
using System.Windows.Forms;

namespace PelreRex
{
    public class MyMessageBox
    {
        public static void ErrorBox(String message)
        {
            MessageBox.Show(message, "Licensing System Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

        public static void Show(String message)
        {
            MessageBox.Show(message, "Licensing System Info", MessageBoxButtons.OK, MessageBoxIcon.Information);
        }

        public static void Warning(String message)
        {
            MessageBox.Show(message, "Licensing System Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }

        public static Boolean IsConfimed(String message)
        {
            return (MessageBox.Show(message, "Licensing System Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question) == DialogResult.Yes);
        }
    }
}
