/*
 * Keeps a static registry of the types found while scanning source code and answers questions
 * about them during conversion. Structures are stored by full name, with a second map from each
 * short name to the full names registered under it; StructureLookup uses both maps for resolution,
 * inheritance and existence checks. The Add and Mark methods that act on the structure named by
 * _g1031.CurrentTypeName do nothing unless AddStructure has already registered that name. Query
 * answers are memoized in dictionaries that Reset leaves alone and only ResetCaches clears. The
 * class also keeps indexers per type, directive names mapped to files, and lists of interface,
 * value struct and registered names.
 */
using System;
using System.Collections.Generic;
using System.Linq;

using Math = System.Math;

internal static class CompilationUnitManager
{
	/// <summary>
	/// Filled by RegisterName, whose Contains check keeps it free of duplicates.
	/// </summary>
	private static List<string> _lstRegisteredNames = new List<string>();
	/// <summary>
	/// Short names of value structs. AddValueStruct appends without a duplicate check.
	/// </summary>
	private static List<string> _lstValueStructNames = new List<string>();
	/// <summary>
	/// Interface names exactly as passed to AddInterface. IsInterface strips a "::" qualifier from
	/// the query but not from these entries.
	/// </summary>
	private static List<string> _lstInterfaceNames = new List<string>();
	
	/// <summary>
	/// Maps a directive name to the files it applies to; each file is listed once per directive.
	/// </summary>
	private static Dictionary<string, List<string>> _dctDirectiveFiles = new Dictionary<string, List<string>>();
	/// <summary>
	/// Keyed by the type name given to RegisterIndexer. Lookups use the form produced by
	/// ToIndexerKey and GetShortTypeName.
	/// </summary>
	private static Dictionary<string, List<IndexerInfo>> _dctIndexers = new Dictionary<string, List<IndexerInfo>>();
	private static Dictionary<string, StructureInfo> _dctStructures = new Dictionary<string, StructureInfo>();
	/// <summary>
	/// Each short name maps to every full name registered under it, so an unqualified name can
	/// reach all matching structures.
	/// </summary>
	private static Dictionary<string, List<string>> _dctStructureNames = new Dictionary<string, List<string>>();
	/// <summary>
	/// Holds only positive answers, so a type registered after a failed lookup is still found
	/// later.
	/// </summary>
	private static Dictionary<string, bool> _dctTypeExistsCache = new Dictionary<string, bool>();
	
	/// <summary>
	/// Caches only non-null lookups, for the same reason as the existence cache.
	/// </summary>
	private static Dictionary<string, StructureInfo> _dctStructureInfoCache = new Dictionary<string, StructureInfo>();
	/// <summary>
	/// These caches also store negative answers, so a false result stays in place until
	/// ResetCaches, even if the type is registered afterwards.
	/// </summary>
	private static Dictionary<string, bool> _dctValueTypeCache = new Dictionary<string, bool>();
	private static Dictionary<string, bool> _dctAbstractCache = new Dictionary<string, bool>();
	
