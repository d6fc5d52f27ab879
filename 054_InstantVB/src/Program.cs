using System;
using System.Threading;
using System.Windows.Forms;

/// <summary>
/// Global state of the program that Main and the forms share. The edition itself is
/// Conversion.Mode; this class holds the rest.
/// </summary>
internal class Program
{
	/// <summary>
	/// Set only by a build without the trial; Main reads it before the trial block.
	/// </summary>
	internal static bool g_bNoTrialMode = false;

	internal static CommandListener g_oCommandListener = new CommandListener();

	private Program()
	{
	}
}

/// <summary>
/// Main runs Listen on a thread of its own before the window opens. Nothing in the program sends
/// it commands; it waits until the thread that created it (Main's) has ended, so it never keeps
/// the process alive after the window closes.
/// </summary>
internal class CommandListener
{
	private readonly Thread m_oOwner = Thread.CurrentThread;

	internal void Listen()
	{
		try
		{
			while (m_oOwner.IsAlive)
			{
				Thread.Sleep(200);
			}
		}
		catch (ThreadAbortException)
		{
		}
	}
}

/// <summary>
/// Application.ThreadException handler installed by Main: reports the error and lets the window
/// go on.
/// </summary>
internal class MyHandlers
{
	internal void HandleException(object sender, ThreadExceptionEventArgs e)
	{
		BusyCursor.Reset();
		MessageBox.Show(Conversion.MainForm, e.Exception.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error);
	}
}

internal class settings
{
	/// <summary>
	/// Width the splash pads the log name to.
	/// </summary>
	internal const int COMBO_LENGTH_DEFAULT = 20;

	private settings()
	{
	}
}

/// <summary>
/// Counts of the last folder conversion, shown in the folder history.
/// </summary>
internal class ConversionStatistics
{
	internal static int FileCount;
	internal static int LineCount;

	internal static int WarningCount
	{
		get
		{
			return comment_tag.ErrorCount;
		}
	}

	internal static void Reset()
	{
		FileCount = 0;
		LineCount = 0;
		comment_tag.ResetErrorCounters();
	}

	private ConversionStatistics()
	{
	}
}
