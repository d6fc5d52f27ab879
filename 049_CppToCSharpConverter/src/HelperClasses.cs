using System;

using ObjectiveCConverter.Properties;

internal static class HelperClasses
{
	//These class and text accessors are being made in case we want to change the names of the helper classes that we use:
	internal static string StringFunctionsClassName
	{
		get
		{
			// This literal is also spliced into StringFunctionsClassText, so changing it renames
			// the generated class as well.
			return "StringFunctions";
		}
	}

	internal static string StringFunctionsClassText
	{
		get
		{
			// In the generated code, ChangeCharacter rebuilds the string around one index; for
			// example, "cat" with index 1 and 'u' gives "c" + "u" + "t" = "cut". StrChr, StrRChr
			// and StrStr return the tail of the string from the match, or null when there is no
			// match. StrTok keeps static activestring and activeposition between calls: a non-null
			// argument restarts on the new string, and null continues the previous one. For
			// example, "a,,b" with "," returns "a", then "b" after skipping both commas, then
			// null. This static state is shared by every caller.
			return "//----------------------------------------------------------------------------------------\r\n//\tCopyright © " + DorbevoSettings.CopyrightYearRange + " Example Code Works Ltd.\r\n//\tThis class can be used by anyone provided that the copyright notice remains intact.\r\n//\r\n//\tThis class provides the ability to simulate various classic C string functions\r\n//\twhich don't have exact equivalents in the .NET Framework.\r\n//----------------------------------------------------------------------------------------\r\ninternal static class " + StringFunctionsClassName + "\r\n{\r\n\t//------------------------------------------------------------------------------------\r\n\t//\tThis method allows replacing a single character in a string, to help convert\r\n\t//\tC++ code where a single character in a character array is replaced.\r\n\t//------------------------------------------------------------------------------------\r\n\tinternal static string ChangeCharacter(string sourcestring, int charindex, char changechar)\r\n\t{\r\n\t\treturn (charindex > 0 ? sourcestring.Substring(0, charindex) : \"\")\r\n\t\t\t+ changechar.ToString() + (charindex < sourcestring.Length - 1 ? sourcestring.Substring(charindex + 1) : \"\");\r\n\t}\r\n\r\n\t//------------------------------------------------------------------------------------\r\n\t//\tThis method simulates the classic C string function 'isxdigit' (and 'iswxdigit').\r\n\t//------------------------------------------------------------------------------------\r\n\tinternal static bool IsXDigit(char character)\r\n\t{\r\n\t\tif (char.IsDigit(character))\r\n\t\t\treturn true;\r\n\t\telse if (\"ABCDEFabcdef\".IndexOf(character) > -1)\r\n\t\t\treturn true;\r\n\t\telse\r\n\t\t\treturn false;\r\n\t}\r\n\r\n\t//------------------------------------------------------------------------------------\r\n\t//\tThis method simulates the classic C string function 'strchr' (and 'wcschr').\r\n\t//------------------------------------------------------------------------------------\r\n\tinternal static string StrChr(string stringtosearch, char chartofind)\r\n\t{\r\n\t\tint index = stringtosearch.IndexOf(chartofind);\r\n\t\tif (index > -1)\r\n\t\t\treturn stringtosearch.Substring(index);\r\n\t\telse\r\n\t\t\treturn null;\r\n\t}\r\n\r\n\t//------------------------------------------------------------------------------------\r\n\t//\tThis method simulates the classic C string function 'strrchr' (and 'wcsrchr').\r\n\t//------------------------------------------------------------------------------------\r\n\tinternal static string StrRChr(string stringtosearch, char chartofind)\r\n\t{\r\n\t\tint index = stringtosearch.LastIndexOf(chartofind);\r\n\t\tif (index > -1)\r\n\t\t\treturn stringtosearch.Substring(index);\r\n\t\telse\r\n\t\t\treturn null;\r\n\t}\r\n\r\n\t//------------------------------------------------------------------------------------\r\n\t//\tThis method simulates the classic C string function 'strstr' (and 'wcsstr').\r\n\t//------------------------------------------------------------------------------------\r\n\tinternal static string StrStr(string stringtosearch, string stringtofind)\r\n\t{\r\n\t\tint index = stringtosearch.IndexOf(stringtofind);\r\n\t\tif (index > -1)\r\n\t\t\treturn stringtosearch.Substring(index);\r\n\t\telse\r\n\t\t\treturn null;\r\n\t}\r\n\r\n\t//------------------------------------------------------------------------------------\r\n\t//\tThis method simulates the classic C string function 'strtok' (and 'wcstok').\r\n\t//\tNote that the .NET string 'Split' method cannot be used to simulate 'strtok' since\r\n\t//\tit doesn't allow changing the delimiters between each token retrieval.\r\n\t//------------------------------------------------------------------------------------\r\n\tprivate static string activestring;\r\n\tprivate static int activeposition;\r\n\tinternal static string StrTok(string stringtotokenize, string delimiters)\r\n\t{\r\n\t\tif (stringtotokenize != null)\r\n\t\t{\r\n\t\t\tactivestring = stringtotokenize;\r\n\t\t\tactiveposition = -1;\r\n\t\t}\r\n\r\n\t\t//the stringtotokenize was never set:\r\n\t\tif (activestring == null)\r\n\t\t\treturn null;\r\n\r\n\t\t//all tokens have already been extracted:\r\n\t\tif (activeposition == activestring.Length)\r\n\t\t\treturn null;\r\n\r\n\t\t//bypass delimiters:\r\n\t\tactiveposition++;\r\n\t\twhile (activeposition < activestring.Length && delimiters.IndexOf(activestring[activeposition]) > -1)\r\n\t\t{\r\n\t\t\tactiveposition++;\r\n\t\t}\r\n\r\n\t\t//only delimiters were left, so return null:\r\n\t\tif (activeposition == activestring.Length)\r\n\t\t\treturn null;\r\n\r\n\t\t//get starting position of string to return:\r\n\t\tint startingposition = activeposition;\r\n\r\n\t\t//read until next delimiter:\r\n\t\tdo\r\n\t\t{\r\n\t\t\tactiveposition++;\r\n\t\t} while (activeposition < activestring.Length && delimiters.IndexOf(activestring[activeposition]) == -1);\r\n\r\n\t\treturn activestring.Substring(startingposition, activeposition - startingposition);\r\n\t}\r\n}";
		}
	}

