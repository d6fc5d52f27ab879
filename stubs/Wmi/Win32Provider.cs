// Stand-in for the WMI Win32_ hardware classes: each instance is built from what Linux shows in
// /proc and /sys. A class with nothing to show has no instances.
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.NetworkInformation;
using System.Text.RegularExpressions;

namespace System.Management
{
  internal static class Win32Provider
  {
    private static string Read(string path)
    {
      try { return File.ReadAllText(path).Trim(); } catch (Exception) { return null; }
    }

    private static string[] Lines(string path)
    {
      try { return File.ReadAllLines(path); } catch (Exception) { return new string[0]; }
    }

    private static IEnumerable<string> Entries(string dir, string pattern)
    {
      try { return Directory.GetFileSystemEntries(dir, pattern).OrderBy(e => e, StringComparer.Ordinal).ToArray(); }
      catch (Exception) { return new string[0]; }
    }

    private static Dictionary<string, object> Obj(params object[] nameValue)
    {
      var d = new Dictionary<string, object>();
      for (int i = 0; i < nameValue.Length; i += 2) d[(string)nameValue[i]] = nameValue[i + 1];
      return d;
    }

    private static IEnumerable<Dictionary<string, object>> One(Dictionary<string, object> o)
    {
      // An object whose properties the machine does not show at all is no instance.
      if (o.Values.Any(v => v != null)) yield return o;
    }

    private static string Dmi(string name) { return Read("/sys/class/dmi/id/" + name); }

    private static long? Long(string s) { long v; return long.TryParse(s, out v) ? v : (long?)null; }

    // PCI functions whose class code (/sys/bus/pci/devices/*/class, 0xCCSSPP) starts with one of the prefixes.
    private static IEnumerable<Dictionary<string, object>> Pci(params string[] classPrefixes)
    {
      foreach (string dev in Entries("/sys/bus/pci/devices", "*"))
      {
        string cls = Read(dev + "/class") ?? "";
        if (!classPrefixes.Any(c => cls.StartsWith(c))) continue;
        string ven = (Read(dev + "/vendor") ?? "").Replace("0x", "").ToUpper();
        string id = (Read(dev + "/device") ?? "").Replace("0x", "").ToUpper();
        string driver = Regex.Match(Read(dev + "/uevent") ?? "", @"^DRIVER=(.*)$", RegexOptions.Multiline).Groups[1].Value;
        // PNPDeviceID holds only the vendor and device parts, where Windows also gives subsystem,
        // revision and an instance path. Name is the Linux driver bound to the function, not the
        // device name WMI gives.
        yield return Obj("DeviceID", Path.GetFileName(dev), "PNPDeviceID", "PCI\\VEN_" + ven + "&DEV_" + id,
                         "Name", driver == "" ? null : driver);
      }
    }

    private static IEnumerable<Dictionary<string, object>> Hwmon(string kind)
    {
      foreach (string mon in Entries("/sys/class/hwmon", "hwmon*"))
        foreach (string input in Entries(mon, kind + "*_input"))
        {
          string name = Path.GetFileName(input).Replace("_input", "");
          yield return Obj("DeviceID", Path.GetFileName(mon) + "/" + name,
                           "Name", Read(mon + "/" + name + "_label") ?? Read(mon + "/name"),
                           "CurrentReading", Long(Read(input)));
        }
    }

    private static IEnumerable<Dictionary<string, object>> Blocks(Func<string, bool> which)
    {
      foreach (string dev in Entries("/sys/block", "*"))
      {
        string name = Path.GetFileName(dev);
        if (!which(name)) continue;
        // DeviceID is the /dev path of the block device, unlike Windows, which gives names such as
        // \\.\PHYSICALDRIVE0 for Win32_DiskDrive.
        yield return Obj("DeviceID", "/dev/" + name, "Name", name, "Model", Read(dev + "/device/model"),
                         "Size", Long(Read(dev + "/size")) * 512, "MediaLoaded", Read(dev + "/size") != "0");
      }
    }

