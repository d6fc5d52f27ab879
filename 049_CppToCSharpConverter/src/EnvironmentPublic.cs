using System;
using System.Windows.Forms;

/// <summary>
/// Program-wide state: the edition Main sets, the main window and how the program was started.
/// </summary>
internal static class EnvironmentPublic
{
	internal static AccessLevel AppID;

	internal static bool IsCmdLineLaunch;

	/// <summary>
	/// Set by the main window when it loads; the options window is shown over it.
	/// </summary>
	internal static Form MainForm;

	/// <summary>
	/// Edition text shown in the splash and About windows, e.g. "Demo Edition".
	/// </summary>
	internal static string Edition
	{
		get { return AppID.ToString() + " Edition"; }
	}

	/// <summary>
	/// Opens the options window; the settings it changed are saved at once.
	/// </summary>
	internal static void ShowWin10Settings(Form owner)
	{
		if (MainForm == null)
			MainForm = owner;
		bool settingsChanged;
		new frmOptions(out settingsChanged);
		if (settingsChanged)
			DorbevoSettings.SaveSettings();
	}
}
