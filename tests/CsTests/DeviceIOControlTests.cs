/*
 * Runs the DeviceIOControl program under mono as a child process. An environment variable points
 * it at a fresh temporary folder that may hold a device file. The test compares the program's
 * whole standard output across three device-file cases.
 */
using System;
using System.Diagnostics;
using System.IO;
using Xunit;

namespace CsTests
{
    // 039 run as a process (its .exe.config maps kernel32.dll to the stand-in beside it), with the
    // adapter's driver as a device file under NDIS_DEVICES.
    public class DeviceIOControlTests
    {
        static string Run(string deviceFile)
        {
            // A GUID-named folder keeps runs apart. Passing null writes no device file, which
            // gives the case where the driver handle cannot be opened.
            string dir = Path.Combine(Path.GetTempPath(), "ndis" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            if (deviceFile != null)
                File.WriteAllText(Path.Combine(dir, "{A5128180-8811-451C-BBBD-2BE2F69F65C9}"), deviceFile);
            string exe = Path.Combine(Path.GetDirectoryName(new Uri(typeof(DeviceIOControlTests).Assembly.CodeBase).LocalPath), "DeviceIOControl.exe");
            var start = new ProcessStartInfo("mono", "\"" + exe + "\"") { UseShellExecute = false, RedirectStandardOutput = true };
            start.EnvironmentVariables["NDIS_DEVICES"] = dir;
            using (var p = Process.Start(start))
            {
                // The output is read to the end before waiting for exit, so a full pipe cannot
                // stall the child. Carriage returns are then stripped so the expected strings need
                // only \n.
                string output = p.StandardOutput.ReadToEnd();
                Assert.True(p.WaitForExit(30000));
                Assert.Equal(0, p.ExitCode);
                Directory.Delete(dir, true);
                return output.Replace("\r", "");
            }
        }

        [Fact]
        public void PrintsTheSignalStrengthOrWhyNot()
        {
            Assert.Equal("DeviceIOControl success\nReceived Signal Strength: -57\n", Run("0x0D010206 -57\n"));
            Assert.Equal("DeviceIOControl failed\n", Run("0x0D010101 5\n"));   // a driver without OID_802_11_RSSI
            Assert.Equal("Cannot open driver handle\n", Run(null));
        }
    }
}
