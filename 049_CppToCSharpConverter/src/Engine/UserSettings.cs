using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class UserSettings
{
	internal static bool OmitOverloadNotes = false;
}
