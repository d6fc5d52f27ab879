// Stand-in for the NativeWifi wrapper over wlanapi.dll: there is no Wi-Fi adapter here. A plain
// adapter model answers instead: the interfaces and networks it sees are read from the file that
// the environment setting WLAN_NETWORKS names (none without it), and the profiles set and the
// connections asked for are kept in its state.
//
// File format, one entry a line ('#' starts a comment):
//   interface[|<label>]
//   network|<SSID>|<auth: open, wpa, wpa_psk, rsna_psk>|<rssi dBm>[|<profile name>]
// Each network belongs to the interface above it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Text;
using System.Xml.Linq;

namespace NativeWifi
{
  public static class Wlan
  {
    private const uint ERROR_SUCCESS = 0, ERROR_INVALID_HANDLE = 6, ERROR_INVALID_PARAMETER = 87, ERROR_NOT_FOUND = 1168;

    public enum DOT11_AUTH_ALGORITHM : uint
    {
      DOT11_AUTH_ALGO_80211_OPEN = 1, DOT11_AUTH_ALGO_WPA = 3, DOT11_AUTH_ALGO_WPA_PSK = 4, DOT11_AUTH_ALGO_RSNA_PSK = 7
    }

    [Flags]
    public enum WlanGetAvailableNetworkFlags { IncludeAllManualHiddenProfiles = 2 }

    public enum WlanReasonCode { Success = 0, ProfileInvalid = 1 }

    public enum WlanConnectionMode { Profile = 0 }

