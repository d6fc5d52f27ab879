using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class InheritanceKind
{
}
