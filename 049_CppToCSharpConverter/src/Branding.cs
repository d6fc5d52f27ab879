using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

/// <summary>
/// Texts of the branding check and its stop message.
/// </summary>
internal static class Branding
{
	internal static string ProductName
	{
		get { return Application.ProductName; }
	}

	internal static string BrandingPortable
	{
		get { return "The branding of this portable copy is not current"; }
	}

	internal static string UpgradeMessage
	{
		get { return " does not start until the branding of this copy is brought up to date."; }
	}

	/// <summary>
	/// The branding this copy has to carry: product, version and edition.
	/// </summary>
	internal static string CurrentBranding
	{
		get { return ProductName + " " + Application.ProductVersion + " " + EnvironmentPublic.Edition; }
	}

	internal static void ShowStopMessage(string message)
	{
		MessageBox.Show(message, ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop);
	}
}

/// <summary>
/// The branding of the portable copy is a file beside the program that names the product,
/// version and edition it was made for.
/// </summary>
internal static class PrimaryBrandingFacade
{
	internal static string BrandingFile
	{
		get { return Path.Combine(Application.StartupPath, "Branding.txt"); }
	}

	/// <summary>
	/// True when the branding file names this product, version and edition.
	/// </summary>
	internal static bool IsPortableBrandingCurrent()
	{
		return File.Exists(BrandingFile) && File.ReadAllText(BrandingFile).Trim() == Branding.CurrentBranding;
	}

	/// <summary>
	/// Writes the current branding into the portable copy.
	/// </summary>
	internal static void ApplyPortableUpdate()
	{
		File.WriteAllText(BrandingFile, Branding.CurrentBranding);
	}
}

/// <summary>
/// Asked when the portable branding is not current: the user either takes the copy on in the
/// edition Main set (inDemoMode true) or stops.
/// </summary>
internal class frmUpdatePortableBranding : Form
{
	internal frmUpdatePortableBranding(ref bool inDemoMode)
	{
		Text = Branding.ProductName;
		FormBorderStyle = FormBorderStyle.FixedDialog;
		MaximizeBox = false;
		MinimizeBox = false;
		ShowInTaskbar = true;
		StartPosition = FormStartPosition.CenterScreen;
		ClientSize = new Size(420, 130);

		Label message = new Label();
		message.Location = new Point(12, 12);
		message.Size = new Size(396, 64);
		message.Text = Branding.BrandingPortable + " (" + Branding.CurrentBranding + ")." + Environment.NewLine + Environment.NewLine + "Update the branding and continue as the " + EnvironmentPublic.Edition + "?";

		Button update = new Button();
		update.Text = "&Update";
		update.DialogResult = DialogResult.Yes;
		update.Location = new Point(252, 92);

		Button stop = new Button();
		stop.Text = "&Stop";
		stop.DialogResult = DialogResult.No;
		stop.Location = new Point(333, 92);

		Controls.AddRange(new Control[] { message, update, stop });
		AcceptButton = update;
		CancelButton = stop;

		inDemoMode = ShowDialog() == DialogResult.Yes;
		Dispose();
	}
}
