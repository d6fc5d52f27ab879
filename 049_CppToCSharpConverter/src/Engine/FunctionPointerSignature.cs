/*
 * Holds a function pointer's return type and parameter list as two strings, both empty at first.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class FunctionPointerSignature
{
	internal FunctionPointerSignature()
	{
	}
	internal string ReturnType = "";
	internal string ParameterList = "";
}
