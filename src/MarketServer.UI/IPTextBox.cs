/*
 * A text box that only lets digits, dots and control keys such as Backspace be typed.
 */
using System.Windows.Forms;

namespace Dralatia.IPTextBox
{
    /// <summary>
    /// IP地址输入框：只接受数字和点
    /// </summary>
    public class IPTextBox : TextBox
    {
        public IPTextBox()
        {
            // 15 is the length of the longest dotted IPv4 text, 255.255.255.255.
            this.MaxLength = 15;
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            if (!char.IsDigit(e.KeyChar) && e.KeyChar != '.' && !char.IsControl(e.KeyChar))
            {
                e.Handled = true;
            }
            base.OnKeyPress(e);
        }
    }
}
