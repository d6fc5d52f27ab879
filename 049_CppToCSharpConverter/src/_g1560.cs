/*
 * Holds a table of static readonly string fields and replaces each literal value, once, with the
 * result of _g386._g390 when the class is first used. Five of the results are exposed through
 * read-only properties. The static constructor places all the _g390 calls between _g386._g387 and
 * _g386._g388, then checks the lengths of two results and calls _g823._g856 with a message when
 * they do not match. C# runs the field initializers before the static constructor body, so each
 * _g390 call receives the literal written on its field.
 */
using System.Diagnostics;
using System.Windows.Forms;
static class _g1560 {
	/// <summary>
	/// Reading any property first triggers the static constructor, so callers get the replaced
	/// value, never the literal.
	/// </summary>
	internal static string _g1634 {
		get { return _g1602; }
	}
	internal static string _g1635 {
		get { return _g1566; }
	}
	internal static string _g1636 {
		get { return _g1621; }
	}
	/// <summary>
	/// _g1637 and _g1638 return the same field, _g1601, so they always give the same string.
	/// </summary>
	internal static string _g1637 {
		get { return _g1601; }
	}
	internal static string _g1638 {
		get { return _g1601; }
	}
	/// <summary>
	/// DebuggerHidden makes the debugger step over this constructor instead of stopping inside it.
	/// The constructor runs once, before the first access to any member of the class.
	/// </summary>
	[DebuggerHidden]
	static _g1560() {
		// _g387 is called with _g19._g24 before any field is passed to _g390, and _g388 is called
		// only after the last one, so all 73 reassignments run between the two calls.
		_g386._g387(_g19._g24);
		// Each field is reassigned from _g390 applied to its own current value. Assigning a static
		// readonly field is allowed here because this is the static constructor.
		_g1561 = _g386._g390(_g1561);
		_g1562 = _g386._g390(_g1562);
		_g1563 = _g386._g390(_g1563);
		_g1564 = _g386._g390(_g1564);
		_g1565 = _g386._g390(_g1565);
		_g1566 = _g386._g390(_g1566);
		_g1567 = _g386._g390(_g1567);
		_g1568 = _g386._g390(_g1568);
		_g1569 = _g386._g390(_g1569);
		_g1570 = _g386._g390(_g1570);
		_g1571 = _g386._g390(_g1571);
		_g1572 = _g386._g390(_g1572);
		_g1573 = _g386._g390(_g1573);
		_g1574 = _g386._g390(_g1574);
		_g1575 = _g386._g390(_g1575);
		_g1576 = _g386._g390(_g1576);
		_g1577 = _g386._g390(_g1577);
		_g1578 = _g386._g390(_g1578);
		_g1579 = _g386._g390(_g1579);
		_g1580 = _g386._g390(_g1580);
		_g1581 = _g386._g390(_g1581);
		_g1582 = _g386._g390(_g1582);
		_g1583 = _g386._g390(_g1583);
		_g1584 = _g386._g390(_g1584);
		_g1585 = _g386._g390(_g1585);
		_g1586 = _g386._g390(_g1586);
		_g1587 = _g386._g390(_g1587);
		_g1588 = _g386._g390(_g1588);
		_g1589 = _g386._g390(_g1589);
		_g1590 = _g386._g390(_g1590);
		_g1591 = _g386._g390(_g1591);
		_g1592 = _g386._g390(_g1592);
		_g1593 = _g386._g390(_g1593);
		_g1594 = _g386._g390(_g1594);
		_g1595 = _g386._g390(_g1595);
		_g1596 = _g386._g390(_g1596);
		_g1597 = _g386._g390(_g1597);
		_g1598 = _g386._g390(_g1598);
		_g1599 = _g386._g390(_g1599);
		_g1600 = _g386._g390(_g1600);
		_g1601 = _g386._g390(_g1601);
		_g1602 = _g386._g390(_g1602);
		_g1603 = _g386._g390(_g1603);
		_g1604 = _g386._g390(_g1604);
		_g1605 = _g386._g390(_g1605);
		_g1606 = _g386._g390(_g1606);
		_g1607 = _g386._g390(_g1607);
		_g1608 = _g386._g390(_g1608);
		_g1609 = _g386._g390(_g1609);
		_g1610 = _g386._g390(_g1610);
		_g1611 = _g386._g390(_g1611);
		_g1612 = _g386._g390(_g1612);
		_g1613 = _g386._g390(_g1613);
		_g1614 = _g386._g390(_g1614);
		_g1615 = _g386._g390(_g1615);
		_g1616 = _g386._g390(_g1616);
		_g1617 = _g386._g390(_g1617);
		_g1618 = _g386._g390(_g1618);
		_g1619 = _g386._g390(_g1619);
		_g1620 = _g386._g390(_g1620);
		_g1621 = _g386._g390(_g1621);
		_g1622 = _g386._g390(_g1622);
		_g1623 = _g386._g390(_g1623);
		_g1624 = _g386._g390(_g1624);
		_g1625 = _g386._g390(_g1625);
		_g1626 = _g386._g390(_g1626);
		_g1627 = _g386._g390(_g1627);
		_g1628 = _g386._g390(_g1628);
		_g1629 = _g386._g390(_g1629);
		_g1630 = _g386._g390(_g1630);
		_g1631 = _g386._g390(_g1631);
		_g1632 = _g386._g390(_g1632);
		_g1633 = _g386._g390(_g1633);
		_g386._g388();
		// The check reads the values after reassignment: _g1633 must be 5 characters long and
		// _g1631 must be 4. If either differs, _g823._g856 receives _g823._g855 and _g823._g853,
		// each followed by ". ".
		if (_g1633.Length != 5 || _g1631.Length != 4) {
			_g823._g856(_g823._g855 + ". " + _g823._g853 + ". ");
		}
	}
	/// <summary>
	/// Initial literals of the table; the static constructor overwrites each of them before any
	/// property can return it.
	/// </summary>
	internal static readonly string _g1561 = "EaG61N7IxUsUNz8T/hZE1A==";
	internal static readonly string _g1562 = "TBXemX8yKFHmK3+m5lEgFA==";
	internal static readonly string _g1563 = "LOK/98NI7WmJlOVwm+8xaA==";
	internal static readonly string _g1564 = "lDY1/N7wGGPMy3WgYn5bzQ==";
	internal static readonly string _g1565 = "FPTOxadCRcY4JhAF/GBySg==";
	internal static readonly string _g1566 = "boMIe3OS/bbVKI6h6WS0gw==";
	internal static readonly string _g1567 = "bbaGIL/5HRuAn7in9NTj8Q==";
	internal static readonly string _g1568 = "aC6C66f8BfJRQzY87KV+rQ==";
	internal static readonly string _g1569 = "WaroaafhA+TjtLySFWQOFA==";
	internal static readonly string _g1570 = "hs4Fcuya/5SSBXvzYZepQw==";
	internal static readonly string _g1571 = "mnraEJA50e4PJnOMf8Q9LA==";
	internal static readonly string _g1572 = "HO6GmeVQl+Xr0FuTm4DXOQ==";
	internal static readonly string _g1573 = "7h9GNm6jaVQzhr2u2a1lJw==";
	internal static readonly string _g1574 = "vWNIFsXwl4+Xhb/eZSMEsQ==";
	internal static readonly string _g1575 = "mMeZFFtGFYiQh5BWerey5w==";
	internal static readonly string _g1576 = "Nt5y8sFxqd26BH0zvSUeuA==";
	internal static readonly string _g1577 = "LN5seOYVa4N5PNZQQf6CKQ==";
	internal static readonly string _g1578 = "aEQW8Bk7lP/jOdXBso5MWA==";
	internal static readonly string _g1579 = "BIh4qGscUjbKyqhHzasXgA==";
	internal static readonly string _g1580 = "c6YpyxBfwmam/XPUAgXfxw==";
	internal static readonly string _g1581 = "7i0b2UejITzs/wZVq1dFNg==";
	internal static readonly string _g1582 = "SePNycqP02r3t1nTdnI9aA==";
	internal static readonly string _g1583 = "hI8k0bV7Si26ya+vCOPOrg==";
	internal static readonly string _g1584 = "zwt5cUptZyPeyObVhQpxDA==";
	internal static readonly string _g1585 = "LykaDkk1wHtqNLx4KrrQcg==";
	internal static readonly string _g1586 = "blDzxERqACyYyHd60U9adg==";
	internal static readonly string _g1587 = "LHuTwD6MclBmjTA0THaP/w==";
	internal static readonly string _g1588 = "Jj115spwxmYfk+kyei0IGg==";
	internal static readonly string _g1589 = "RQnGkgwLeaj+rVz72FjHgQ==";
	internal static readonly string _g1590 = "tKXtHR+3gMS8NTd0fenVfw==";
	internal static readonly string _g1591 = "iohkW64jy0oYCJAhhfW8sw==";
	internal static readonly string _g1592 = "7zQgVzRdjXoOk2wiaNmuXw==";
	internal static readonly string _g1593 = "od2fTl4C0D8aYeVjtg31xg==";
	internal static readonly string _g1594 = "yz9ZsyUrgy3fori6tml82w==";
	internal static readonly string _g1595 = "y948tOU6NDon6qCY5Mgyjw==";
	internal static readonly string _g1596 = "7tVqSew8rSDWyj67yu0YeQ==";
	internal static readonly string _g1597 = "RygH3Epw0l2yaUwtRRmTSA==";
	internal static readonly string _g1598 = "GNX5Vga9XIWlQIvu3a+kzA==";
	internal static readonly string _g1599 = "RL8CVEGYuc1+LhCH5/GyNQ==";
	internal static readonly string _g1600 = "ibY15+XMgRZKEbJSyonr/A==";
	internal static readonly string _g1601 = "2QuNwps2fvdkhAhOGGL/qA==";
	internal static readonly string _g1602 = "42W79svugPZimT92aOr/nw==";
	internal static readonly string _g1603 = "2Vsh1H5RbQ7Busn1t8ykag==";
	internal static readonly string _g1604 = "VhQzWVJv5cKWaWXwCp6s1w==";
	internal static readonly string _g1605 = "Ek1ow1jdF9UxkbFARYVyhw==";
	internal static readonly string _g1606 = "pH6VAC/XlWyeV/uLxgsP4A==";
	internal static readonly string _g1607 = "oMWjEIEZsy+q0SaYz10CjA==";
	internal static readonly string _g1608 = "gF7T6aPVGdC75Nl75WrRMA==";
	internal static readonly string _g1609 = "WsP55ta8l5oiOEBQIKPxIw==";
	internal static readonly string _g1610 = "ih5R4MuKUL4owlZTJpQbrg==";
	internal static readonly string _g1611 = "tQxepBMeg0+2T3igUue6eg==";
	internal static readonly string _g1612 = "Dx6ifbj0w1xuFz29P+G7KQ==";
	internal static readonly string _g1613 = "KA5cMqPXawuiCclKFciUcQ==";
	internal static readonly string _g1614 = "s3jVU3mFtaW+nt2NS9UyXg==";
	internal static readonly string _g1615 = "QSPYjb/sdGW8GkExWXGY3A==";
	internal static readonly string _g1616 = "0CIhJhy/sqsXbulgmupoGQ==";
	internal static readonly string _g1617 = "KyXOXRXVlG5gIQvuaK1EDw==";
	internal static readonly string _g1618 = "HvZmhlyOqaMIaaS9lQvn2w==";
	internal static readonly string _g1619 = "P7hDh1hzplCMr80iQ4BmGg==";
	internal static readonly string _g1620 = "Ox0depkz27o+1j+eTebVYA==";
	internal static readonly string _g1621 = "zz9Adje9+WGnmp1M6HDlAA==";
	internal static readonly string _g1622 = "d1itElnlhZR9AQtur+zY/g==";
	internal static readonly string _g1623 = "0Yq6CYbzM1VKKrSYIQyJaQ==";
	internal static readonly string _g1624 = "jMxtU8neoE17MuntkM5jgg==";
	internal static readonly string _g1625 = "251sKo0DHDqel4sp+D0dvA==";
	internal static readonly string _g1626 = "rP49+IWB+bJIachojCJvyQ==";
	internal static readonly string _g1627 = "96LBvXapmW9gzz6GsUpAIw==";
	internal static readonly string _g1628 = "m8YhrgeIH227pqaPeBQ2Lw==";
	internal static readonly string _g1629 = "Ifm6Em/ws5QOEJfb3yXXFw==";
	internal static readonly string _g1630 = "kn8c2wm+l3eh9TpfXDk0wA==";
	internal static readonly string _g1631 = "/P1SeKpT0EZ2pTd6CYw0HA==";
	internal static readonly string _g1632 = "tSVgW/kHqlP/sce2OyRUGw==";
	internal static readonly string _g1633 = "k4Z2WzDBc5jvZoFCjm95ng==";
}
