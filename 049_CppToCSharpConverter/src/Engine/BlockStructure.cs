using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

internal class BlockStructure
{
	internal BlockStructure()
	{
	}
	internal bool InMethodBody = false;
	internal object QualifiedClassName = default(object);
	internal string PendingTypeParameters = "";
	internal string PendingConstraints = "";
	internal object CurrentNamespace = default(object);
	internal object ClassStack = default(object);
	internal object CurrentAccess = default(object);
	internal string AccessStack = "";
	internal bool InEnum = false;
	internal object Blocks = default(object);
	internal object CurrentClassName = default(object);
	internal bool InInterface = false;
	internal string ClosedTypeName = "";
	internal object IsManagedRefType = default(object);
	internal object IsManagedValueType = default(object);
	internal bool DeclarationsStarted = false;
	internal string CurrentEnumName = "";
	internal bool IsExplicitLayout = false;
	internal object ClassTypeParameters = default(object);
	internal bool InEventDeclaration = false;
	internal string CurrentEventName = "";
	internal string GetAccessorText = "";
	internal string SetAccessorText = "";
	internal bool ReplaceThis = false;
	internal bool ConvertRefParameters = false;
	internal bool HasPendingInitializers = false;
	internal string InitializersWritten = "";
	internal object CurrentMethodIsStatic = default(object);
	internal object CurrentMethodName = default(object);
	internal bool RequiresDispose = false;
	internal object BaseClassName = default(object);
	internal string OriginalClassName = "";
}
