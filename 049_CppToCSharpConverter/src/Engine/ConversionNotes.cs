using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class ConversionNotes
{
	internal static void AddNote(MessageTypes p0, string p1)
	{
	}
	internal static void RecordNoteLine()
	{
	}
}