	private static Dictionary<string, bool> _dctPureInterfaceCache = new Dictionary<string, bool>();
	private static Dictionary<string, int> _dctAttributeCountCache = new Dictionary<string, int>();
	private static Dictionary<string, ParameterType> _dctTypeKindCache = new Dictionary<string, ParameterType>();
	/// <summary>
	/// Caches are not cleared here. Answers memoized from the cleared structures remain until
	/// ResetCaches runs.
	/// </summary>
	internal static void Reset()
	{
		//most things are kept
		//except structs with operators
		_lstRegisteredNames.Clear();
		_lstValueStructNames.Clear();
		_lstInterfaceNames.Clear();
		
		_dctDirectiveFiles.Clear();
		_dctStructures.Clear();
		_dctStructureNames.Clear();
		_dctIndexers.Clear();
	} //end sub
	internal static void ResetCaches()
	{
		_dctStructureInfoCache.Clear();
		_dctTypeExistsCache.Clear();
		_dctValueTypeCache.Clear();
		_dctAttributeCountCache.Clear();
		_dctTypeKindCache.Clear();
		_dctAbstractCache.Clear();
		_dctPureInterfaceCache.Clear();
	} //end sub
	/// <summary>
	/// Used for every default indexer, and for indexers whose declared name equals _g1560._g1573.
	/// </summary>
	internal static string IndexerName
	{
		get
		{
			return "Item";
		}
	}
	/// <summary>
	/// Counts the comma-separated parameters between the last ']' and its matching '[', so "[int i,
	/// int j]" gives 2. Empty brackets, an empty declared name or a missing opening bracket
	/// register nothing. The text before the name's first whole-word occurrence becomes the
	/// definition prefix.
	/// </summary>
	internal static void AddIndexer(string line, string typeName)
	{
		int intEndingSquaredBracketIdx = line.LastIndexOf(']');
		if (intEndingSquaredBracketIdx > -1)
		{
			string strFunctionName = DeclarationReader.GetDeclaredName(line);
			if (strFunctionName.Length > 0)
			{
				int intStartingSquaredBracketIdx = StringHelpers.GetOpeningIndex(line, intEndingSquaredBracketIdx, ArgumentGrouping.Square);
				if (intStartingSquaredBracketIdx > -1)
				{
					string strParameters = StringHelpers.GetInnerText(line, intStartingSquaredBracketIdx, intEndingSquaredBracketIdx).Trim();
					if (strParameters.Length > 0)
					{
						int intNParameters = StringHelpers.SplitArguments(strParameters, ',').Length;
						if (intNParameters > 0)
						{
							string strFunctionNameUsed;
							if (strFunctionName == _g1560._g1573)
							{
								strFunctionNameUsed = IndexerName;
							}
							else
							{
								strFunctionNameUsed = strFunctionName;
							}
							int intStartingIdxFunctionName = StringHelpers.IndexOfWord(line, strFunctionName, 0, false, true);
							if (intStartingIdxFunctionName > -1)
							{
								string strDefinitionPrefix = DeclarationReader.GetTypeBefore(line, intStartingIdxFunctionName);
								RegisterIndexer(typeName, intNParameters, strFunctionNameUsed, strDefinitionPrefix);
							}
						} //end if
					} //end if
				} //end if
			} //end if
		} //end if
	} //end sub
	/// <summary>
	/// Takes the parameters from a parenthesized list that follows the first ']' at or after
	/// startIdx, so "[] (int i)" yields one parameter. The prefix is the text before startIdx, and
	/// the name is always IndexerName.
	/// </summary>
	internal static void AddDefaultIndexer(string line, string typeName, int startIdx)
	{
		int intEndingSquaredBracketIdx = line.IndexOf(']', startIdx);
		if (intEndingSquaredBracketIdx + 1 < line.Length && StringHelpers.NextNonSpaceChar(line, intEndingSquaredBracketIdx + 1) == '(')
		{
			int intStartingBracketIdx = line.IndexOf('(', intEndingSquaredBracketIdx + 1);
			int intEndingBracketIdx = StringHelpers.GetClosingIndex(line, intStartingBracketIdx, ArgumentGrouping.Round);
			if (intEndingBracketIdx > -1)
			{
				string strParameters = StringHelpers.GetInnerText(line, intStartingBracketIdx, intEndingBracketIdx).Trim();
				if (strParameters.Length > 0)
				{
					int intNParameters = StringHelpers.SplitArguments(strParameters, ',').Length;
					if (intNParameters > 0)
					{
						string strDefinitionPrefix = DeclarationReader.GetTypeBefore(line, startIdx);
						RegisterIndexer(typeName, intNParameters, IndexerName, strDefinitionPrefix);
					} //end if
				} //end if
			} //end if
		} //end if
	} //end sub
	/// <summary>
	/// Entries are appended without a duplicate check, so declaring the same indexer twice records
	/// it twice.
	/// </summary>
	private static void RegisterIndexer(string typeName, int parameterCount, string indexerName, string definitionPrefix)
	{
		if (! _dctIndexers.ContainsKey(typeName))
		{
			_dctIndexers.Add(typeName, new List<IndexerInfo>());
		}
		_dctIndexers[typeName].Add(new IndexerInfo(indexerName, parameterCount, definitionPrefix));
	}
	internal static bool HasIndexer(string typeName)
	{
		// Basic value types are answered false before any lookup.
		if (BasicTypeInfo.IsBasicValueType(typeName))
		{
			return false;
		} //end if
		LineScanner.ToIndexerKey(ref typeName);
		return _dctIndexers.ContainsKey(StringHelpers.GetShortTypeName(typeName));
	}
	/// <summary>
	/// Returns the stored list itself, so a caller's changes alter the registry. Null means no
	/// indexer is registered.
	/// </summary>
	internal static List<IndexerInfo> GetIndexers(string typeName)
	{
		LineScanner.ToIndexerKey(ref typeName);
		string strInsideText = StringHelpers.GetShortTypeName(typeName);
		if (_dctIndexers.ContainsKey(strInsideText))
		{
			return _dctIndexers[strInsideText];
		} //end if
		return null;
	}
	internal static void AddDirective(string line)
	{
		// The value from _g1031.GetConstructorName() is what gets recorded against the directive.
		// When it is empty, nothing is recorded.
		string strPath = _g1031.GetConstructorName();
		if (strPath.Length > 0)
		{
			//take off ending end-of-statement character
			string strDirectiveName;
			// For "using namespace Foo;" the trailing ';' and spaces are trimmed, and the last
			// word becomes the key.
			strDirectiveName = StringHelpers.GetLastWord(line.TrimEnd(';', ' '));
			if (strDirectiveName.Length > 0)
			{
				if (! _dctDirectiveFiles.ContainsKey(strDirectiveName))
				{
					_dctDirectiveFiles.Add(strDirectiveName, new List<string>());
				}
				if (! _dctDirectiveFiles[strDirectiveName].Contains(strPath))
				{
					_dctDirectiveFiles[strDirectiveName].Add(strPath);
				}
			} //end if
		} //end if
	} //end sub
	
