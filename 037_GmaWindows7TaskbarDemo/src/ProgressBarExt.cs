/*
 * Drives one form's taskbar progress bar. The value and the maximum are kept in fields, and both
 * are sent together through SetProgressValue whenever either setter runs. State reads and writes
 * the button's ProgressState directly.
 */
using System.Windows.Forms;
using Microsoft.WindowsAPICodePack.Shell.Taskbar;

namespace Gma.Windows7.TaskbarDemo
{
    /// <summary>
    /// The progress bar on one window's taskbar button.
    /// </summary>
    public class ProgressBarExt
    {
        private readonly Form m_Form;
        /// <summary>
        /// The maximum starts at 100 and the current value at 0, so setting only CurrentValue to 40
        /// sends 40 of 100.
        /// </summary>
        private int m_MaxValue = 100;
        private int m_CurrentValue;

        public ProgressBarExt(Form form)
        {
            m_Form = form;
        }

        /// <summary>
        /// Looked up from the form's handle on each use rather than stored.
        /// </summary>
        private TaskbarButton Button
        {
            get { return TaskbarButton.For(m_Form.Handle); }
        }

        public int MaxValue
        {
            get { return m_MaxValue; }
            set
            {
                m_MaxValue = value;
                Button.SetProgressValue(m_CurrentValue, m_MaxValue);
            }
        }

        public int CurrentValue
        {
            get { return m_CurrentValue; }
            set
            {
                m_CurrentValue = value;
                Button.SetProgressValue(m_CurrentValue, m_MaxValue);
            }
        }

        public TaskbarButtonProgressState State
        {
            get { return Button.ProgressState; }
            set { Button.ProgressState = value; }
        }
    }
}