    private static IEnumerable<Dictionary<string, object>> Processors()
    {
      var cpus = new List<Dictionary<string, string>>();
      Dictionary<string, string> cur = null;
      foreach (string line in Lines("/proc/cpuinfo"))
      {
        int c = line.IndexOf(':');
        if (c < 0) { cur = null; continue; }
        if (cur == null) cpus.Add(cur = new Dictionary<string, string>());
        cur[line.Substring(0, c).Trim()] = line.Substring(c + 1).Trim();
      }
      foreach (var socket in cpus.GroupBy(p => p.ContainsKey("physical id") ? p["physical id"] : "0"))
      {
        var p = socket.First();
        Func<string, string> get = k => p.ContainsKey(k) ? p[k] : null;
        double mhz;
        yield return Obj("DeviceID", "CPU" + socket.Key, "Name", get("model name"), "Manufacturer", get("vendor_id"),
                         "NumberOfCores", Long(get("cpu cores")), "NumberOfLogicalProcessors", socket.Count(),
                         "CurrentClockSpeed", double.TryParse(get("cpu MHz"), System.Globalization.NumberStyles.Float,
                           System.Globalization.CultureInfo.InvariantCulture, out mhz) ? (long?)Math.Round(mhz) : null);
      }
    }

    private static long? MemTotal()
    {
      foreach (string line in Lines("/proc/meminfo"))
        if (line.StartsWith("MemTotal:")) return Long(Regex.Match(line, @"\d+").Value) * 1024;
      return null;
    }

    private static IEnumerable<Dictionary<string, object>> Adapters(bool configuration)
    {
      NetworkInterface[] nics;
      try { nics = NetworkInterface.GetAllNetworkInterfaces(); } catch (Exception) { yield break; }
      int index = 0;
      foreach (NetworkInterface n in nics.OrderBy(x => x.Name, StringComparer.Ordinal))
      {
        string mac = string.Join(":", n.GetPhysicalAddress().GetAddressBytes().Select(b => b.ToString("X2")));
        if (configuration)
          yield return Obj("Index", index++, "Description", n.Name, "MACAddress", mac,
                           "IPEnabled", n.OperationalStatus == OperationalStatus.Up,
                           "IPAddress", n.GetIPProperties().UnicastAddresses.Select(a => a.Address.ToString()).ToArray());
        else
          yield return Obj("DeviceID", (index++).ToString(), "Name", n.Name, "MACAddress", mac,
                           "AdapterType", n.NetworkInterfaceType.ToString(),
                           "Speed", Long(Read("/sys/class/net/" + n.Name + "/speed")) > 0 ? Long(Read("/sys/class/net/" + n.Name + "/speed")) * 1000000 : null,
                           "NetEnabled", n.OperationalStatus == OperationalStatus.Up);
      }
    }