	/// <summary>
	/// Gives fileName every directive already recorded for includedSource, so a file that includes
	/// another picks up its directives.
	/// </summary>
	internal static void AddIncludingFile(string fileName, string includedSource)
	{
		foreach (string strDirective in _dctDirectiveFiles.Keys)
		{
			foreach (string strInclSource in _dctDirectiveFiles[strDirective])
			{
				if (strInclSource == includedSource)
				{
					if (! _dctDirectiveFiles[strDirective].Contains(fileName))
					{
						_dctDirectiveFiles[strDirective].Add(fileName);
					}
					// Leaving the inner loop right after the match also stops its enumerator from
					// advancing over a list that was just modified, which would throw.
					break;
				} //end if
			}
		}
	} //end sub
	internal static List<string> GetDirectiveFiles(string directiveName)
	{
		if (_dctDirectiveFiles.ContainsKey(directiveName))
		{
			return _dctDirectiveFiles[directiveName];
		} //end if
		return null;
	}
	internal static List<string> ValueStructNames
	{
		get
		{
			return _lstValueStructNames;
		}
	}
	internal static void AddStructure(string name, string fullName, string aliasDefinition, ParameterType kind, List<string> baseTypes, string context)
	{
		//If the type already exists, then only update the underlying type
		if (_dctStructures.ContainsKey(fullName))
		{
			// A repeated registration keeps the first kind and template flag. It only fills in
			// base types that are still null.
			if (_dctStructures[fullName].BaseTypes == null)
			{
				_dctStructures[fullName].BaseTypes = baseTypes;
			} //end if
		}
		else
		{
			// InTemplateStructure is read once, at first registration.
			_dctStructures.Add(fullName, new StructureInfo(name, kind, baseTypes, _g1031.InTemplateStructure));
			if (! _dctStructureNames.ContainsKey(name))
			{
				_dctStructureNames.Add(name, new List<string>());
			}
			_dctStructureNames[name].Add(fullName);
		} //end if
		
		//Add to aliasnames
		if (aliasDefinition.Length > 0)
		{
			// The alias is set in both branches, replacing any earlier alias of an existing type.
			// Its base name is resolved against the structures registered so far.
			string strBaseType = GetBaseTypeName(aliasDefinition);
			_dctStructures[fullName].Alias = new AliasInfo(StringHelpers.GetShortTypeName(aliasDefinition), aliasDefinition, strBaseType, context);
		} //end if
	} //end sub
	internal static Dictionary<string, StructureInfo> Structures
	{
		get
		{
			return _dctStructures;
		}
	}
	internal static bool TypeExists(string typeName)
	{
		if (_dctTypeExistsCache.ContainsKey(typeName))
		{
			return _dctTypeExistsCache[typeName];
		} //end if
		// Only true results are cached, so a false answer is recomputed on each call.
		bool blnFound = StructureLookup.TypeExists(typeName, _dctStructureNames);
		if (blnFound)
		{
			_dctTypeExistsCache.Add(typeName, true);
		} //end if
		return blnFound;
	} //end function
	internal static bool IsFunctionPointerType(string typeName)
	{
		StructureInfo objInfo = StructureLookup.GetStructure(typeName, _dctStructures, _dctStructureNames);
		return objInfo != null && objInfo.Kind == ParameterType.FunctionPointerType;
	}
	
	private static StructureInfo GetStructureInfo(string typeName)
	{
		if (_dctStructureInfoCache.ContainsKey(typeName))
		{
			return _dctStructureInfoCache[typeName];
		} //end if
		StructureInfo objInfo = StructureLookup.GetStructure(typeName, _dctStructures, _dctStructureNames);
		if (objInfo != null)
		{
			_dctStructureInfoCache.Add(typeName, objInfo);
		} //end if
		return objInfo;
	}
	
