using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal static class _g1152
{
	internal static int _g1233(string p0, object p1, bool p2)
	{
		return 0;
	}
	internal static string _g1244(string p0)
	{
		return p0;
	}
	internal static char _g1235(string p0, int p1)
	{
		return default(char);
	}
	internal static int _g1256(string p0, int p1, ArgumentGrouping p2)
	{
		return 0;
	}
	internal static void _g1196(ref string p0, string p1, string p2, bool p3)
	{
	}
	internal static void _g1196(ref string p0, string p1, string p2, bool p3, bool p4, bool p5)
	{
	}
	internal static void _g1195(ref string p0, int p1, int p2, string p3)
	{
	}
	internal static int _g1216(string p0, int p1, ArgumentGrouping p2)
	{
		return 0;
	}
	internal static string _g1238(string p0)
	{
		return p0;
	}
	internal static string _g1168(string p0)
	{
		return p0;
	}
	internal static string _g1157 = "";
	internal static bool _g1164(string p0, string p1, bool p2, bool p3)
	{
		return false;
	}
	internal static int _g1217(string p0, int p1, ArgumentGrouping p2)
	{
		return 0;
	}
	internal static string _g1248(string p0, int p1, object p2)
	{
		return p0;
	}
	internal static string[] _g1205(string p0, char p1)
	{
		return new string[0];
	}
	internal static int _g1209(string p0, string p1, int p2, bool p3, bool p4)
	{
		return 0;
	}
	internal static int _g1209(string p0, string p1, int p2)
	{
		return 0;
	}
	internal static string _g1245(string p0)
	{
		return p0;
	}
	internal static string _g1241(string p0)
	{
		return p0;
	}
	internal static int _g1207(string p0, string p1, int p2, bool p3, bool p4)
	{
		return 0;
	}
	internal static int _g1207(string p0, char p1, int p2, bool p3)
	{
		return 0;
	}
	internal static int _g1207(string p0, string p1, int p2)
	{
		return 0;
	}
	internal static bool _g1179(string p0, int p1, out int p2)
	{
		p2 = 0;
		return false;
	}
	internal static bool _g1179(string p0, int p1)
	{
		return false;
	}
	internal static string _g1246(string p0)
	{
		return p0;
	}
	internal static int _g1253(string p0, int p1)
	{
		return 0;
	}
	internal static string _g1185(string p0, int p1, bool p2, bool p3)
	{
		return p0;
	}
	internal static void _g1198(ref string p0, string p1, string p2, bool p3, bool p4, bool p5)
	{
	}
	internal static void _g1198(ref string p0, string p1, string p2, bool p3)
	{
	}
	internal static IEnumerable<string> _g1162(string p0)
	{
		return default(IEnumerable<string>);
	}
	internal static bool _g1225(string p0, int p1)
	{
		return false;
	}
	internal static void _g1218(ref string p0)
	{
	}
	internal static int _g1206(string p0, string p1, int p2, bool p3, bool p4)
	{
		return 0;
	}
	internal static char _g1237(string p0, int p1)
	{
		return default(char);
	}
	internal static bool _g1227(string p0, int p1)
	{
		return false;
	}
	internal static bool _g1226(string p0, int p1)
	{
		return false;
	}
	internal static string _g1240(string p0)
	{
		return p0;
	}
	internal static bool _g1173(string p0)
	{
		return false;
	}
	internal static bool _g1170(string p0)
	{
		return false;
	}
	internal static bool _g1187(string p0, int p1)
	{
		return false;
	}
	internal static bool _g1181(string p0, string p1)
	{
		return false;
	}
	internal static bool _g1166(string p0, string p1, bool p2, bool p3)
	{
		return false;
	}
	internal static bool _g1166(string p0, string p1)
	{
		return false;
	}
	internal static string _g1178(string p0)
	{
		return p0;
	}
	internal static bool _g1159(char p0)
	{
		return false;
	}
	internal static bool _g1230(string p0, int p1, ArgumentGrouping p2)
	{
		return false;
	}
	internal static int _g1229(string p0, int p1)
	{
		return 0;
	}
	internal static int _g1228(string p0, int p1)
	{
		return 0;
	}
	internal static int _g1220(string p0, string p1, int p2, bool p3, bool p4)
	{
		return 0;
	}
	internal static bool _g1160(char p0)
	{
		return false;
	}
	internal static string _g1251(int p0, string p1)
	{
		return p1;
	}
	internal static int _g1257(string p0, int p1, ArgumentGrouping p2)
	{
		return 0;
	}
	internal static string _g1184(string p0, int p1, bool p2)
	{
		return p0;
	}
	internal static bool _g1250(string p0, string p1, int p2)
	{
		return false;
	}
}
