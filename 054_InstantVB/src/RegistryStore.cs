/*
 * Reads and writes string settings under
 * HKEY_CURRENT_USER\Software\<CompanyName>\<appName>\<section>, and lists subkey names under
 * HKEY_LOCAL_MACHINE. A shared static flag, registryDisabled, is set by the first exception that
 * SetSetting, GetSetting or GetSettingNames catches. After that these methods and DeleteSetting
 * return at once, and GetSetting returns its default.
 */
using Microsoft.Win32;

internal class RegistryStore
{
	/// <summary>
	/// This is the first path segment under Software in every current-user key built below.
	/// </summary>
	const string  CompanyName = "Examplesoft Tools";

	/// <summary>
	/// No method here ever sets this back to false, so once it is set the registry stays off for
	/// the life of the process.
	/// </summary>
	static bool registryDisabled;

	/// <summary>
	/// A private constructor stops instances being created; every member is static.
	/// </summary>
	RegistryStore() {}

	#region Store in Registry

	internal static void SetSetting(string appName, string section, string valueName, string value)
	{
		if (registryDisabled) return;

		try
		{
			RegistryKey key = null;

			// Opens the key writable. If the section does not exist yet, OpenSubKey returns null.
			key = Registry.CurrentUser.OpenSubKey("Software\\" + CompanyName + "\\" + appName + "\\" + section, true);
			if (key == null)
			{
				// CreateSubKey creates any missing parent keys. The key is then opened again for
				// writing and assigned, so the SetValue below has a key to write to.
				Registry.CurrentUser.CreateSubKey("Software\\" + CompanyName + "\\" + appName + "\\" + section);
				key = Registry.CurrentUser.OpenSubKey("Software\\" + CompanyName + "\\" + appName + "\\" + section, true);
			}
			key.SetValue(valueName, value);
			key.Close();
		}
		catch
		{
			registryDisabled = true;
		}
	}
	#endregion

	#region Retrieve from Registry

	internal static string GetSetting(string appName, string section, string valueName, string defaultValue)
	{
		if (registryDisabled) return defaultValue;

		string result = "";
		try
		{
			RegistryKey key = null;

			key = Registry.CurrentUser.OpenSubKey("Software\\" + CompanyName + "\\" + appName + "\\" + section, false);
			if (key != null)
			{
				// When the value is missing, GetValue returns defaultValue. ToString turns a
				// non-string registry value into text, so a DWORD 5 comes back as "5".
				result = key.GetValue(valueName, defaultValue).ToString();
				key.Close();
			}
			else
				result = defaultValue;

			return result;
		}
		catch
		{
			registryDisabled = true;
			return defaultValue;
		}
	}

	/// <summary>
	/// valueNames is passed by ref and is only replaced when the section key exists. If it is
	/// missing, or the registry is disabled, the caller keeps the array it passed in.
	/// </summary>
	internal static void GetSettingNames(string appName, string section, ref string[] valueNames)
	{
		if (registryDisabled) return;

		try
		{
			RegistryKey key = null;

			key = Registry.CurrentUser.OpenSubKey("Software\\" + CompanyName + "\\" + appName + "\\" + section, false);
			if (key != null)
			{
				valueNames = key.GetValueNames();
				key.Close();
			}
		}
		catch
		{
			registryDisabled = true;
		}
	}
	#endregion

	#region Delete from Registry
	/// <summary>
	/// This method checks registryDisabled but catches nothing, so exceptions from opening the key
	/// or deleting the value reach the caller. Passing false to DeleteValue means a missing value
	/// is not an error.
	/// </summary>
	internal static void DeleteSetting(string appName, string section, string valueName)
	{
		if (registryDisabled) return;

		RegistryKey key = null;

		key = Registry.CurrentUser.OpenSubKey("Software\\" + CompanyName + "\\" + appName + "\\" + section, true);
		if (key != null)
		{
			key.DeleteValue(valueName, false);
			key.Close();
		}
	}

	/// <summary>
	/// This method ignores registryDisabled and has no try block. DeleteSubKey throws if the
	/// section still has child subkeys.
	/// </summary>
	internal static void DeleteSection(string appName, string section)
	{
		RegistryKey key = Registry.CurrentUser.OpenSubKey("Software\\" + CompanyName + "\\" + appName, true);
		if (key != null)
		{
			if (key.OpenSubKey(section) != null)
				key.DeleteSubKey(section);
			key.Close();
		}
	}
	#endregion

	#region Get Registry Sub Keys

	internal static void GetLocalMachineSubKeyNames(string keyPath, out string[] subKeyNames)
	{
		// An out parameter must be assigned before any return, so it is set to null first. null is
		// also the result when the key is missing or the registry is disabled.
		subKeyNames = null;

		if (registryDisabled) return;

		// Exceptions here are swallowed without setting registryDisabled, so a failure reading
		// HKEY_LOCAL_MACHINE does not switch off the current-user settings.
		try
		{
			RegistryKey key = Registry.LocalMachine.OpenSubKey(keyPath, false);
			if (key != null)
			{
				subKeyNames = key.GetSubKeyNames();
				key.Close();
			}
		}
		catch {}
	}
	#endregion
}