	internal static string RandomNumberClassName
	{
		get
		{
			// This literal is also spliced into RandomNumberClassText, so the two stay in step.
			return "RandomNumbers";
		}
	}

	internal static string RandomNumberClassText
	{
		get
		{
			// In the generated class, the single System.Random is created lazily: either
			// NextNumber overload calls Seed() when it is still null. Seed(int) replaces it with a
			// seeded instance, so the same seed repeats the same sequence. NextNumber(ceiling)
			// relies on Random.Next(int), which returns 0 up to ceiling minus 1 and throws when
			// the ceiling is negative.
			return 
				"//----------------------------------------------------------------------------------------" + "\r\n" +
				"//\tCopyright © " + DorbevoSettings.CopyrightYearRange + " Example Code Works Ltd." + "\r\n" +
				"//\tThis class can be used by anyone provided that the copyright notice remains intact." + "\r\n" +
				"//\r\n" +
				"//\tThis class provides the ability to simulate the behavior of the C/C++ functions for " + "\r\n" +
				"//\tgenerating random numbers, using the .NET Framework System.Random class." + "\r\n" +
				"//\t'rand' converts to the parameterless overload of NextNumber" + "\r\n" +
				"//\t'random' converts to the single-parameter overload of NextNumber" + "\r\n" +
				"//\t'randomize' converts to the parameterless overload of Seed" + "\r\n" +
				"//\t'srand' converts to the single-parameter overload of Seed" + "\r\n" +
				"//----------------------------------------------------------------------------------------" + "\r\n" +
				"internal static class " + RandomNumberClassName + "\r\n" +
				"{" + "\r\n" +
				"\tprivate static System.Random r;" + "\r\n" +
				"" + "\r\n" +
				"\tinternal static int NextNumber()" + "\r\n" +
				"\t{" + "\r\n" +
				"\t\tif (r == null)" + "\r\n" +
				"\t\t\tSeed();" + "\r\n" +
				"" + "\r\n" +
				"\t\treturn r.Next();" + "\r\n" +
				"\t}" + "\r\n" +
				"" + "\r\n" +
				"\tinternal static int NextNumber(int ceiling)" + "\r\n" +
				"\t{" + "\r\n" +
				"\t\tif (r == null)" + "\r\n" +
				"\t\t\tSeed();" + "\r\n" +
				"" + "\r\n" +
				"\t\treturn r.Next(ceiling);" + "\r\n" +
				"\t}" + "\r\n" +
				"" + "\r\n" +
				"\tinternal static void Seed()" + "\r\n" +
				"\t{" + "\r\n" +
				"\t\tr = new System.Random();" + "\r\n" +
				"\t}" + "\r\n" +
				"" + "\r\n" +
				"\tinternal static void Seed(int seed)" + "\r\n" +
				"\t{" + "\r\n" +
				"\t\tr = new System.Random(seed);" + "\r\n" +
				"\t}" + "\r\n" +
				"}";
		}
	}
}