	/// <summary>
	/// The field is filed under the name returned by GetDeclaredName, together with the whole line.
	/// </summary>
	internal static void AddStructureVariable(string line)
	{
		string strCurrStructure = _g1031.CurrentTypeName;
		if (strCurrStructure.Length > 0 && _dctStructures.Count > 0 && _dctStructures.ContainsKey(strCurrStructure))
		{
			string strVariableType = DeclarationReader.GetDeclaredName(line);
			_dctStructures[strCurrStructure].AddField(strVariableType, line, false);
		} //end if
	} //end sub
	/// <summary>
	/// For each pure member name of the interface, every overload is copied into the struct's
	/// PureMembers unless the struct already implements that signature. Implemented members are
	/// copied into ImplementedMembers unless one with the same signature is already there. If the
	/// interface declares pure Draw(int) and the struct implements only Draw(), then Draw(int)
	/// lands in the struct's PureMembers, and IsAbstract reports the struct abstract unless an
	/// earlier answer is cached. Both names must be registered full names.
	/// </summary>
	internal static void MergeInterfaceMembers(string interfaceName, string structName)
	{
		if (_dctStructures.ContainsKey(interfaceName) && _dctStructures.ContainsKey(structName))
		{
			StructureInfo objInterface = _dctStructures[interfaceName];
			StructureInfo objObjectStruct = _dctStructures[structName];
			bool blnAlReadyInserted0, blnAlreadyInserted1;
			//can't replace interface names since they already are
			foreach (string strMemberName0 in objInterface.PureMembers.Keys)
			{
				if (objObjectStruct.ImplementedMembers.ContainsKey(strMemberName0))
				{
					foreach (MemberOverload objInterfaceMember in objInterface.PureMembers[strMemberName0])
					{
						blnAlReadyInserted0 = false;
						foreach (MemberOverload objStructMember in objObjectStruct.ImplementedMembers[strMemberName0])
						{
							if (DeclarationHelpers.SameSignature(objInterfaceMember.Signature, objStructMember.Signature))
							{
								blnAlReadyInserted0 = true;
								break;
							} //end if
						}
						if (! blnAlReadyInserted0)
						{
							if (! objObjectStruct.PureMembers.ContainsKey(strMemberName0))
							{
								objObjectStruct.PureMembers.Add(strMemberName0, new List<MemberOverload>());
							} //end if
							objObjectStruct.PureMembers[strMemberName0].Add(new MemberOverload(strMemberName0, objInterfaceMember.Signature));
						}
					}
				}
				else
				{
					if (! objObjectStruct.PureMembers.ContainsKey(strMemberName0))
					{
						objObjectStruct.PureMembers.Add(strMemberName0, new List<MemberOverload>());
					} //end if
					foreach (MemberOverload objInterfaceMember in objInterface.PureMembers[strMemberName0])
					{
						objObjectStruct.PureMembers[strMemberName0].Add(new MemberOverload(strMemberName0, objInterfaceMember.Signature));
					}
				} //end if
			}
			foreach (string strMemberName1 in objInterface.ImplementedMembers.Keys)
			{
				if (objObjectStruct.ImplementedMembers.ContainsKey(strMemberName1))
				{
					foreach (MemberOverload objInterfaceMember in objInterface.ImplementedMembers[strMemberName1])
					{
						blnAlreadyInserted1 = false;
						foreach (MemberOverload objStructMember in objObjectStruct.ImplementedMembers[strMemberName1])
						{
							if (DeclarationHelpers.SameSignature(objInterfaceMember.Signature, objStructMember.Signature))
							{
								blnAlreadyInserted1 = true;
								break;
							} //end if
						}
						if (! blnAlreadyInserted1)
						{
							if (! objObjectStruct.ImplementedMembers.ContainsKey(strMemberName1))
							{
								objObjectStruct.ImplementedMembers.Add(strMemberName1, new List<MemberOverload>());
							} //end if
							objObjectStruct.ImplementedMembers[strMemberName1].Add(new MemberOverload(strMemberName1, objInterfaceMember.Signature));
						}
					}
				}
				else
				{
					if (! objObjectStruct.ImplementedMembers.ContainsKey(strMemberName1))
					{
						objObjectStruct.ImplementedMembers.Add(strMemberName1, new List<MemberOverload>());
					} //end if
					foreach (MemberOverload objInterfaceMember in objInterface.ImplementedMembers[strMemberName1])
					{
						objObjectStruct.ImplementedMembers[strMemberName1].Add(new MemberOverload(strMemberName1, objInterfaceMember.Signature));
					}
				} //end if
			}
		} //end if
	} //end sub
	internal static void AddStructureFunction(string functionName, string line)
	{
		string strCurrStructure = _g1031.CurrentTypeName;
		if (strCurrStructure.Length > 0 && _dctStructures.Count > 0 && _dctStructures.ContainsKey(strCurrStructure))
		{
			// A constructor only sets HasConstructor and is never added as a method.
			// IsPureInterface still rejects the type through that flag.
			if (functionName == _g1031.GetConstructorName())
			{ //first function (the class's constructor) can have anything as parameter, doesn't matter
				_dctStructures[strCurrStructure].HasConstructor = true;
			}
			else
			{
				_dctStructures[strCurrStructure].AddMethod(functionName, line, false);
			} //end if
		} //end if
	} //end sub
	internal static void AddStructureAttribute(string attribute)
	{
		string strCurrStructure = _g1031.CurrentTypeName;
		if (strCurrStructure.Length > 0 && _dctStructures.ContainsKey(strCurrStructure) && ! _dctStructures[strCurrStructure].Attributes.Contains(attribute))
		{ //dup. attributes in partial class
			_dctStructures[strCurrStructure].Attributes.Add(attribute);
		} //end if
	} //end sub
	internal static void RegisterThrownType(string line)
	{
		if (line.TrimStart().StartsWith("throw "))
		{
			string stringName;
			// "throw new " is tested first because every such line also starts with "throw ".
			if (line.TrimStart().StartsWith("throw new "))
			{
				stringName = StringHelpers._g1241(line.TrimStart().Substring("throw new ".Length));
			}
			else
			{
				stringName = StringHelpers._g1241(line.TrimStart().Substring("throw ".Length));
			} //end if
			// Only names accepted by IsQualifiedName are looked up. Types that are not registered
			// are ignored.
			if (stringName.Length > 0 && CodeHelpers.IsQualifiedName(stringName))
			{
				StructureInfo classInfo = FindStructure(stringName);
				if (classInfo != null)
				{
					classInfo.IsThrown = true;
				} //end if
			} //end if
		} //end if
	} //end sub
	internal static bool IsThrownType(string typeName)
	{
		StructureInfo classInfo = GetStructureInfo(typeName);
		return classInfo != null && classInfo.IsThrown;
	}
	/// <summary>
	/// Flags the structure named by _g1031.CurrentTypeName. HasData and IsAbstract later feed
	/// IsPureInterface and IsAbstract.
	/// </summary>
	internal static void MarkStructureHasData()
	{
		string strCurrStructure = _g1031.CurrentTypeName;
		if (strCurrStructure.Length > 0 && _dctStructures.Count > 0 && _dctStructures.ContainsKey(strCurrStructure))
		{
			_dctStructures[strCurrStructure].HasData = true;
		} //end if
	} //end sub
	internal static void MarkStructureAbstract()
	{
		string strCurrStructure = _g1031.CurrentTypeName;
		if (strCurrStructure.Length > 0 && _dctStructures.Count > 0 && _dctStructures.ContainsKey(strCurrStructure))
		{
			_dctStructures[strCurrStructure].IsAbstract = true;
		} //end if
	} //end sub
	internal static void AddInterface(string interfaceName)
	{
		// No duplicate check, unlike RegisterName.
		_lstInterfaceNames.Add(interfaceName);
	}
	internal static void AddValueStruct(string structName)
	{
		_lstValueStructNames.Add(structName);
	}
	internal static void RegisterName(string name)
	{
		if (! _lstRegisteredNames.Contains(name))
		{
			_lstRegisteredNames.Add(name);
		}
	}
	internal static bool IsRegisteredName(string name)
	{
		return _lstRegisteredNames.Contains(name);
	}
	internal static bool IsValueStruct(string typeName)
	{
		// The name is reduced with GetShortTypeName before it is compared.
		if (_lstValueStructNames.Contains(StringHelpers.GetShortTypeName(typeName)))
		{
			return true;
		}
		return false;
	}
	
