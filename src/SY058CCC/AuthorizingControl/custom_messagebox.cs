using System;
using System.Windows.Forms;

namespace AuthorizingControl
{
    /// <summary>
    /// Shows a gateway answer the controls do not recognise: the message for the code, and the code.
    /// </summary>
    public static class custom_messagebox
    {
        public static DialogResult Show(string message, string code)
        {
            return MessageBox.Show(message + Environment.NewLine + "Code: " + code, "Authorization", MessageBoxButtons.OK, MessageBoxIcon.Warning);
        }
    }
}
