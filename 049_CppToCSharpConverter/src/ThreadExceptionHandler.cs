using System;
using System.Threading;
using System.Windows.Forms;

/// <summary>
/// Shows an exception that reached the message loop and lets the program go on.
/// </summary>
internal class ThreadExceptionHandler
{
	internal void Application_ThreadException(object sender, ThreadExceptionEventArgs e)
	{
		MessageBox.Show("An unexpected error occurred:" + Environment.NewLine + Environment.NewLine + e.Exception.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
	}
}
