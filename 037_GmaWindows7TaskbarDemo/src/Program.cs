/*
 * Starts the demo on an STA thread with visual styles enabled, running the first MainForm, which
 * is window 0.
 */
using System;
using System.Windows.Forms;

namespace Gma.Windows7.TaskbarDemo
{
    internal static class Program
    {

        [STAThread]
        private static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            Application.Run(new MainForm());
        }
    }
}