    public enum Dot11BssType { Infrastructure = 1 }

    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Unicode)]
    public struct WlanConnectionParameters
    {
      public WlanConnectionMode wlanConnectionMode;
      [MarshalAs(UnmanagedType.LPWStr)] public string profile;
      public IntPtr dot11SsidPtr;
      public IntPtr desiredBssidListPtr;
      public Dot11BssType dot11BssType;
      public uint flags;
    }

    // ---- the adapter model ----

    internal class Network { public string Ssid, Profile; public DOT11_AUTH_ALGORITHM Auth; public int Rssi; }

    internal class Adapter
    {
      public Guid Guid;
      public List<Network> Networks = new List<Network>();
      public Dictionary<string, string> Profiles = new Dictionary<string, string>();   // name -> SSID
      public string Connected;
    }

    private static List<Adapter> adapters;
    private static readonly List<IntPtr> handles = new List<IntPtr>();

    internal static List<Adapter> Adapters
    {
      get { if (adapters == null) adapters = Load(Environment.GetEnvironmentVariable("WLAN_NETWORKS")); return adapters; }
    }

    private static List<Adapter> Load(string path)
    {
      var list = new List<Adapter>();
      if (string.IsNullOrEmpty(path)) return list;
      foreach (string raw in File.ReadAllLines(path))
      {
        string line = raw.Split('#')[0].Trim();
        if (line == "") continue;
        string[] f = line.Split('|');
        if (f[0] == "interface")
          list.Add(new Adapter { Guid = GuidFor(list.Count) });
        else if (f[0] == "network" && f.Length >= 4 && list.Count > 0)
          list[list.Count - 1].Networks.Add(new Network {
            Ssid = f[1], Auth = AuthFor(f[2]), Rssi = int.Parse(f[3]), Profile = f.Length > 4 ? f[4] : "" });
        else
          throw new InvalidDataException("WLAN_NETWORKS: bad line: " + raw);
      }
      return list;
    }

    private static Guid GuidFor(int i) { return new Guid(0x57a11000 + i, 0, 0, new byte[8]); }

    private static DOT11_AUTH_ALGORITHM AuthFor(string name)
    {
      switch (name.ToLowerInvariant())
      {
        case "open": return DOT11_AUTH_ALGORITHM.DOT11_AUTH_ALGO_80211_OPEN;
        case "wpa": return DOT11_AUTH_ALGORITHM.DOT11_AUTH_ALGO_WPA;
        case "wpa_psk": return DOT11_AUTH_ALGORITHM.DOT11_AUTH_ALGO_WPA_PSK;
        case "rsna_psk": return DOT11_AUTH_ALGORITHM.DOT11_AUTH_ALGO_RSNA_PSK;
        default: throw new InvalidDataException("WLAN_NETWORKS: unknown authentication " + name);
      }
    }

    private static Adapter Find(Guid g) { return Adapters.FirstOrDefault(a => a.Guid == g); }

    // The profile name a visible network shows: the one the file gives, else a profile set for its SSID.
    internal static string ProfileOf(Adapter a, Network n)
    {
      if (n.Profile != "") return n.Profile;
      return a.Profiles.Where(p => p.Value == n.Ssid).Select(p => p.Key).FirstOrDefault() ?? "";
    }

    // ---- flat API (wlanapi.dll's functions) ----

    public static uint WlanOpenHandle(uint clientVersion, IntPtr reserved, out uint negotiatedVersion, out IntPtr clientHandle)
    {
      negotiatedVersion = Math.Min(clientVersion, 2u);
      clientHandle = new IntPtr(handles.Count + 1);
      handles.Add(clientHandle);
      return ERROR_SUCCESS;
    }

    public static uint WlanCloseHandle(IntPtr clientHandle, IntPtr reserved)
    {
      return handles.Remove(clientHandle) ? ERROR_SUCCESS : ERROR_INVALID_HANDLE;
    }

    public static void WlanFreeMemory(IntPtr memory) { Marshal.FreeHGlobal(memory); }

    // Memory handed out: an int count followed by the items, read back by the list classes below.
    private static IntPtr Block<T>(IList<T> items)
    {
      int size = Marshal.SizeOf(typeof(T));
      IntPtr p = Marshal.AllocHGlobal(8 + size * items.Count);
      Marshal.WriteInt32(p, items.Count);
      for (int i = 0; i < items.Count; i++) Marshal.StructureToPtr(items[i], p + 8 + i * size, false);
      return p;
    }

    private static T[] Read<T>(IntPtr p)
    {
      int size = Marshal.SizeOf(typeof(T));
      var items = new T[Marshal.ReadInt32(p)];
      for (int i = 0; i < items.Length; i++) items[i] = (T)Marshal.PtrToStructure(p + 8 + i * size, typeof(T));
      return items;
    }

    public static uint WlanEnumInterfaces(IntPtr clientHandle, IntPtr reserved, out IntPtr interfaceList)
    {
      interfaceList = IntPtr.Zero;
      if (!handles.Contains(clientHandle)) return ERROR_INVALID_HANDLE;
      interfaceList = Block(Adapters.Select(a => new WLAN_INTERFACE_INFO { InterfaceGuid = a.Guid }).ToList());
      return ERROR_SUCCESS;
    }

    public static uint WlanGetAvailableNetworkList(IntPtr clientHandle, Guid interfaceGuid, WlanGetAvailableNetworkFlags flags,
                                                   IntPtr reserved, out IntPtr availableNetworkList)
    {
      availableNetworkList = IntPtr.Zero;
      if (!handles.Contains(clientHandle)) return ERROR_INVALID_HANDLE;
      Adapter a = Find(interfaceGuid);
      if (a == null) return ERROR_NOT_FOUND;
      // Only the SSID and the default authentication are filled in, and flags is ignored; the real
      // list entries also carry the profile name, signal quality, security and connectability.
      availableNetworkList = Block(a.Networks.Select(n => new WLAN_AVAILABLE_NETWORK {
        dot11Ssid = new DOT11_SSID { uSSIDLength = (uint)n.Ssid.Length, ucSSID = n.Ssid }, dot11DefaultAuthAlgorithm = n.Auth }).ToList());
      return ERROR_SUCCESS;
    }

    // Saves a profile (WLANProfile XML) under its <name>; the reason code tells whether the XML was taken.
    public static uint WlanSetProfile(IntPtr clientHandle, Guid interfaceGuid, int flags, string profileXml, string allUserProfileSecurity,
                                      bool overwrite, IntPtr reserved, out WlanReasonCode reasonCode)
    {
      reasonCode = WlanReasonCode.ProfileInvalid;
      if (!handles.Contains(clientHandle)) return ERROR_INVALID_HANDLE;
      Adapter a = Find(interfaceGuid);
      if (a == null) return ERROR_NOT_FOUND;
      string name, ssid;
      try
      {
        // Only the profile's name and its SSID name are read; flags and allUserProfileSecurity are
        // ignored, and the rest of the XML is not validated as the real call does.
        XElement root = XDocument.Parse(profileXml).Root;
        XNamespace ns = root.Name.Namespace;
        name = (string)root.Element(ns + "name");
        ssid = (string)root.Descendants(ns + "SSID").Elements(ns + "name").FirstOrDefault();
      }
      catch (System.Xml.XmlException) { return ERROR_INVALID_PARAMETER; }
      if (string.IsNullOrEmpty(name) || string.IsNullOrEmpty(ssid)) return ERROR_INVALID_PARAMETER;
      if (a.Profiles.ContainsKey(name) && !overwrite) return 183;   // ERROR_ALREADY_EXISTS
      a.Profiles[name] = ssid;
      reasonCode = WlanReasonCode.Success;
      return ERROR_SUCCESS;
    }

    // Asks the adapter to connect with a saved profile; the request is taken when the profile exists.
    public static uint WlanConnect(uint clientHandle, IntPtr pInterfaceGuid, IntPtr pConnectionParameters, IntPtr reserved)
    {
      if (!handles.Contains(new IntPtr(clientHandle))) return ERROR_INVALID_HANDLE;
      Adapter a = Find((Guid)Marshal.PtrToStructure(pInterfaceGuid, typeof(Guid)));
      if (a == null) return ERROR_NOT_FOUND;
      var p = (WlanConnectionParameters)Marshal.PtrToStructure(pConnectionParameters, typeof(WlanConnectionParameters));
      if (p.wlanConnectionMode != WlanConnectionMode.Profile || p.profile == null) return ERROR_INVALID_PARAMETER;
      if (!a.Profiles.ContainsKey(p.profile)) return ERROR_NOT_FOUND;
      // The profile is recorded as connected at once, with no check that its network is visible;
      // the real call only starts an attempt, whose result arrives later by notification.
      a.Connected = p.profile;
      return ERROR_SUCCESS;
    }

    // ---- structures of the flat API ----

    public struct WLAN_INTERFACE_INFO
    {
      /// <summary>
      /// Only the GUID; the real WLAN_INTERFACE_INFO also carries the interface description and
      /// state.
      /// </summary>
      public Guid InterfaceGuid;
    }

    public struct WLAN_INTERFACE_INFO_LIST
    {
      public WLAN_INTERFACE_INFO[] InterfaceInfo;
      public WLAN_INTERFACE_INFO_LIST(IntPtr list) { InterfaceInfo = Read<WLAN_INTERFACE_INFO>(list); }
    }

    [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Ansi)]
    public struct DOT11_SSID
    {
      public uint uSSIDLength;
      /// <summary>
      /// A 33-character ANSI string where the real structure has a 32-byte array; ByValTStr keeps
      /// at most 32 characters plus a terminator.
      /// </summary>
      [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 33)] public string ucSSID;
    }

    [StructLayout(LayoutKind.Sequential)]
    public struct WLAN_AVAILABLE_NETWORK
    {
      public DOT11_SSID dot11Ssid;
      public DOT11_AUTH_ALGORITHM dot11DefaultAuthAlgorithm;
    }

    public struct WLAN_AVAILABLE_NETWORK_LIST
    {
      public int dwNumberOfItems;
      public WLAN_AVAILABLE_NETWORK[] Networks;
      public WLAN_AVAILABLE_NETWORK_LIST(IntPtr list) { Networks = Read<WLAN_AVAILABLE_NETWORK>(list); dwNumberOfItems = Networks.Length; }
    }

    // ---- structures of the object model ----

    public struct Dot11Ssid
    {
      public uint SSIDLength;
      public byte[] SSID;
    }

    public struct WlanAvailableNetwork
    {
      public string profileName;
      public Dot11Ssid dot11Ssid;
    }

    public struct WlanBssEntry
    {
      /// <summary>
      /// Only the signal strength; the real BSS entry also has the SSID, BSSID, link quality,
      /// channel frequency and more.
      /// </summary>
      public int rssi;
    }

    internal static Dot11Ssid SsidOf(string ssid)
    {
      var bytes = new byte[32];
      int n = Encoding.ASCII.GetBytes(ssid, 0, Math.Min(32, ssid.Length), bytes, 0);
      return new Dot11Ssid { SSIDLength = (uint)n, SSID = bytes };
    }
  }

  // Object model over the same adapters.
  public class WlanClient
  {
    // Nothing when no adapter is seen.
    public WlanInterface[] Interfaces
    {
      get { return Wlan.Adapters.Count == 0 ? null : Wlan.Adapters.Select(a => new WlanInterface(a)).ToArray(); }
    }

    public class WlanInterface
    {
      private readonly Wlan.Adapter adapter;
      internal WlanInterface(Wlan.Adapter adapter) { this.adapter = adapter; }

      public Wlan.WlanBssEntry[] GetNetworkBssList()
      {
        return adapter.Networks.Select(n => new Wlan.WlanBssEntry { rssi = n.Rssi }).ToArray();
      }

      public Wlan.WlanAvailableNetwork[] GetAvailableNetworkList(Wlan.WlanGetAvailableNetworkFlags flags)
      {
        // flags is ignored, so every network of the adapter is listed.
        return adapter.Networks.Select(n => new Wlan.WlanAvailableNetwork {
          profileName = Wlan.ProfileOf(adapter, n), dot11Ssid = Wlan.SsidOf(n.Ssid) }).ToArray();
      }
    }
  }
}