	internal static bool IsValueType(string typeName)
	{
		if (_dctValueTypeCache.ContainsKey(typeName))
		{
			return _dctValueTypeCache[typeName];
		} //end if
		// The value struct list is checked before the structure kind, and only Value2003Type and
		// ValueCLIType count. Every outcome is cached, including false for unknown types.
		if (_lstValueStructNames.Contains(StringHelpers.GetShortTypeName(typeName)))
		{
			_dctValueTypeCache.Add(typeName, true);
			return true;
		} //end if
		StructureInfo objInfo = GetStructureInfo(typeName);
		if (objInfo != null)
		{
			bool blnIsIt = (objInfo.Kind == ParameterType.Value2003Type || objInfo.Kind == ParameterType.ValueCLIType);
			_dctValueTypeCache.Add(typeName, blnIsIt);
			return blnIsIt;
		} //end if
		_dctValueTypeCache.Add(typeName, false);
		return false;
	}
	internal static bool IsInterface(string interfaceName)
	{
		//if the name is passed with a scoping resolution that we do not know, e.g. std::name,
		//the plain name still should match.
		int intScopingResolutionIdx = interfaceName.LastIndexOf("::");
		// For "std::IFoo" only "IFoo" is compared, and IsPureInterface is also asked with the
		// stripped name.
		if (intScopingResolutionIdx > - 1)
		{
			interfaceName = interfaceName.Substring(intScopingResolutionIdx + 2);
		} //end if
		if (_lstInterfaceNames.Contains(interfaceName))
		{
			return true;
		}
		if (IsPureInterface(interfaceName))
		{
			return true;
		}
		return false;
	}
	internal static bool InheritsFrom(string typeName, string baseName)
	{
		return StructureLookup.InheritsFrom(typeName, baseName, _dctStructures, _dctStructureNames);
	}
	
