/*
 * Declares an enum that tells original source code apart from converted code.
 */
using System.Drawing.Text;
using System.Resources;
using System.Runtime.CompilerServices;
using System.Runtime.Versioning;
using System.Windows.Forms;

using System.Security.Cryptography;

internal enum ArgumentType
{
   OriginalCode,
   ConvertedCode
}
