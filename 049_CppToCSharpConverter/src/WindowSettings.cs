using System;
using System.Drawing;
using System.Windows.Forms;

/// <summary>
/// Keeps a window's position, size and state in the settings store under the window's name.
/// </summary>
internal static class WindowSettings
{
	internal static void Save(Form form)
	{
		Rectangle bounds = form.WindowState == FormWindowState.Normal ? form.Bounds : form.RestoreBounds;
		DorbevoSettings.SetOptionValue(form.Name + " Bounds", bounds.X + "," + bounds.Y + "," + bounds.Width + "," + bounds.Height);
		DorbevoSettings.SetOptionValue(form.Name + " State", form.WindowState == FormWindowState.Maximized ? "Maximized" : "Normal");
	}

	internal static void Restore(Form form)
	{
		string[] parts = DorbevoSettings.GetOptionValue(form.Name + " Bounds", "").Split(',');
		int x, y, width, height;
		if (parts.Length == 4 && int.TryParse(parts[0], out x) && int.TryParse(parts[1], out y) && int.TryParse(parts[2], out width) && int.TryParse(parts[3], out height))
		{
			Rectangle bounds = new Rectangle(x, y, width, height);
			// A window saved on a screen that is gone keeps its own place.
			if (Screen.FromRectangle(bounds).WorkingArea.IntersectsWith(bounds))
			{
				form.StartPosition = FormStartPosition.Manual;
				form.Bounds = bounds;
			}
		}
		if (DorbevoSettings.GetOptionValue(form.Name + " State", "Normal") == "Maximized")
			form.WindowState = FormWindowState.Maximized;
	}
}