	/// <summary>
	/// Walks base types depth first. Each base is checked for a direct declaration under the
	/// signature _g823._g843 and then searched recursively; the first match wins. isInterface is
	/// set from whether the declaring base is a pure interface. A base equal to typeName itself is
	/// skipped. When nothing is found, both outputs end false.
	/// </summary>
	internal static bool FindInterfaceMember(string functionName, string typeName, out bool isAbstract, out bool isInterface)
	{
		isAbstract = false;
		isInterface = false;
		StructureInfo objInfo = GetStructureInfo(typeName);
		if (objInfo != null)
		{
			List<string> objInterfaces = objInfo.BaseTypes;
			if (objInterfaces != null)
			{
				foreach (string strInterface in objInterfaces)
				{
					if (strInterface != typeName)
					{
						if (InterfaceDeclaresMember(strInterface, functionName, _g823._g843, false, out isAbstract))
						{
							isInterface = IsPureInterface(strInterface);
							return true;
						}
						else if (FindInterfaceMember(functionName, strInterface, out isAbstract, out isInterface))
						{
							return true;
						} //end if
					} //end if
				}
			} //end if
		} //end if
		return false;
	} //end sub
	/// <summary>
	/// Pure members are checked before implemented ones, so a signature present in both reports
	/// isAbstract true. The signature text is split into parameter types before each comparison.
	/// </summary>
	private static bool InterfaceDeclaresMember(string typeName, string functionName, string signature, bool flag, out bool isAbstract)
	{
		isAbstract = false;
		StructureInfo objInfo = GetStructureInfo(typeName);
		if (objInfo != null)
		{
			string[] arrStrOverloadSignature, arrStrParamTypesCLI;
			if (objInfo.PureMembers.Count > 0 && objInfo.PureMembers.ContainsKey(functionName))
			{
				arrStrOverloadSignature = new string[0];
				arrStrParamTypesCLI = null;
				DeclarationReader.GetParameterTypes(signature, flag, ref arrStrOverloadSignature, ref arrStrParamTypesCLI);
				foreach (MemberOverload objOverload in objInfo.PureMembers[functionName])
				{
					if (DeclarationHelpers.SameSignature(arrStrOverloadSignature, objOverload.Signature))
					{
						isAbstract = true;
						return true;
					} //end if
				}
			} //end if
			if (objInfo.ImplementedMembers.Count > 0 && objInfo.ImplementedMembers.ContainsKey(functionName))
			{
				arrStrOverloadSignature = new string[0];
				arrStrParamTypesCLI = null;
				DeclarationReader.GetParameterTypes(signature, flag, ref arrStrOverloadSignature, ref arrStrParamTypesCLI);
				foreach (MemberOverload objOverload in objInfo.ImplementedMembers[functionName])
				{
					if (DeclarationHelpers.SameSignature(arrStrOverloadSignature, objOverload.Signature))
					{
						isAbstract = false;
						return true;
					} //end if
				}
			} //end if
		} //end if
		return false;
	}
	internal static bool IsAbstract(string typeName)
	{
		if (_dctAbstractCache.ContainsKey(typeName))
		{
			return _dctAbstractCache[typeName];
		} //end if
		StructureInfo objInfo = GetStructureInfo(typeName);
		if (objInfo != null)
		{
			// Either a pure member or an explicit abstract mark is enough. Unknown types are
			// cached as false.
			bool blnRes = (objInfo.PureMembers.Count > 0 || objInfo.IsAbstract);
			_dctAbstractCache.Add(typeName, blnRes);
			return blnRes;
		} //end if
		_dctAbstractCache.Add(typeName, false);
		return false;
	}
	internal static bool IsPureInterface(string typeName)
	{
		if (_dctPureInterfaceCache.ContainsKey(typeName))
		{
			return _dctPureInterfaceCache[typeName];
		} //end if
		StructureInfo objInfo = GetStructureInfo(typeName);
		if (objInfo != null)
		{
			// A class with pure members and a constructor is abstract but not a pure interface.
			// The same class without constructor, data or implemented members is one.
			bool blnRes = (objInfo.PureMembers.Count > 0 || objInfo.IsAbstract) && ! objInfo.HasConstructor && objInfo.ImplementedMembers.Count <= 0 && ! objInfo.HasData;
			_dctPureInterfaceCache.Add(typeName, blnRes);
			return blnRes;
		} //end if
		_dctPureInterfaceCache.Add(typeName, false);
		return false;
	}
	internal static List<string> GetBaseTypes(string typeName)
	{
		StructureInfo objInfo = GetStructureInfo(typeName);
		if (objInfo != null)
		{
			// Returns the stored list itself, or null for an unknown type.
			return objInfo.BaseTypes;
		} //end if
		return null;
	}
	internal static string ResolveTypeName(string typeName)
	{
		return StructureLookup.ResolveTypeName(typeName, _dctStructures, _dctStructureNames);
	}
	internal static StructureInfo FindStructure(string typeName)
	{
		return StructureLookup.FindStructure(typeName, _dctStructures, _dctStructureNames);
	}
	/// <summary>
	/// Inserts the construction keyword before calls to registered class or ref types that appear
	/// without it. For example, in "x = Foo(1);" the name's prefix index 4 is past the line's
	/// leading whitespace, so the keyword is inserted before "Foo".
	/// </summary>
	internal static void InsertNewForConstructorCalls(ref string line, bool force)
	{
		if (line.IndexOf('(') == -1 && line.IndexOf('<') == -1)
		{
			return;
		}

		int intStartingBracketIdx, intStartingTemplateIdx, intPrefixIdx, intQualifierEndIdx;
		string strPrefix, strQualifier;
		int intEndingIdx;
		char chrNext;

		//Search the map containing var/type names for type names
		string strName;
		// Only Classic, Ref2003 and RefCLI kinds are scanned, so value types never receive the
		// keyword.
		foreach (string key in _dctStructures.Keys)
		{
			if (_dctStructures[key].Kind == ParameterType.ClassicType || _dctStructures[key].Kind == ParameterType.Ref2003Type || _dctStructures[key].Kind == ParameterType.RefCLIType)
			{
				strName = StringHelpers.GetShortTypeName(key);
				intStartingBracketIdx = - 1;
				while ((intStartingBracketIdx = StringHelpers.IndexOf(line, strName, intStartingBracketIdx + 1, false, true)) > - 1)
				{
					// For a qualified occurrence such as "Ns::Foo(", intPrefixIdx moves back to
					// where the qualifier starts, and the keyword goes before the whole qualified
					// name.
					if (StringHelpers.IsQualified(line, intStartingBracketIdx, out intQualifierEndIdx))
					{
						strQualifier = StringHelpers._g1246(line.Substring(0, intQualifierEndIdx));
						intPrefixIdx = line.LastIndexOf(strQualifier, intQualifierEndIdx);
					}
					else
					{
						intPrefixIdx = intStartingBracketIdx;
					} //end if
					intEndingIdx = intStartingBracketIdx + strName.Length;
					// A name that ends the line cannot be followed by a call, and scanning for
					// this type stops.
					if (intEndingIdx == line.Length)
					{
						break;
					}
					chrNext = StringHelpers.NextNonSpaceChar(line, intEndingIdx);
					if (chrNext == '(' || chrNext == '<')
					{
						//case of class<T>(
						if (chrNext == '<')
						{
							intStartingTemplateIdx = line.IndexOf('<', intEndingIdx);
							int intEndingTemplateIdx = StringHelpers.GetTemplateClosingIndex(line, intStartingTemplateIdx);
							// "Foo<int>(" is accepted. "Foo<int> x" and an unclosed template
							// argument list are skipped.
							if (intEndingTemplateIdx == - 1 || (intEndingTemplateIdx + 1 == line.Length) || (StringHelpers.NextNonSpaceChar(line, intEndingTemplateIdx + 1) != '('))
							{
								continue;
							}
						} //end first if
						// Unless force is set, a name at the first non-space position of the line
						// is left alone, because there intPrefixIdx equals the length of the
						// leading whitespace.
						if (force || intPrefixIdx > (line.Length - line.TrimStart().Length))
						{ //only for constructors
							// When OutputLanguage.Language is 0, the literal "New " is inserted
							// unless the preceding word matches _g1560._g1601 or "AS", ignoring
							// case. Otherwise _g1560._g1601 plus a space is inserted unless
							// exactly that word precedes the name.
							if (OutputLanguage.Language == 0)
							{ //only if not already preceded by the New keyword or an As clause
								strPrefix = StringHelpers._g1246(line.Substring(0, intPrefixIdx));
								if (strPrefix.ToUpper() != _g1560._g1601.ToUpper() && strPrefix.ToUpper() != "AS")
								{
									line = line.Insert(intPrefixIdx, "New ");
									// Advancing by the inserted length keeps the index on the same
									// name, so the next search starts past it instead of finding
									// it again.
									intStartingBracketIdx = intStartingBracketIdx + (_g1560._g1601.Length + 1);
								} //end if
							}
							else if (StringHelpers._g1246(line.Substring(0, intPrefixIdx)) != _g1560._g1601)
							{
								line = line.Insert(intPrefixIdx, _g1560._g1601 + " ");
								intStartingBracketIdx = intStartingBracketIdx + (_g1560._g1601.Length + 1);
							} //end if
						} //end if
					} //end if
				}
			} //end if
		}
	} //end sub
	internal static int GetAttributeCount(string typeName)
	{
		if (_dctAttributeCountCache.ContainsKey(typeName))
		{
			return _dctAttributeCountCache[typeName];
		} //end if
		StructureInfo objInfo = GetStructureInfo(typeName);
		if (objInfo != null)
		{
			int intNAttributes;
			// Entries equal to _g1560._g1636 and _g1560._g1635 are not counted, but _g1635 is
			// subtracted only when _g1636 is present. So [A, _g1636, _g1635] gives 1 and [A,
			// _g1635] gives 2. Unknown types count 0, and every result is cached.
			if (objInfo.Attributes.Contains(_g1560._g1636))
			{
				if (objInfo.Attributes.Contains(_g1560._g1635))
				{
					intNAttributes = objInfo.Attributes.Count - 2;
				}
				else
				{
					intNAttributes = objInfo.Attributes.Count - 1;
				} //end if
			}
			else
			{
				intNAttributes = objInfo.Attributes.Count;
			} //end if
			_dctAttributeCountCache.Add(typeName, intNAttributes);
			return intNAttributes;
		}
		_dctAttributeCountCache.Add(typeName, 0);
		return 0;
	}
	internal static ParameterType GetTypeKind(string typeName)
	{
		if (_dctTypeKindCache.ContainsKey(typeName))
		{
			return _dctTypeKindCache[typeName];
		} 
		// Any name for which GetBasicType returns something other than _g904._g1375 is reported as
		// None.
		if (BasicTypeInfo.GetBasicType(typeName) != _g904._g1375)
		{
			_dctTypeKindCache.Add(typeName, ParameterType.None);
			return ParameterType.None;
		} //end if
		
		switch (typeName)
		{
			// These container names are answered ClassicType without being cached.
			case "ClassicVector" :
			case "ClassicMap" :
			case "ClassicStack" :
			case "ClassicQueue" :
			case "ClassicSet" :
			case "ClassicLinkedList" :
			case "ClassicVectorIterator" :
			case "ClassicMapIterator" :
			case "ClassicStackIterator" :
			case "ClassicQueueIterator" :
			case "ClassicLinkedListIterator" :
			case "ClassicSetIterator" : 
				return ParameterType.ClassicType;
			default: 
				StructureInfo objInfo = GetStructureInfo(typeName);
				if (objInfo != null)
				{
					ParameterType typ = objInfo.Kind;
					_dctTypeKindCache.Add(typeName, typ);
					return typ;
				} break;
		}
		_dctTypeKindCache.Add(typeName, ParameterType.None);
		return ParameterType.None;
	}
	/// <summary>
	/// Applies only to names accepted by IsQualifiedName. It first searches the current structure's
	/// definitions, or those of GlobalsClassName when no structure is current, for a method whose
	/// _g82 equals name and which has exactly one parameter with _g1715 set. It then checks the
	/// definitions stored under name in otherDefinitions for any one-parameter entry with that
	/// flag.
	/// </summary>
	internal static bool HasSingleParameterDefinition(string name, Dictionary<string, List<MethodDetail>> currentDefinitions, KeyedLists<MethodDetail> otherDefinitions)
	{
		if (CodeHelpers.IsQualifiedName(name))
		{ //currently maintained entries
			string currStructure = _g1031.CurrentTypeName;
			if (currStructure.Length == 0)
			{
				currStructure = DeclarationHelpers.GlobalsClassName;
			}
			if (currentDefinitions.ContainsKey(currStructure))
			{
				List<MethodDetail> defsAll = currentDefinitions[currStructure];
				for (int i = 0; i < defsAll.Count; i++)
				{
					if (defsAll[i].Parameters != null && defsAll[i].Parameters.Length == 1 && defsAll[i].Parameters[0]._g1715 && defsAll[i]._g82 == name)
					{
						return true;
					} //end if
				}
			} //end if
			//other files maintained entries
			List<MethodDetail> defsList = otherDefinitions.Get(name);
			if (defsList != null)
			{
				foreach (MethodDetail objInfo in defsList)
				{
					if (objInfo.Parameters != null && objInfo.Parameters.Length == 1 && objInfo.Parameters[0]._g1715)
					{
						return true;
					} //end if
				}
			} //end if
		} //end if
		return false;
	} //end sub
	internal static string GetBaseTypeName(string typeName)
	{
		return StructureLookup.GetBaseTypeName(typeName, _dctStructures, _dctStructureNames);
	}
	/// <summary>
	/// Types that are not registered report all three flags false.
	/// </summary>
	internal static void GetOperatorFlags(string typeName, out bool hasNotOperator, out bool hasDereferenceOperator, out bool hasArrowOperator)
	{
		StructureInfo objInfo = GetStructureInfo(typeName);
		if (objInfo != null)
		{
			hasNotOperator = objInfo.HasNotOperator;
			hasDereferenceOperator = objInfo.HasDereferenceOperator;
			hasArrowOperator = objInfo.HasArrowOperator;
			return;
		} //end if
		hasNotOperator = false;
		hasDereferenceOperator = false;
		hasArrowOperator = false;
	}
	//error is thrown when ! operator is overloaded in struct but not in class, ignore warning
	//-> operator might be overloaded in Ref in which case Object is already out of sync and this
	//hack needs to be applied as well
	internal static void RegisterOperator(string line)
	{
		// Lines containing the whole word _g1560._g1617 are skipped. Otherwise a declared name
		// must start with keyword _g1560._g1604 and equal exactly "operator !", "operator ->" or
		// "operator *".
		if (StringHelpers.IndexOfWord(line, _g1560._g1617, 0, false, true) == - 1)
		{
			string strFunctionName = DeclarationReader.GetDeclaredName(line);
			if (StringHelpers.StartsWithKeyword(strFunctionName, _g1560._g1604, false, true))
			{
				string strCurrStructure = _g1031.CurrentTypeName;
				if (strFunctionName == "operator !" && _dctStructures.ContainsKey(strCurrStructure))
				{
					_dctStructures[strCurrStructure].HasNotOperator = true;
				}
				else if (strFunctionName == "operator ->" && _dctStructures.ContainsKey(strCurrStructure))
				{
					_dctStructures[strCurrStructure].HasArrowOperator = true;
				}
				else if (strFunctionName == "operator *" && _dctStructures.ContainsKey(strCurrStructure))
				{
					int intIdxOfOperator = line.IndexOf("operator *");
					int intStartingBracketIdx = line.IndexOf('(', intIdxOfOperator);
					if (intStartingBracketIdx > - 1)
					{
						string strParams = StringHelpers.GetInnerText(line, intStartingBracketIdx, ArgumentGrouping.Round).Trim();
						// A member operator * with an empty parameter list is the unary
						// dereference form rather than multiplication, so only then is
						// HasDereferenceOperator set.
						if (strParams.Length == 0)
						{
							_dctStructures[strCurrStructure].HasDereferenceOperator = true;
						} //end if
					} //end if
				} //end if
			} //end if
		} //end if
	} //end sub
}