    public static IEnumerable<Dictionary<string, object>> Instances(string className)
    {
      switch (className.ToLowerInvariant())
      {
        case "win32_baseboard":
          return One(Obj("Manufacturer", Dmi("board_vendor"), "Product", Dmi("board_name"),
                         "Version", Dmi("board_version"), "SerialNumber", Dmi("board_serial")));
        case "win32_bios":
          // ReleaseDate is the DMI date text as read, not the WMI datetime string that Windows
          // gives.
          return One(Obj("Manufacturer", Dmi("bios_vendor"), "SMBIOSBIOSVersion", Dmi("bios_version"),
                         "ReleaseDate", Dmi("bios_date")));
        case "win32_systemenclosure":
          // ChassisTypes is a single number here, while WMI gives an array.
          return One(Obj("Manufacturer", Dmi("chassis_vendor"), "ChassisTypes", Long(Dmi("chassis_type")),
                         "SerialNumber", Dmi("chassis_serial")));
        case "win32_battery":
          return Entries("/sys/class/power_supply", "*").Where(d => Read(d + "/type") == "Battery")
            .Select(d => Obj("DeviceID", Path.GetFileName(d), "Name", Read(d + "/model_name"),
                             "EstimatedChargeRemaining", Long(Read(d + "/capacity")), "Status", Read(d + "/status")));
        case "win32_uninterruptiblepowersupply":
          return Entries("/sys/class/power_supply", "*").Where(d => Read(d + "/type") == "UPS")
            .Select(d => Obj("DeviceID", Path.GetFileName(d), "Name", Read(d + "/model_name"),
                             "EstimatedChargeRemaining", Long(Read(d + "/capacity"))));
        case "win32_bus":
          return Entries("/sys/bus", "*").Select(d => Obj("DeviceID", Path.GetFileName(d), "BusType", Path.GetFileName(d)));
        case "win32_cdromdrive": return Blocks(n => n.StartsWith("sr"));
        case "win32_floppydrive": return Blocks(n => n.StartsWith("fd"));
        case "win32_diskdrive":
          return Blocks(n => !n.StartsWith("loop") && !n.StartsWith("ram") && !n.StartsWith("sr") && !n.StartsWith("fd"));
        case "win32_physicalmedia":
          return Blocks(n => !n.StartsWith("loop") && !n.StartsWith("ram") && !n.StartsWith("zram"))
            .Select(b => Obj("Tag", b["DeviceID"], "SerialNumber", Read("/sys/block/" + b["Name"] + "/device/serial")));
        case "win32_tapedrive":
          return Entries("/sys/class/scsi_tape", "st*").Select(d => Obj("DeviceID", Path.GetFileName(d)));
        case "win32_dmachannel":
          return Lines("/proc/dma").Select(l => l.Split(':')).Where(f => f.Length == 2)
            .Select(f => Obj("DMAChannel", Long(f[0].Trim()), "Name", f[1].Trim()));
        case "win32_irqresource":
          return Lines("/proc/interrupts").Select(l => Regex.Match(l, @"^\s*(\d+):(?:\s+\d+)+\s+(.*)$")).Where(m => m.Success)
            .Select(m => Obj("IRQNumber", Long(m.Groups[1].Value), "Name", Regex.Replace(m.Groups[2].Value, @"\s+", " ")));
        case "win32_portresource":
          return Lines("/proc/ioports").Select(l => Regex.Match(l, @"^\s*([0-9a-f]+)-([0-9a-f]+) : (.*)$")).Where(m => m.Success)
            .Select(m => Obj("StartingAddress", Convert.ToInt64(m.Groups[1].Value, 16),
                             "EndingAddress", Convert.ToInt64(m.Groups[2].Value, 16), "Name", m.Groups[3].Value));
        case "win32_keyboard":
          return string.Join("\n", Lines("/proc/bus/input/devices")).Split(new[] { "\n\n" }, StringSplitOptions.RemoveEmptyEntries)
            .Where(b => Regex.IsMatch(b, @"^H: Handlers=.*\bkbd\b", RegexOptions.Multiline))
            .Select(b => Obj("Name", Regex.Match(b, "^N: Name=\"(.*)\"", RegexOptions.Multiline).Groups[1].Value,
                             "DeviceID", Regex.Match(b, "^S: Sysfs=(.*)$", RegexOptions.Multiline).Groups[1].Value));
        case "win32_memorydevice":
          return One(Obj("DeviceID", "Memory Device 0", "StartingAddress", MemTotal() == null ? null : (long?)0,
                         "EndingAddress", MemTotal() / 1024 - 1));
        case "win32_physicalmemory":
          // One instance holds all memory as its Capacity, where Windows gives one
          // Win32_PhysicalMemory instance per module.
          return One(Obj("Tag", MemTotal() == null ? null : "Physical Memory 0", "Capacity", MemTotal()));
        case "win32_networkadapter": return Adapters(false);
        case "win32_networkadapterconfiguration": return Adapters(true);
        case "win32_parallelport":
          return Entries("/sys/class/ppdev", "parport*").Select(d => Obj("DeviceID", Path.GetFileName(d)));
        case "win32_pcmciacontroller":
          return Entries("/sys/class/pcmcia_socket", "*").Select(d => Obj("DeviceID", Path.GetFileName(d)));
        case "win32_serialport":
        case "win32_serialportconfiguration":
          return Entries("/sys/class/tty", "ttyS*").Where(d => Directory.Exists(d + "/device"))
            .Select(d => Obj("DeviceID", "COM" + (Long(Path.GetFileName(d).Substring(4)) + 1), "Name", "/dev/" + Path.GetFileName(d)));
        case "win32_processor": return Processors();
        case "win32_idecontroller": return Pci("0x0101");
        case "win32_scsicontroller": return Pci("0x0100", "0x0104", "0x0106", "0x0107", "0x0108");
        case "win32_usbcontroller": return Pci("0x0c03");
        case "win32_usbhub":
          return Entries("/sys/bus/usb/devices", "usb*").Select(d => Obj("DeviceID", Path.GetFileName(d),
                             "Name", Read(d + "/product"), "NumberOfPorts", Long(Read(d + "/maxchild"))));
        case "win32_videocontroller": return Pci("0x0300", "0x0380");
        case "win32_sounddevice": return Pci("0x0401", "0x0403");
        case "win32_fan": return Hwmon("fan");
        case "win32_temperatureprobe": return Hwmon("temp");
        case "win32_voltageprobe": return Hwmon("in");
        // These classes give no instances here even on a machine that has such devices, unlike
        // Windows.
        default: return new Dictionary<string, object>[0];   // Win32_OnBoardDevice, PortConnector, POTSModem, FloppyController: not shown
      }
    }
  }
}
