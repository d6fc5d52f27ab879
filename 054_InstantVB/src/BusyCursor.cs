/*
 * Reference-counts nested busy periods, so the wait cursor shows from the first Add until the
 * matching final Remove; Reset clears the count at once.
 */
using System.Windows.Forms;

/// <summary>
/// Summary description for BusyCursor.
/// </summary>
class BusyCursor
{
	private static int busyCount;
	private BusyCursor()
	{
	}

	[System.Diagnostics.DebuggerHidden]
	internal static void Add()
	{
		busyCount ++;
		Cursor.Current = Cursors.WaitCursor;
	}

	[System.Diagnostics.DebuggerHidden]
	internal static void Remove()
	{
		busyCount --;
		// A Remove without a matching Add breaks into the debugger and clamps the count back to
		// zero.
		if ( busyCount < 0 )
                {
			System.Diagnostics.Debugger.Break();
			busyCount = 0;
                }
		if ( busyCount == 0 )
			Cursor.Current = Cursors.Default;
	}

	[System.Diagnostics.DebuggerHidden]
	internal static void Reset()
	{
		busyCount = 0;
		Cursor.Current = Cursors.Default;
	}
}
