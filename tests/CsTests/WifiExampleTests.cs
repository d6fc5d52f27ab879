/*
 * Runs WifiExample.exe under mono as a child process in a new temporary folder and reads back the
 * log file it writes there for today. When a network list is given, it is written to a file whose
 * path goes in WLAN_NETWORKS, one pipe-separated record per line for the interface and each
 * network; with no list the variable is unset and the program finds no adapter. Run requires an
 * empty stderr and an exit within 30 seconds, cuts each log line's prefix, deletes the folder and
 * returns the lines.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using Xunit;

namespace CsTests
{
    // 004's C# program run as a process, as a user starts it, in a folder of its own with a Log folder.
    public class WifiExampleTests
    {
        static string[] Run(string networks)
        {
            // A GUID in the folder name keeps each run's log apart from every other run's.
            string dir = Path.Combine(Path.GetTempPath(), "wifi" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(Path.Combine(dir, "Log"));
            // The executable is expected beside the test assembly, found through its CodeBase.
            string exe = Path.Combine(Path.GetDirectoryName(new Uri(typeof(WifiExampleTests).Assembly.CodeBase).LocalPath), "WifiExample.exe");
            var start = new ProcessStartInfo("mono", "\"" + exe + "\"")
                { WorkingDirectory = dir, UseShellExecute = false, RedirectStandardError = true };
            // MONO_IOMAP=all lets mono resolve paths that differ in case or use backslashes.
            start.EnvironmentVariables["MONO_IOMAP"] = "all";
            if (networks != null)
            {
                File.WriteAllText(Path.Combine(dir, "networks.txt"), networks);
                start.EnvironmentVariables["WLAN_NETWORKS"] = Path.Combine(dir, "networks.txt");
            }
            using (var p = Process.Start(start))
            {
                // Stderr is read to the end before waiting, so a full pipe cannot keep the child
                // from exiting.
                string err = p.StandardError.ReadToEnd();
                Assert.True(p.WaitForExit(30000));
                Assert.Equal("", err);
            }
            string log = Path.Combine(dir, "Log", "log_" + DateTime.Now.ToString("yyMMdd") + ".txt");
            // Lines with "--->" keep only the text from five characters after the arrow's start,
            // trimmed; other lines stay as they are.
            var lines = File.ReadAllLines(log).Select(l => l.Contains("--->") ? l.Substring(l.IndexOf("--->") + 5).Trim() : l).ToArray();
            Directory.Delete(dir, true);
            return lines;
        }

        [Fact]
        public void SetsAProfileAndConnectsForEachOpenOrWpaNetwork()
        {
            // The wpa_psk network is enabled and connected like the open one; the plain wpa
            // network is not, yet a profile is started once for each of the three networks.
            var log = Run("interface|wlan0\nnetwork|HomeNet|open|-48\nnetwork|Cafe|wpa_psk|-67\nnetwork|Office|wpa|-81\n");
            Assert.Equal(new[] { "Info: Wifi network <HomeNet> enabled to connection.", "Info: Wifi network <Cafe> enabled to connection." },
                log.Where(l => l.EndsWith("enabled to connection.")));
            Assert.Equal(new[] { "Info: Connected to <HomeNet>.", "Info: Connected to <Cafe>." }, log.Where(l => l.StartsWith("Info: Connected")));
            Assert.Equal(3, log.Count(l => l == "Info: Start [Wifi_SetProfile]"));
            Assert.Equal("Info: End [GetListiWifiConnection]", log.Last());
        }

        [Fact]
        public void WithoutAnAdapterTheErrorIsLogged()
        {
            var log = Run(null);
            // With no adapter, the log holds exactly these four lines, the error coming from an
            // out-of-range array index.
            Assert.Equal(new[] { "Info: Start [GetListiWifiConnection]", "Error Method: [GetListiWifiConnection]",
                "Error Description: Index was outside the bounds of the array.", "Info: End [GetListiWifiConnection]" }, log);
        }
    }
}
