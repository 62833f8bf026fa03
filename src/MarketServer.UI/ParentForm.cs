/*
 * A borderless base form that the user drags with the left mouse button, with KeyPreview turned
 * on.
 */
using System.Drawing;
using System.Windows.Forms;

namespace MarketServer.UI
{
    /// <summary>
    /// 窗体基类：无边框，用鼠标拖动；窗体先收到按键，使各窗体的快捷键在子控件有焦点时也生效
    /// </summary>
    public class ParentForm : Form
    {
        /// <summary>
        /// 按下鼠标时在窗体中的位置
        /// </summary>
        private Point mouseOffset;

        public ParentForm()
        {
            this.FormBorderStyle = FormBorderStyle.None;
            this.KeyPreview = true;
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button == MouseButtons.Left)
            {
                mouseOffset = e.Location;
            }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (e.Button == MouseButtons.Left)
            {
                // The form moves by how far the cursor has left the pressed point: pressed at
                // (30,10) and now at (50,15), it shifts 20 right and 5 down.
                this.Location = new Point(this.Left + e.X - mouseOffset.X, this.Top + e.Y - mouseOffset.Y);
            }
        }
    }
}
