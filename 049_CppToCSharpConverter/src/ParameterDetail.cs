/*
 * Declares three bool fields and one string field on ParameterDetail, with no logic of its own.
 */
using System.Windows.Forms;
partial class ParameterDetail {
	internal bool _g1713;
	internal bool _g1714;
	internal bool _g1715;
	internal string _g1716;
}
