using System;
using System.IO;
using System.Windows.Forms;

// The licence, trial and registration checks that Main, the update dialog and the options call.
// They are written from those callers. This build holds no licence key, no embedded licence file
// and no way to make one, so each check answers as an unlicensed copy: the start-up preload
// fails, no registration code is accepted, no trial can be set up.

internal class GUIUtilities
{
	/// <summary>
	/// True only when a licensed host started this run with its licence embedded, which skips
	/// the preload check. No such host exists for this build, so a run is never embedded.
	/// </summary>
	internal static bool EmbeddedToClipboardMain()
	{
		return false;
	}

	/// <summary>
	/// Called after a successful preload: keeps the licence found for the rest of the run.
	/// </summary>
	internal static void EmbeddedFileGB()
	{
		Registration.LicenseType = Preloader.LoadedLicenceType;
	}

	private GUIUtilities()
	{
	}
}

/// <summary>
/// Looks for the licence extension installed beside the program and checks it. bEmbeddedFile is
/// set only when a licence was found and verified.
/// </summary>
internal class Preloader
{
	internal const string ExtensionFileName = "Instant VB.lic";
	internal static int LoadedLicenceType = 0;

	internal Preloader(ref bool bEmbeddedFile)
	{
		bEmbeddedFile = false;
		string sFile = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), ExtensionFileName);
		if (!File.Exists(sFile))
		{
			return;
		}
		// A licence file is signed by the vendor. This build has no vendor key to verify a
		// signature with, so no file passes.
		LoadedLicenceType = Registration.VerifyCode(File.ReadAllText(sFile));
		bEmbeddedFile = LoadedLicenceType != 0;
	}
}

internal class LicenseInfo
{
	internal static string g_sPreloadFailed = "Instant VB could not be started";
	internal static string g_sExtensionNotFound = "The licence of this installation was not found or is not valid";
	internal static string g_sExtensionSKU = "This copy of Instant VB is not licensed";
	internal static string g_sInfoContact = "The trial period could not be verified";
	internal static string g_sContactMsg = " - please reinstall Instant VB or contact the vendor.";

	internal static void Notify(string sMessage)
	{
		MessageBox.Show(sMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop);
	}

	private LicenseInfo()
	{
	}
}

/// <summary>
/// Sets up the trial of the Standard Edition on its first run. The trial start is issued by the
/// vendor with the download; this build has none, so bFound stays false and Main returns.
/// </summary>
internal class TrialSetup
{
	internal TrialSetup(out bool bFound, out string sMessage)
	{
		bFound = false;
		sMessage = "missing";
		LicenseInfo.Notify(LicenseInfo.g_sInfoContact + LicenseInfo.g_sContactMsg);
	}
}

internal class Licensing
{
	internal static string UnlicensedMessage = "The line limit of this edition has been changed. Instant VB will close.";

	/// <summary>
	/// Tells the user and ends the program.
	/// </summary>
	internal static void UnlicensedFinalExit(string sMessage)
	{
		LicenseInfo.Notify(sMessage);
		Environment.Exit(1);
	}

	private Licensing()
	{
	}
}

internal class Registration
{
	/// <summary>
	/// 0: no licence (demo or unregistered). A verified licence sets its type.
	/// </summary>
	internal static int LicenseType = 0;

	internal static string TamperingMessage = "This copy of Instant VB has been modified. Instant VB will close.";

	internal static void reportTampering(string sMessage)
	{
		Licensing.UnlicensedFinalExit(sMessage);
	}

	/// <summary>
	/// The licence type a registration code or licence file carries, or 0 when it can't be
	/// verified. Codes are signed by the vendor and this build holds no key to check them, so
	/// every code gives 0.
	/// </summary>
	internal static int VerifyCode(string sCode)
	{
		return 0;
	}

	private Registration()
	{
	}
}

internal class Authenticate
{
	/// <summary>
	/// The VB 2008 target needs a licence that includes it; without a registered licence it is
	/// restricted.
	/// </summary>
	internal static bool is2008LicenseRestricted
	{
		get
		{
			return Registration.LicenseType < 2;
		}
	}

	private Authenticate()
	{
	}
}
