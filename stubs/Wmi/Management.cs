// Stand-in for WMI (System.Management): there is no WMI service here. The scope, searcher and
// objects below carry what a "SELECT * FROM <class>" query asks for; the instances of the Win32_
// classes come from what this machine shows in /proc and /sys (Win32Provider.cs), and a class it
// shows nothing of has no instances.
using System.Collections;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace System.Management
{
  public class ManagementException : Exception
  {
    /// <summary>
    /// Only the message is kept; the real exception also carries an ErrorCode.
    /// </summary>
    public ManagementException(string message) : base(message) { }
  }

  public class ManagementScope
  {
    private readonly string path;
    public ManagementScope(string path) { this.path = path; }
    internal bool IsConnected { get; private set; }

    public void Connect()
    {
      // Only the local machine's root\cimv2 namespace is served.
      if (!Regex.IsMatch(path, @"^(\\\\(\.|localhost)\\)?root\\cimv2$", RegexOptions.IgnoreCase))
        throw new ManagementException("Invalid namespace " + path);
      IsConnected = true;
    }
  }

  public class ObjectQuery
  {
    public ObjectQuery(string queryString) { QueryString = queryString; }
    public string QueryString { get; private set; }
  }

  public class ManagementObjectSearcher : IDisposable
  {
    private readonly ManagementScope scope;
    private readonly ObjectQuery query;

    public ManagementObjectSearcher(ManagementScope scope, ObjectQuery query)
    { this.scope = scope; this.query = query; }

    public ManagementObjectCollection Get()
    {
      if (!scope.IsConnected) scope.Connect();
      // Only the bare SELECT * FROM form is accepted; WQL property lists and WHERE clauses, which
      // real WMI takes, throw here.
      Match m = Regex.Match(query.QueryString, @"^\s*SELECT\s+\*\s+FROM\s+(\w+)\s*$", RegexOptions.IgnoreCase);
      if (!m.Success) throw new ManagementException("Invalid query " + query.QueryString);
      List<ManagementObject> found = new List<ManagementObject>();
      foreach (IDictionary<string, object> props in Win32Provider.Instances(m.Groups[1].Value))
        found.Add(new ManagementObject(props));
      return new ManagementObjectCollection(found);
    }

    public void Dispose() { }
  }

  public class ManagementObjectCollection : IEnumerable
  {
    private readonly List<ManagementObject> items;
    internal ManagementObjectCollection(List<ManagementObject> items) { this.items = items; }
    public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
  }

  public class ManagementBaseObject
  {
    internal ManagementBaseObject(IDictionary<string, object> props) { Properties = new PropertyDataCollection(props); }
    public PropertyDataCollection Properties { get; private set; }
  }

  public class ManagementObject : ManagementBaseObject
  {
    internal ManagementObject(IDictionary<string, object> props) : base(props) { }
  }

  public class PropertyDataCollection : IEnumerable
  {
    private readonly List<PropertyData> items = new List<PropertyData>();

    internal PropertyDataCollection(IDictionary<string, object> props)
    {
      foreach (KeyValuePair<string, object> p in props) items.Add(new PropertyData(p.Key, p.Value));
    }

    public IEnumerator GetEnumerator() { return items.GetEnumerator(); }
  }

  public class PropertyData
  {
    internal PropertyData(string name, object value) { Name = name; Value = value; }
    public string Name { get; private set; }
    public object Value { get; private set; }
  }
}
