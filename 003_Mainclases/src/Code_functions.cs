/*
 * Shows a message box owned by a throwaway 1×1 form. The form is first shown, focused, brought to
 * the front and made topmost, so the dialog opens in front of other windows. The two overloads
 * differ only in passing an icon, and each returns the button the user pressed.
 */
using System.Windows.Forms;

namespace Main_clases
{
    public class Code_functions
    {
        public static DialogResult Show(string message, string title, MessageBoxButtons buttons)
        {
            var Form = new Form();
            Form.Size = new System.Drawing.Size(1, 1);
            Form.StartPosition = FormStartPosition.Manual;

            System.Drawing.Rectangle dualScreenBounds = SystemInformation.VirtualScreen;
            Form.Location = new System.Drawing.Point(dualScreenBounds.Bottom + 10, dualScreenBounds.Right + 10);

            Form.Show();
            Form.Focus();
            Form.BringToFront();
            Form.TopMost = true;

            // MessageBox.Show blocks until the user answers, so the owner form stays alive for the
            // whole dialog and is disposed only after it closes.
            var resul = MessageBox.Show(Form, message, title, buttons);

            Form.Dispose();

            return resul;
        }

        public static DialogResult Show(string message, string title, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            var Form = new Form();
            Form.Size = new System.Drawing.Size(1, 1);
            Form.StartPosition = FormStartPosition.Manual;

            System.Drawing.Rectangle dualScreenBounds = SystemInformation.VirtualScreen;
            Form.Location = new System.Drawing.Point(dualScreenBounds.Bottom + 10, dualScreenBounds.Right + 10);

            Form.Show();
            Form.Focus();
            Form.BringToFront();
            Form.TopMost = true;

            var resul = MessageBox.Show(Form, message, title, buttons, icon);

            Form.Dispose();

            return resul;
        }
    }


}
