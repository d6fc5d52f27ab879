/*
 * Builds a fixed-size dialog with a message and a marquee progress bar, and closes it once the
 * caller's predicate returns true. A Windows Forms timer polls the predicate on the UI thread
 * every 250 ms, and it is also checked once when the form is first shown, so it should return
 * quickly. On completion the timer is stopped, and it is disposed along with the form.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// A wait dialog shown modally until its delegate reports the awaited work done.
/// </summary>
internal class frmWait : Form
{
	internal delegate bool WaitCompletedDelegate();

	private readonly WaitCompletedDelegate m_oCompleted;
	private readonly Timer m_oTimer = new Timer();

	internal frmWait(string title, string text, WaitCompletedDelegate completed)
	{
		m_oCompleted = completed;
		Label lblText = new Label();
		lblText.Text = text;
		lblText.Location = new Point(12, 12);
		lblText.Size = new Size(360, 40);
		ProgressBar prgWait = new ProgressBar();
		prgWait.Style = ProgressBarStyle.Marquee;
		prgWait.Location = new Point(12, 58);
		prgWait.Size = new Size(360, 16);
		Controls.Add(lblText);
		Controls.Add(prgWait);
		Text = title;
		ClientSize = new Size(384, 88);
		FormBorderStyle = FormBorderStyle.FixedDialog;
		ControlBox = false;
		ShowInTaskbar = false;
		StartPosition = FormStartPosition.CenterParent;
		m_oTimer.Interval = 250;
		m_oTimer.Tick += new EventHandler(Timer_Tick);
		Shown += new EventHandler(Timer_Tick);
		m_oTimer.Start();
	}

	private void Timer_Tick(object sender, EventArgs e)
	{
		if (m_oCompleted())
		{
			m_oTimer.Stop();
			Close();
		}
	}

	protected override void Dispose(bool disposing)
	{
		if (disposing)
		{
			m_oTimer.Dispose();
		}
		base.Dispose(disposing);
	}
}
