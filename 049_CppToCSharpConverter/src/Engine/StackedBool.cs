/*
 * Holds one integer Value; a new instance starts with it at zero.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class StackedBool
{
	internal StackedBool()
	{
	}
	internal int Value = 0;
}
