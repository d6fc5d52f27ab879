/*
 * Builds, by reflection over assemblies, a catalog of type facts, then answers lookups from it and
 * rewrites source lines with it. LoadFrameworkAssemblies and LoadAssembly pass each exported type
 * to AddType. AddType sorts a type into delegate signatures, interface descriptions, enum and
 * structure names, or member counts for non-sealed classes, and it tallies every property and
 * field name by whether its type is a value or a reference type. The query methods match names
 * exactly or by a "." suffix, and the Convert methods change a line in place. Interface queries
 * also walk base interfaces through Conversion.FrameworkData and Conversion.ReferenceData.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;

internal class TypeCatalog {
   /// <summary>
   /// Holds the outcome of one name lookup; the string fields start as empty strings, not null, so
   /// readers can test them without a null check.
   /// </summary>
   internal class LookupResult {
      internal bool Found;
      internal string Name = "";
      internal string TypeName = "";
      internal string Namespace = "";
   }
   /// <summary>
   /// Per-class record for non-sealed classes, keyed in inheritableTypes by full type name. It
   /// counts how many inherited or declared members share each name.
   /// </summary>
   private class InheritableType {
      internal class MemberUsage {
         /// <summary>
         /// Number of properties and methods with this name that AddMember has seen on the type, so
         /// overloads add up: three "Write" overloads give a Count of 3.
         /// </summary>
         internal int Count;
         /// <summary>
         /// Taken from the first member of this name that was seen; later overloads only raise
         /// Count and leave these flags as they are.
         /// </summary>
         internal bool IsVirtual;
         internal bool IsFinal;
         internal MemberUsage(int count, bool isVirtual, bool isFinal) {
            Count = count;
            IsVirtual = isVirtual;
            IsFinal = isFinal;
         }
      }
      /// <summary>
      /// Properties and methods share this dictionary, so a property and a method with the same
      /// name add to a single count.
      /// </summary>
      internal Dictionary<string, MemberUsage> Members = new Dictionary<string, MemberUsage>();
   }
   /// <summary>
   /// One property of a type. TypeName is the property type's text with any generic suffix
   /// stripped, and DeclaringType is the full name of the type being cataloged.
   /// </summary>
   internal struct PropertyEntry {
      internal string Name;
      internal string TypeName;
      internal bool IsStatic;
      internal string DeclaringType;
      internal PropertyEntry(string name, string typeName, bool isStatic, string declaringType) {
         Name = name;
         TypeName = typeName;
         IsStatic = isStatic;
         DeclaringType = declaringType;
      }
   }

   private const int IndexDepth = 2;

   /// <summary>
   /// True from the start of LoadFrameworkAssemblies. While it is set, AddType skips the
   /// first-character name filter, records no parameterized accessors, and reads a readable
   /// property's setter not at all.
   /// </summary>
   private bool loadingFramework;
   /// <summary>
   /// The mscorlib already loaded in this AppDomain, kept so LoadAssembly can reuse it instead of
   /// loading it again; it is cleared once framework loading ends.
   /// </summary>
   private Assembly mscorlibAssembly;
   /// <summary>
   /// Directory of the running mscorlib, ending in the separator, so appending "System.dll" gives a
   /// full path.
   /// </summary>
   private string frameworkDirectory = "";
   private Dictionary<string, InheritableType> inheritableTypes = new Dictionary<string, InheritableType>();
   /// <summary>
   /// Full names of non-primitive value types, queried by IsStructure.
   /// </summary>
   private SearchTermIndex<string> structureNames = new SearchTermIndex<string>(KeyOrder.Reverse, 2);
   private SearchTermIndex<string> enumNames = new SearchTermIndex<string>(KeyOrder.Reverse, 2);
   /// <summary>
   /// Delegate short name mapped to its Invoke parameter list in VB form, e.g. "ByVal sender As
   /// System.Object, ByVal e As System.EventArgs" when the Constants hold those words.
   /// </summary>
   private Dictionary<string, string> delegateSignatures = new Dictionary<string, string>();
   /// <summary>
   /// Keyed by interface full name, with a trailing "`" for generic interfaces, so
   /// "System.Collections.Generic.IList`1" is stored as "System.Collections.Generic.IList`".
   /// </summary>
   private Dictionary<string, TypeRegistry.InterfaceInfo> interfaces = new Dictionary<string, TypeRegistry.InterfaceInfo>();
   /// <summary>
   /// Property or field name mapped to the number of times AddType has seen it with a reference
   /// type. valueMemberNames does the same for value types, primitives and System.String, and one
   /// name can appear in both.
   /// </summary>
   private Dictionary<string, int> referenceMemberNames = new Dictionary<string, int>();
   private Dictionary<string, int> valueMemberNames = new Dictionary<string, int>();
   /// <summary>
   /// Property name mapped to how many parameters its getter takes (or, for setters, the setter's
   /// parameter count including the value). Both are used by ConvertParameterizedAccessors.
   /// </summary>
   private Dictionary<string, int> parameterizedGetters = new Dictionary<string, int>();
   private Dictionary<string, int> parameterizedSetters = new Dictionary<string, int>();
   /// <summary>
   /// Names of properties and fields whose type TypeRegistry.IsIndexableTypeName accepts. Each name
   /// is listed once.
   /// </summary>
   private List<string> indexableMembers = new List<string>();
   /// <summary>
   /// Short type name mapped to its properties by name. Types from different namespaces with the
   /// same short name share one inner dictionary, and the first property entry stored under a name
   /// wins.
   /// </summary>
   private Dictionary<string, Dictionary<string, PropertyEntry>> typeProperties = new Dictionary<string, Dictionary<string, PropertyEntry>>();
   /// <summary>
   /// Static, unlike the other tables, so every TypeCatalog instance reads and writes the same set.
   /// Keys are short type names.
   /// </summary>
   private static Dictionary<string, string> typesWithEqualityOperator = new Dictionary<string, string>();

   internal TypeCatalog() {
   }

   /// <summary>
   /// The delegate types whose name ends in "EventHandler", with their signatures.
   /// </summary>
   internal Dictionary<string, string> EventHandlers {
      // Each match is stored under both its key and the text after its last dot, and both map to
      // the key. The result is rebuilt on every read.
      get {
         Dictionary<string, string> handlers = new Dictionary<string, string>();
         foreach (KeyValuePair<string, string> entry in delegateSignatures) {
            if (entry.Key.EndsWith("EventHandler")) {
               string shortName = entry.Key.Substring(entry.Key.LastIndexOf('.') + 1);
               handlers[entry.Key] = entry.Key;
               handlers[shortName] = entry.Key;
            }
         }
         return handlers;
      }
   }

   /// <summary>
   /// Linear scan; a key matches when it equals the name or ends with "." plus the name.
   /// </summary>
   internal bool IsDelegate(string typeName) {
      foreach (string key in delegateSignatures.Keys) {
         if (key == typeName || key.EndsWith("." + typeName)) {
            return true;
         }
      }
      return false;
   }

   /// <summary>
   /// True when the name was seen as a property or field of either kind in any loaded type.
   /// </summary>
   internal bool HasMember(string memberName) {
      return referenceMemberNames.ContainsKey(memberName) || valueMemberNames.ContainsKey(memberName);
   }

   /// <summary>
   /// 1 for a member of reference type, 2 for one of value type, 0 when unknown.
   /// </summary>
   internal int GetMemberKind(string memberName, string typeName, bool isShared) {
      // A name seen with both kinds counts as a reference member, because the reference table is
      // checked first.
      if (referenceMemberNames.ContainsKey(memberName)) {
         return 1;
      }
      return valueMemberNames.ContainsKey(memberName) ? 2 : 0;
   }

   /// <summary>
   /// found is true exactly when GetMemberKind returns 1 or 2.
   /// </summary>
   internal int GetMethodKind(string memberName, string typeName, bool isShared, out bool found) {
      int kind = GetMemberKind(memberName, typeName, isShared);
      found = kind > 0;
      return kind;
   }

   internal Dictionary<string, string> DelegateSignatures {
      get {
         return delegateSignatures;
      }
   }

   internal Dictionary<string, Dictionary<string, PropertyEntry>> TypeProperties {
      get {
         return typeProperties;
      }
   }

   /// <summary>
   /// Needs the exact full name; FindMemberCount also accepts a short name.
   /// </summary>
   internal bool IsInheritableType(string typeName) {
      return inheritableTypes.ContainsKey(typeName);
   }

   /// <summary>
   /// Returns the tally of members with this name on the exact type. It returns 0 when the type or
   /// member is absent, and also when the member is final and includeFinal is false.
   /// </summary>
   internal int GetMemberCount(string typeName, string memberName, bool includeFinal) {
      if (inheritableTypes.ContainsKey(typeName) && inheritableTypes[typeName].Members.ContainsKey(memberName)) {
         if (includeFinal || ! inheritableTypes[typeName].Members[memberName].IsFinal) {
            return inheritableTypes[typeName].Members[memberName].Count;
         }
      }
      return 0;
   }

   /// <summary>
   /// Scans every inheritable type and uses the first key in enumeration order that holds the
   /// member. Because &amp;&amp; binds tighter than ||, an exact key match skips the
   /// LanguageRules.MatchesLanguageCase check, and only a "." suffix match must pass it. isVirtual
   /// comes from the matched member's flags, and it is false when nothing matches.
   /// </summary>
   internal int FindMemberCount(string typeName, string memberName, bool includeFinal, out bool isVirtual) {
      foreach (string key in inheritableTypes.Keys) {
         if (key == typeName || key.EndsWith ("." + typeName) && LanguageRules.MatchesLanguageCase (key)) {
            if (inheritableTypes[key].Members.ContainsKey(memberName)) {
               if (includeFinal || ! inheritableTypes[key].Members[memberName].IsFinal) {
                  isVirtual = inheritableTypes[key].Members[memberName].IsVirtual;
                  return inheritableTypes[key].Members[memberName].Count;
               }
            }
         }
      }
      isVirtual = false;
      return 0;
   }

   /// <summary>
   /// Ignores names already present, so a type seen twice keeps its earlier member counts.
   /// </summary>
   private void AddInheritableType(string typeName) {
      if (! inheritableTypes.ContainsKey(typeName)) {
         inheritableTypes.Add (typeName, new InheritableType());
      }
   }

   /// <summary>
   /// Rewrites calls to accessor methods of parameterized properties in property form. For a getter
   /// recorded with one parameter, "x.get_Foo(1)" becomes "x.Foo(1)". For a setter recorded with
   /// two parameters, "x.set_Foo(a, b)" becomes "x.Foo(a) = b". The argument count must match the
   /// recorded count, and empty brackets leave the call unchanged.
   /// </summary>
   internal void ConvertParameterizedAccessors(ref string line) {
      foreach (string getterName in parameterizedGetters.Keys) {
         int getterPosition = -1;
         // The next search starts one past the last hit, so every occurrence of this getter in the
         // line is tried, and a mismatched call is simply passed over.
         while ((getterPosition = strings_CS.IndexOfCode (line, ".get_" + getterName, getterPosition + 1)) > -1) {
            int parameterCount = parameterizedGetters[getterName];
            int openPosition = strings_CS.IndexOfCode (line, "(", getterPosition);
            if (openPosition > -1) {
               string contents = strings_CS.GetBracketContents (line, openPosition, strings_CS.inputType.Round);
               if (contents.Length > 0) {
                  if (strings_CS.SplitTopLevel (contents, ',').Length == parameterCount) {
                     // getterPosition points at the dot, so removing 4 characters from the next
                     // position removes "get_". The "(" position is found before this removal and
                     // is not used afterwards.
                     line = line.Remove (getterPosition + 1, 4);
                  }
               }
            }
         }
      }
      foreach (string setterName in parameterizedSetters.Keys) {
         // Only the first occurrence of each setter name in the line is considered.
         int setterPosition = strings_CS.IndexOfCode (line, ".set_" + setterName, 0);
         if (setterPosition > -1) {
            int openPosition = strings_CS.IndexOfCode (line, "(", setterPosition);
            if (openPosition > -1) {
               int closePosition = strings_CS.FindClosingBracket (line, openPosition, strings_CS.inputType.Round);
               // The call's closing bracket must be the line's last character, so only a setter
               // call that ends the line is turned into an assignment.
               if ((closePosition == line.Length - 1)) {
                  int parameterCount = parameterizedSetters[setterName];
                  string contents = strings_CS.GetBracketContents (line, openPosition, strings_CS.inputType.Round);
                  if (contents.Length > 0) {
                     string[] arguments = strings_CS.SplitTopLevel (contents, ',');
                     if (arguments.Length == parameterCount) {
                        string indexText = "(";
                        // Every argument but the last is an index; the last is the value being
                        // assigned.
                        for (int i = 0; i < arguments.Length - 1; i++) {
                           if (i > 0) {
                              indexText += ", ";
                           }
                           indexText += arguments[i].Trim();
                        }
                        indexText += ")";
                        string valueText = arguments[arguments.Length - 1].Trim();
                        // Replaces the bracketed span, contents plus both brackets, with "(index)
                        // = value". This runs before "set_" is removed so that openPosition still
                        // points at the "(".
                        strings_CS.ReplaceRange (ref line, openPosition, contents.Length + 2, indexText + " = " + valueText);
                        // setterPosition is before the edited span, so it is still valid; removing
                        // 4 characters after the dot removes "set_".
                        line = line.Remove (setterPosition + 1, 4);
                     }
                  }
               }
            }
         }
      }
   }

   /// <summary>
   /// Precondition: typeName is already in inheritableTypes, because the indexer throws otherwise.
   /// AddType makes sure of this by calling AddInheritableType first.
   /// </summary>
   private void AddMember(string typeName, string memberName, bool isVirtual, bool isFinal) {
      if (! inheritableTypes[typeName].Members.ContainsKey(memberName)) {
         inheritableTypes[typeName].Members.Add (memberName, new InheritableType.MemberUsage(1, isVirtual, isFinal));
      } else {
         inheritableTypes[typeName].Members[memberName].Count++;
      }
   }

   /// <summary>
   /// An exact full-name hit is enough. A short name such as "Point" also matches an entry ending
   /// in ".Point", but only when TypeRegistry.IsMissingType accepts the name.
   /// </summary>
   internal bool IsStructure(string typeName) {
      if (structureNames.Contains (typeName)) {
         return true;
      }
      if (structureNames.ContainsEndingWith ("." + typeName, new StringEndingWithFunction(strings_CS.IsEndingWith))) {
         if (TypeRegistry.IsMissingType (typeName)) {
            return true;
         }
      }
      return false;
   }

   /// <summary>
   /// Same two-step test as IsStructure, applied to the enum names.
   /// </summary>
   internal bool IsEnum(string typeName) {
      if (enumNames.Contains (typeName)) {
         return true;
      }
      if (enumNames.ContainsEndingWith ("." + typeName, new StringEndingWithFunction(strings_CS.IsEndingWith))) {
         if (TypeRegistry.IsMissingType (typeName)) {
            return true;
         }
      }
      return false;
   }

   /// <summary>
   /// Returns the members of the first matching key that is stored, or null when no key matches.
   /// </summary>
   internal Dictionary<string, TypeRegistry.InterfaceInfo.InterfaceMember> GetInterfaceMembers(string interfaceName) {
      List<string> keys = FindInterfaceKeys (interfaceName);
      foreach (string key in keys) {
         if (key.Length > 0 && interfaces.ContainsKey(key)) {
            return interfaces[key].Members;
         }
      }
      return null;
   }

   /// <summary>
   /// Looks up the member under its name, parameter count, concatenated parameter type names and
   /// return type joined into one key, e.g. "CopyTo2Array`Int32Void". If this interface lacks it,
   /// each base interface is asked in both catalogs with skipSelf true, and a base whose name
   /// equals the requested interface is passed over. declaringInterface names the interface that
   /// holds the member, and it is "" on failure.
   /// </summary>
   internal bool InterfaceHasMember(string interfaceName, string memberName, int parameterCount, string parameterTypes, string returnType, out string declaringInterface, bool skipSelf) {
      List<string> keys = FindInterfaceKeys (interfaceName);
      foreach (string key in keys) {
         if (key.Length > 0 && interfaces.ContainsKey(key)) {
            // Properties are stored with count 0 and empty parameter types, so a property is found
            // when the caller passes 0 and "".
            if (interfaces[key].Members.ContainsKey(memberName + parameterCount.ToString() + parameterTypes + returnType)) {
               declaringInterface = key;
               return true;
            }
            foreach (string baseInterface in interfaces[key].BaseInterfaces) {
               if (! skipSelf || interfaceName != baseInterface) {
                  // The recursive call fills declaringInterface itself when it succeeds; the
                  // framework catalog is tried before the reference catalog.
                  if (Conversion.FrameworkData.InterfaceHasMember (baseInterface, memberName, parameterCount, parameterTypes, returnType, out declaringInterface, true) || Conversion.ReferenceData.InterfaceHasMember (baseInterface, memberName, parameterCount, parameterTypes, returnType, out declaringInterface, true)) {
                     return true;
                  }
               }
            }
         }
      }
      declaringInterface = "";
      return false;
   }

   /// <summary>
   /// Same search as InterfaceHasMember, but it looks in each interface's event names only.
   /// </summary>
   internal bool InterfaceHasEvent(string interfaceName, string eventName, out string declaringInterface, bool skipSelf) {
      List<string> keys = FindInterfaceKeys (interfaceName);
      foreach (string key in keys) {
         if (key.Length > 0 && interfaces.ContainsKey(key)) {
            if (interfaces[key].Events.ContainsKey(eventName)) {
               declaringInterface = key;
               return true;
            }
            foreach (string baseInterface in interfaces[key].BaseInterfaces) {
               if (! skipSelf || interfaceName != baseInterface) {
                  if (Conversion.FrameworkData.InterfaceHasEvent (baseInterface, eventName, out declaringInterface, true) || Conversion.ReferenceData.InterfaceHasEvent (baseInterface, eventName, out declaringInterface, true)) {
                     return true;
                  }
               }
            }
         }
      }
      declaringInterface = "";
      return false;
   }

   /// <summary>
   /// Collects every key equal to the name, plus every key ending in "." plus the name that passes
   /// LanguageRules.MatchesLanguageCase. A short name can therefore match several namespaces, and
   /// callers try them in dictionary order.
   /// </summary>
   private List<string> FindInterfaceKeys(string interfaceName) {
      List<string> keys = new List<string>();
      foreach (string key in interfaces.Keys) {
         if (key == interfaceName) {
            keys.Add (key);
         } else if (key.EndsWith ("." + interfaceName) && LanguageRules.MatchesLanguageCase (key)) {
            keys.Add (key);
         }
      }
      return keys;
   }

   /// <summary>
   /// Calls TextHelper.ConvertComparisonsToIs for each name ever seen as a reference-typed member
   /// and never as a value-typed one; names seen with both kinds are left alone.
   /// </summary>
   internal void ConvertReferenceMembers(ref string line) {
      foreach (string memberName in referenceMemberNames.Keys) {
         if (! valueMemberNames.ContainsKey(memberName)) {
            TextHelper.ConvertComparisonsToIs (ref line, memberName, true, true, false, false, "");
         }
      }
   }

   /// <summary>
   /// Runs LineConverter.ConvertIndexerAccess once for each indexable member name, in the order the
   /// names were recorded.
   /// </summary>
   internal void ConvertIndexableMembers(ref string line) {
      foreach (string memberName in indexableMembers) {
         LineConverter.ConvertIndexerAccess (ref line, memberName);
      }
   }

   /// <summary>
   /// True only for names seen solely with value types, strings included; names also seen with
   /// reference types give false.
   /// </summary>
   internal bool IsValueOnlyMember(string memberName) {
      if (valueMemberNames.ContainsKey(memberName)) {
         if (referenceMemberNames.ContainsKey(memberName)) {
            return false;
         }
         return true;
      }
      return false;
   }

   /// <summary>
   /// Same match rule as IsDelegate, but it checks interface keys; a generic interface's key ends
   /// in "`", so its plain name matches neither test.
   /// </summary>
   internal bool IsKnownInterface(string interfaceName) {
      foreach (string key in interfaces.Keys) {
         if (key == interfaceName || key.EndsWith("." + interfaceName)) {            
            return true;
         }
      }
      return false;
   }

   /// <summary>
   /// Reflection-only loads do not pull in dependencies by themselves; this handler loads each
   /// requested dependency reflection-only by its display name.
   /// </summary>
   private static Assembly OnReflectionOnlyAssemblyResolve(object sender, ResolveEventArgs args) {
      return Assembly.ReflectionOnlyLoad(args.Name);
   }

   internal void LoadFrameworkAssemblies() {
      loadingFramework = true;
      AppDomain.CurrentDomain.ReflectionOnlyAssemblyResolve += new ResolveEventHandler(OnReflectionOnlyAssemblyResolve);
      // Finds the running mscorlib to learn the framework directory. If no loaded assembly's
      // location ends in "mscorlib.dll", frameworkDirectory stays empty, and LoadAssembly then
      // skips its framework branch.
      foreach (Assembly assembly in AppDomain.CurrentDomain.GetAssemblies()) {
         if (assembly.Location.EndsWith("mscorlib.dll")) {
            frameworkDirectory = assembly.Location.Substring(0, assembly.Location.Length - "mscorlib.dll".Length);
            mscorlibAssembly = assembly;
            break;
         }
      }
      // Each LoadAssembly call swallows its own failures, so an assembly that is missing does not
      // stop the rest of the list.
      try {
         LoadAssembly ("mscorlib", false);
         LoadAssembly ("System", false);
         LoadAssembly ("System.Configuration", false);
         LoadAssembly ("System.Configuration.Install", false);
         LoadAssembly ("System.Data", false);
         LoadAssembly ("System.Data.SqlXml", false);
         LoadAssembly ("System.Design", false);
         LoadAssembly ("System.DirectoryServices", false);
         LoadAssembly ("System.Drawing", false);
         LoadAssembly ("System.Drawing.Design", false);
         LoadAssembly ("System.EnterpriseServices", false);
         LoadAssembly ("System.Management", false);
         LoadAssembly ("System.Messaging", false);
         LoadAssembly ("System.Runtime.Remoting", false);
         LoadAssembly ("System.Runtime.Serialization.Formatters.Soap", false);
         LoadAssembly ("System.Security", false);
         LoadAssembly ("System.ServiceProcess", false);
         LoadAssembly ("System.Transactions", false);
         LoadAssembly ("System.Web", false);
         LoadAssembly ("System.Web.Mobile", false);
         LoadAssembly ("System.Web.RegularExpressions", false);
         LoadAssembly ("System.Web.Services", false);
         LoadAssembly ("System.Windows.Forms", false);
         LoadAssembly ("System.Xml", false);
         // Further framework assemblies are read only when TypeRegistry.TargetsNet35 is set.
         if (TypeRegistry.TargetsNet35) {
            LoadAssembly ("WindowsBase", false);
            LoadAssembly ("PresentationCore", false);
            LoadAssembly ("PresentationFramework", false);
            LoadAssembly ("System.AddIn", false);
            LoadAssembly ("System.AddIn.Contract", false);
            LoadAssembly ("System.ComponentModel.DataAnnotations", false);
            LoadAssembly ("System.Core", false);
            LoadAssembly ("System.Data.DataSetExtensions", false);
            LoadAssembly ("System.Data.Entity", false);
            LoadAssembly ("System.Data.Entity.Design", false);
            LoadAssembly ("System.Data.Linq", false);
            LoadAssembly ("System.Data.Services", false);
            LoadAssembly ("System.Data.Services.Client", false);
            LoadAssembly ("System.Data.Services.Design", false);
            LoadAssembly ("System.IdentityModel", false);
            LoadAssembly ("System.IdentityModel.Selectors", false);
            LoadAssembly ("System.IO.Log", false);
            LoadAssembly ("System.Management.Instrumentation", false);
            LoadAssembly ("System.Net", false);
            LoadAssembly ("System.Printing", false);
            LoadAssembly ("System.Runtime.Serialization", false);
            LoadAssembly ("System.ServiceModel", false);
            LoadAssembly ("System.ServiceModel.Web", false);
            LoadAssembly ("System.Speech", false);
            LoadAssembly ("System.Web.Abstractions", false);
            LoadAssembly ("System.Web.DynamicData", false);
            LoadAssembly ("System.Web.DynamicData.Design", false);
            LoadAssembly ("System.Web.Entity", false);
            LoadAssembly ("System.Web.Entity.Design", false);
            LoadAssembly ("System.Web.Extensions", false);
            LoadAssembly ("System.Web.Extensions.Design", false);
            LoadAssembly ("System.Web.Routing", false);
            LoadAssembly ("System.Windows.Presentation", false);
            LoadAssembly ("System.Workflow.Activities", false);
            LoadAssembly ("System.Workflow.ComponentModel", false);
            LoadAssembly ("System.Workflow.Runtime", false);
            LoadAssembly ("System.WorkflowServices", false);
            LoadAssembly ("System.Xml.Linq", false);
         }
      } finally {
         // Runs even if loading throws. From now on LoadAssembly skips the framework-directory
         // branch, and the cached mscorlib reference is released.
         TypeRegistry.FrameworkLoaded = true;
         mscorlibAssembly = null;
      }
   }

   /// <summary>
   /// Chooses how to load by the form of the name: a fully qualified name goes to Assembly.Load.
   /// During framework loading, a name is reused as mscorlib or read from the framework directory.
   /// A name with a slash or backslash is treated as a file path. Any other name goes to
   /// LoadWithPartialName. It returns false if no assembly results or if anything throws, and true
   /// once every exported type has been added.
   /// </summary>
   internal bool LoadAssembly(string assemblyName, bool isProjectReference) {
      try {
         Assembly assembly = null;
         if (TypeRegistry.IsFullyQualifiedAssemblyName (assemblyName)) {
            assembly = Assembly.Load(assemblyName);
         } else if (frameworkDirectory.Length > 0 && ! TypeRegistry.FrameworkLoaded) {
            if (assemblyName == "mscorlib" && (mscorlibAssembly != null)) {
               assembly = mscorlibAssembly;
            } else {
               // Reads the file's identity first, then loads it reflection-only by that full name.
               // The result is only inspected, and the assembly's code is not run.
               string path = frameworkDirectory + assemblyName + ".dll";
               if (File.Exists(path)) {
                  try {
                     AssemblyName name = AssemblyName.GetAssemblyName(path);
                     if (name != null) {
                        assembly = Assembly.ReflectionOnlyLoad(name.FullName);
                     }
                  } catch {
                  }
               }
               // Also reached when the file is absent or the reflection-only load threw.
               if (assembly == null) {
                  assembly = Assembly.LoadWithPartialName(assemblyName);
               }
            }
         } else if (assemblyName.IndexOf ("\\") > -1 || assemblyName.IndexOf ("/") > -1) {
            assembly = Assembly.LoadFrom(assemblyName);
         } else {
            assembly = Assembly.LoadWithPartialName(assemblyName);
         }
         if (assembly == null) {
            return false;
         }
         // GetExportedTypes returns only types visible outside the assembly.
         foreach (Type type in assembly.GetExportedTypes()) {
            AddType (type, isProjectReference);
            foreach (Type nestedType in type.GetNestedTypes(BindingFlags.Instance | BindingFlags.Public | BindingFlags.NonPublic)) {
               // Private and internal nested types are skipped, and public ones are already in the exported list.
               if (! nestedType.IsNestedPublic && ! nestedType.IsNestedPrivate && ! nestedType.IsNestedAssembly) {
                  AddType (nestedType, isProjectReference);
               }
            }
         }
      } catch {
         return false;
      }
      return true;
   }

   /// <summary>
   /// Returns the name with its generic arity removed: "List`1" becomes "List", and null gives "".
   /// A "+" after the tick marks a type nested in a generic type, such as
   /// "Dictionary`2+KeyCollection"; for that it returns "", and AddType treats an empty full name
   /// as a reason to skip the type.
   /// </summary>
   private string StripGenericSuffix(string name) {
      if (name == null) {
         return "";
      }
      int tickPosition = name.IndexOf("`");
      if (tickPosition > -1) {
         if (name.Substring (tickPosition).IndexOf ("+") > -1) {
            return "";
         }
         return name.Substring (0, tickPosition).Trim();
      }
      return name;
   }

   /// <summary>
   /// True when the first character's code is above 122; an empty name gives false.
   /// </summary>
   private bool IsObfuscatedName(string name) {
      if (name.Length > 0 && Convert.ToInt32 (name[0]) > 122) {
         return true;
      }
      return false;
   }

   private void AddType(Type type, bool isProjectReference) {
      if (! loadingFramework && IsObfuscatedName (type.Name)) {
         return;
      }
      string typeName, fullName;
      bool isGeneric = type.IsGenericType;
      if (isGeneric) {
         typeName = StripGenericSuffix(type.Name);
         fullName = StripGenericSuffix(type.FullName);
         // A nested type of a generic type loses its whole full name in StripGenericSuffix and is
         // left out.
         if (fullName.Length == 0) {
            return;
         }
      } else {
         typeName = type.Name;
         fullName = type.FullName;
      }
      string baseTypeName;
      if (type.BaseType != null) {
         if (type.BaseType.IsGenericType) {
            baseTypeName = StripGenericSuffix(type.BaseType.Name);
         } else {
            baseTypeName = type.BaseType.Name;
         }
      } else {
         baseTypeName = "";
      }
      // FlattenHierarchy with both Static and Instance lists static members from base types too,
      // so a type's table and the tallies include what it inherits.
      foreach (PropertyInfo property in type.GetProperties(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy)) {
         // "Item" and "ItemOf" are skipped and so never enter the member tables.
         if (property.Name == "Item") {
            continue;
         }
         if (property.Name == "ItemOf") {
            continue;
         }
         if (! loadingFramework && IsObfuscatedName (property.Name)) {
            continue;
         }
         bool isStatic = false;
         bool readable = false;
         if (property.CanRead) {
            // A getter that is private or internal, or cannot be fetched, drops the whole
            // property, even if its setter is public.
            MethodInfo getter = property.GetGetMethod(true);
            if (getter == null) {
               continue;
            }
            if (getter.IsAssembly || getter.IsPrivate) {
               continue;
            }
            isStatic = getter.IsStatic;
            readable = true;
            // Parameterized getters are recorded only for non-project-reference assemblies loaded
            // after framework loading. The first parameter count seen for a name is kept.
            if (! loadingFramework && ! isProjectReference) {
               ParameterInfo[] getterParameters = getter.GetParameters();
               if (getterParameters != null) {
                  if (getterParameters.Length > 0) {
                     if (! parameterizedGetters.ContainsKey(property.Name)) {
                        parameterizedGetters.Add(property.Name, getterParameters.Length);
                     }
                  }
               }
            }
         }
         if (property.CanWrite) {
            // While framework loading, a readable property's setter is never examined. Otherwise a
            // hidden setter drops the property, and the setter's IsStatic replaces the getter's.
            if (! readable || ! loadingFramework) {
               MethodInfo setter = property.GetSetMethod(true);
               if (setter == null) {
                  continue;
               }
               if (setter.IsAssembly || setter.IsPrivate) {
                  continue;
               }
               isStatic = setter.IsStatic;
               if (! loadingFramework && ! isProjectReference) {
                  ParameterInfo[] setterParameters = setter.GetParameters();
                  if (setterParameters != null) {
                     // A plain setter takes one parameter, the value, so more than one means the
                     // property is indexed. An indexer with one index records 2.
                     if (setterParameters.Length > 1) {
                        if (! parameterizedSetters.ContainsKey(property.Name)) {
                           parameterizedSetters.Add(property.Name, setterParameters.Length);
                        }
                     }
                  }
               }
            }
         }
         if (! typeProperties.ContainsKey(typeName)) {
            typeProperties.Add (typeName, new Dictionary<string, PropertyEntry>());
         }
         if (! typeProperties[typeName].ContainsKey(property.Name)) {
            typeProperties[typeName].Add (property.Name, new PropertyEntry(property.Name, property.PropertyType.IsGenericType ? StripGenericSuffix(property.PropertyType.ToString()) : property.PropertyType.ToString(), isStatic, fullName));
         }
         // Strings are grouped with value types, so string members count as value members for
         // every query that uses this table.
         if (property.PropertyType.IsValueType || property.PropertyType.IsPrimitive || property.PropertyType.ToString() == "System.String") {
            if (valueMemberNames.ContainsKey(property.Name)) {
               valueMemberNames[property.Name]++;
            } else {
               valueMemberNames.Add (property.Name, 1);
            }
         } else if (referenceMemberNames.ContainsKey(property.Name)) {
            referenceMemberNames[property.Name]++;
         } else {
            referenceMemberNames.Add (property.Name, 1);
         }
         if (property.PropertyType.FullName != null) {
            if (TypeRegistry.IsIndexableTypeName (property.PropertyType.FullName) && ! indexableMembers.Contains(property.Name)) {
               indexableMembers.Add (property.Name);
            }
         }
      }
      // Fields take the same value and reference tally as properties, but there is no name
      // exclusion and no accessor check beyond private or internal.
      foreach (FieldInfo field in type.GetFields(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy)) {
         if (field.IsPrivate || field.IsAssembly) {
            continue;
         }
         if (! loadingFramework && IsObfuscatedName (field.Name)) {
            continue;
         }
         if (field.FieldType.IsValueType || field.FieldType.IsPrimitive || field.FieldType.ToString() == "System.String") {
            if (valueMemberNames.ContainsKey(field.Name)) {
               valueMemberNames[field.Name]++;
            } else {
               valueMemberNames.Add (field.Name, 1);
            }
         } else if (referenceMemberNames.ContainsKey(field.Name)) {
            referenceMemberNames[field.Name]++;
         } else {
            referenceMemberNames.Add (field.Name, 1);
         }
         if (field.FieldType.FullName != null) {
            if (TypeRegistry.IsIndexableTypeName (field.FieldType.FullName) && ! indexableMembers.Contains(field.Name)) {
               indexableMembers.Add (field.Name);
            }
         }
      }
      // Delegates are known by a MulticastDelegate base type, or by being the type named Delegate
      // itself.
      if (baseTypeName == "MulticastDelegate" || typeName == "Delegate") {
         string signature = "";
         MethodInfo invoke = type.GetMethod("Invoke");
         if (invoke != null) {
            ParameterInfo[] parameters = invoke.GetParameters();
            if (parameters != null) {
               bool hasParameters = false;
               foreach (ParameterInfo parameter in parameters) {
                  string parameterTypeName;
                  if (parameter.ParameterType.IsGenericType) {
                     // FullName is null for generic parameters and open constructed types, so the
                     // short name is used then.
                     parameterTypeName = StripGenericSuffix(parameter.ParameterType.FullName == null ? parameter.ParameterType.Name : parameter.ParameterType.FullName);
                  } else {
                     parameterTypeName = parameter.ParameterType.FullName == null ? parameter.ParameterType.Name : parameter.ParameterType.FullName;
                  }
                  string parameterText;
                  // Reflection marks by-reference parameter types with a trailing "&"; it is
                  // dropped, and the parameter is written ByRef instead of ByVal.
                  if (parameterTypeName.EndsWith ("&")) {
                     parameterText = Constants.ByRef + " " + parameter.Name + " " + Constants.VbAs + " " + parameterTypeName.TrimEnd (new char[] {'&'});
                  } else {
                     parameterText = Constants.ByVal + " " + parameter.Name + " " + Constants.VbAs + " " + parameterTypeName;
                  }
                  if (hasParameters) {
                     signature += ", " + parameterText;
                  } else {
                     signature += parameterText;
                     hasParameters = true;
                  }
               }
            }
         }
         // Keyed by short name, so a later delegate with the same short name from another
         // namespace keeps the first signature.
         if (! delegateSignatures.ContainsKey(typeName)) {
            delegateSignatures.Add (typeName, signature);
         }
      } else if (type.IsInterface) {
         string genericSuffix;
         if (isGeneric) {
            genericSuffix = "`";
         } else {
            genericSuffix = "";
         }
         // An interface already stored under this key is not rebuilt, so the first assembly that
         // defines it wins.
         if (! interfaces.ContainsKey(fullName + genericSuffix)) {
            // GetInterfaces returns every inherited interface, not only the direct ones, so all of
            // them become base names.
            Type[] baseInterfaces = type.GetInterfaces();
            List<string> baseNames = new List<string>();
            for (int i = 0; i < baseInterfaces.Length; i++) {
               string interfaceName;
               if (baseInterfaces[i].FullName == null) {
                  interfaceName = baseInterfaces[i].Name;
               } else {
                  interfaceName = baseInterfaces[i].FullName;
               }
               string strippedName, interfaceSuffix;
               if (baseInterfaces[i].IsGenericType) {
                  strippedName = StripGenericSuffix(interfaceName);
               } else {
                  strippedName = interfaceName;
               }
               if (strippedName != interfaceName) {
                  interfaceSuffix = "`";
               } else {
                  interfaceSuffix = "";
               }
               // Keeps the interface from being listed as a base of itself.
               if (strippedName + interfaceSuffix != typeName + genericSuffix) {
                  baseNames.Add (strippedName + interfaceSuffix);
               }
            }
            TypeRegistry.InterfaceInfo info = new TypeRegistry.InterfaceInfo(typeName + genericSuffix, baseNames);
            EventInfo[] events = type.GetEvents(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy);
            for (int i = 0; i < events.Length; i++) {
               info.AddEvent (events[i].Name);
            }
            MethodInfo[] methods = type.GetMethods(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy);
            for (int i = 0; i < methods.Length; i++) {
               if (! methods[i].IsPrivate && ! methods[i].IsAssembly) {
                  int parameterCount;
                  string parameterTypes = "";
                  string parameterList = "";
                  string parameterNames = "";
                  ParameterInfo[] parameters = methods[i].GetParameters();
                  if (parameters == null) {
                     parameterCount = 0;
                  } else {
                     parameterCount = parameters.Length;
                     for (int j = 0; j < parameters.Length; j++) {
                        // Parameter type names are short names without "&", with the generic arity
                        // replaced by a bare "`": "IEnumerable`1" becomes "IEnumerable`". They are
                        // joined with no separator, so (String, Int32) gives "StringInt32".
                        string parameterTypeName = parameters[j].ParameterType.Name.TrimEnd (new char[] {'&'});
                        int tickPosition = parameterTypeName.IndexOf("`");
                        if (tickPosition > -1) {
                           if (tickPosition != parameterTypeName.Length - 1) {
                              parameterTypeName = parameterTypeName.Substring(0, tickPosition).Trim() + "`";
                           }
                        }
                        parameterTypes += parameterTypeName;
                        if (j > 0) {
                           parameterList += ", ";
                           parameterNames += ", ";
                        }
                        parameterNames += parameters[j].Name;
                        if (parameters[j].ParameterType.IsByRef) {
                           parameterList += Constants.ByRef;
                        } else {
                           parameterList += Constants.ByVal;
                        }
                        parameterList += " " + parameters[j].Name + " " + Constants.VbAs + " " + parameterTypeName;
                     }
                  }
                  string returnTypeName = methods[i].ReturnType.Name;
                  int returnTickPosition = returnTypeName.IndexOf("`");
                  if (returnTickPosition > -1) {
                     if (returnTickPosition != returnTypeName.Length - 1) {
                        returnTypeName = returnTypeName.Substring(0, returnTickPosition).Trim() + "`";
                     }
                  }
                  // Methods are added with the property flag and both access flags false. This key
                  // layout is the one InterfaceHasMember must reproduce.
                  info.AddMember (methods[i].Name, parameterCount, parameterTypes, returnTypeName, parameterList, parameterNames, false, false, false);
               }
            }
            PropertyInfo[] properties = type.GetProperties(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy);
            for (int i = 0; i < properties.Length; i++) {
               // Properties are added with count 0 and empty parameter text, with the property
               // flag true and their CanRead and CanWrite.
               info.AddMember (properties[i].Name, 0, "", properties[i].PropertyType.Name, "", "", true, properties[i].CanRead, properties[i].CanWrite);
            }
            interfaces.Add (fullName + genericSuffix, info);
         }
      } else if (type.IsEnum) {
         // Enums and structures are indexed by full name, with the full name as the value too.
         enumNames.Add (fullName, fullName);
      } else if (type.IsValueType && ! type.IsPrimitive) {
         structureNames.Add (fullName, fullName);
      } else if (type.IsClass) {
         // Only non-sealed classes get member tallies. For a property, the flags come from the
         // getter, or from the setter when the property cannot be read.
         if ((! type.IsSealed)) {
            AddInheritableType (fullName);
            foreach (PropertyInfo property in type.GetProperties(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy)) {
               if (! loadingFramework && IsObfuscatedName (property.Name)) {
                  continue;
               }
               bool isVirtual = false;
               bool isFinal = false;
               if (property.CanRead) {
                  MethodInfo getter = property.GetGetMethod(true);
                  if (getter != null) {
                     isVirtual = getter.IsVirtual;
                     isFinal = getter.IsFinal;
                  }
               } else {
                  if (property.CanWrite) {
                     MethodInfo setter = property.GetSetMethod(true);
                     if (setter != null) {
                        isVirtual = setter.IsVirtual;
                        isFinal = setter.IsFinal;
                     }
                  }
               }
               AddMember (fullName, property.Name, isVirtual, isFinal);
            }
         }
         // Sealed classes still have their methods scanned, because only then can an op_Equality
         // operator be recorded for them.
         foreach (MethodInfo method in type.GetMethods(BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.FlattenHierarchy)) {
            if (method.IsPrivate || method.IsAssembly) {
               continue;
            }
            if (method.IsConstructor) {
               continue;
            }
            if (! loadingFramework && IsObfuscatedName (method.Name)) {
               continue;
            }
            if (method.IsSpecialName) {
               // Other special-name methods, such as property accessors and other operators, are
               // neither tallied nor recorded.
               if (method.Name == "op_Equality") {
                  if (! typesWithEqualityOperator.ContainsKey(typeName)) {
                     typesWithEqualityOperator.Add (typeName, typeName);
                  }
               }
            } else {
               if (! type.IsSealed) {
                  // Properties and methods of a non-sealed class both feed AddMember, so a name
                  // used by both adds to one count.
                  AddMember (fullName, method.Name, method.IsVirtual, method.IsFinal);
               }
            }
         }
      }
   }

   /// <summary>
   /// Keys are short type names taken from op_Equality methods in classes, and the table is shared
   /// by all instances.
   /// </summary>
   internal bool HasEqualityOperator(string typeName) {
      return typesWithEqualityOperator.ContainsKey(typeName);
   }
}
