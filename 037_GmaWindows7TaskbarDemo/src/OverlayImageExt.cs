/*
 * Gets and sets the overlay icon on one form's taskbar button by calling TaskbarButton.For with
 * the form's handle on every access.
 */
using System.Drawing;
using System.Windows.Forms;
using Microsoft.WindowsAPICodePack.Shell.Taskbar;

namespace Gma.Windows7.TaskbarDemo
{
    /// <summary>
    /// The overlay icon on one window's taskbar button.
    /// </summary>
    public class OverlayImageExt
    {
        private readonly Form m_Form;

        public OverlayImageExt(Form form)
        {
            m_Form = form;
        }

        public Icon Icon
        {
            get { return TaskbarButton.For(m_Form.Handle).OverlayIcon; }
            set { TaskbarButton.For(m_Form.Handle).SetOverlayIcon(value); }
        }

        public void Clear()
        {
            // Goes through the Icon setter, so SetOverlayIcon receives null.
            Icon = null;
        }
    }
}
