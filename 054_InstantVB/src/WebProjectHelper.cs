/*
 * Holds no members, and its private constructor blocks instantiation.
 */
using System.Windows.Forms;

internal class WebProjectHelper
{
	private WebProjectHelper()
	{
	}
}
