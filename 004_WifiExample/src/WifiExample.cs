using System;
using NativeWifi;
using System.IO;
using System.Net.NetworkInformation;
using System.Reflection;

namespace WifiExample
{
    /// <summary>
    /// All WLAN state lives in static fields shared by GetListiWifiConnection and Wifi_SetProfile.
    /// </summary>
    internal class WifiExample
    {
        /// <summary>
        /// This is the Win32 success code that each WLAN call's return value is compared against.
        /// </summary>
        private const int ERROR_SUCCESS = 0;
        /// <summary>
        /// Shared with Wifi_SetProfile; it holds an open handle only between WlanOpenHandle and
        /// WlanCloseHandle in GetListiWifiConnection.
        /// </summary>
        static IntPtr clientHandle = new IntPtr();
        static uint negotiatedVersion;
        /// <summary>
        /// Written by each WlanSetProfile call and read right after it. Because it is shared, each
        /// check sees only the latest result.
        /// </summary>
        static Wlan.WlanReasonCode reasonCode;

        /// <summary>
        /// Set from the first adapter before any call to Wifi_SetProfile, which reads it for both
        /// WlanSetProfile and WlanConnect.
        /// </summary>
        static Guid InterfaceGuid = new Guid();
        public static StreamWriter log;

        [STAThread]
        static void Main(string[] args) {
            GetListiWifiConnection();
        }

        private static void GetListiWifiConnection() {
            // Tracing is on only when traceenable is exactly "true" in lowercase. The key must be
            // present, since ToString on a missing setting throws and this check sits outside the
            // try.
            if (System.Configuration.ConfigurationSettings.AppSettings["traceenable"].ToString() == "true") {
                LogWrite("Start [" + System.Reflection.MethodBase.GetCurrentMethod().Name + "] ");
            }

            try {

                // First need open new connection to accessing WLAN API (using URL: https://msdn.microsoft.com/en-us/library/windows/desktop/ms706716(v=vs.85).aspx 
                // send method WlanOpenHandle), and receive in negotiatedVersion, clientHandle data. And next more when we need send functions to connection
                if (Wlan.WlanOpenHandle(1, IntPtr.Zero, out negotiatedVersion, out clientHandle) == ERROR_SUCCESS) {
                    IntPtr ppInterfaceList = IntPtr.Zero;

                    // Second, using clientHandle, and function ws above we need know about all WIFI interfaces. Listing is, user can changed 
                    // active WIFI network card by systme configuration, and yet need refrese startup interface.
                    // using URL: https://msdn.microsoft.com/en-us/library/windows/desktop/ms706719(v=vs.85).aspx
                    // send method WlanEnumInterfaces(.. output param is ppInterfaceList)
                    if (Wlan.WlanEnumInterfaces(clientHandle, IntPtr.Zero, out ppInterfaceList) == ERROR_SUCCESS) {
                        // With no wireless adapter the [0] index below throws, and the catch at
                        // the bottom logs the message.
                        Wlan.WLAN_INTERFACE_INFO_LIST ppInterfaceListFormat = new Wlan.WLAN_INTERFACE_INFO_LIST(ppInterfaceList);

                        IntPtr iface_ptr = new IntPtr();

                        // Select WIFI interface  - first, first interface may not be the desired interface to use
                        InterfaceGuid = ppInterfaceListFormat.InterfaceInfo[0].InterfaceGuid;

                        // Third, using clientHandle function WlanGetAvailableNetworkList listing all wireless network devices that are within range.
                        // using URL: https://msdn.microsoft.com/en-us/library/windows/desktop/ms706738(v=vs.85).aspx
                        // send method WlanGetAvailableNetworkList(.. output param is iface_ptr)
                        if (Wlan.WlanGetAvailableNetworkList(clientHandle, InterfaceGuid, Wlan.WlanGetAvailableNetworkFlags.IncludeAllManualHiddenProfiles, IntPtr.Zero, out iface_ptr) == ERROR_SUCCESS) {
                            var networks = new Wlan.WLAN_AVAILABLE_NETWORK_LIST(iface_ptr);
                            // From here on only networks is read; iface_ptr is never touched again
                            // after this free.
                            Wlan.WlanFreeMemory(iface_ptr);

                            // herer next operation is finding all available wireless accessory point
                            for (int j = 0; j < networks.dwNumberOfItems; j++) {
                                Wlan.WLAN_AVAILABLE_NETWORK network = networks.Networks[j];
                                // A network whose SSID length is 0 comes back as an empty string
                                // and is skipped.
                                if (GetStringForSSID(network.dot11Ssid) != "") {
                                    Wifi_SetProfile(network.dot11DefaultAuthAlgorithm, (GetStringForSSID(network.dot11Ssid)));
                                }
                            }
                        }

                        // Everytime when finishing conversation clientHandle should to close connection to HW WLAN port.
                        if (ppInterfaceList != IntPtr.Zero) Wlan.WlanFreeMemory(ppInterfaceList);
                    }
                    // Wifi_SetProfile reads clientHandle, so this close must stay after the loop
                    // over the networks.
                    Wlan.WlanCloseHandle(clientHandle, IntPtr.Zero);
                }
            } catch (Exception err) {
                // Errors are logged whether or not tracing is on.
                LogWrite(err.Message, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }
            // This still runs after an exception, since the catch above logs and does not rethrow.
            if (System.Configuration.ConfigurationSettings.AppSettings["traceenable"].ToString() == "true") {
                LogWrite("End [" + System.Reflection.MethodBase.GetCurrentMethod().Name + "] ");
            }
        }

        /// <summary>
        /// Saves a preset profile for the given authentication algorithm on the adapter in
        /// InterfaceGuid, then connects with it. It expects clientHandle to be open and
        /// InterfaceGuid to be set.
        /// </summary>
        private static void Wifi_SetProfile(Wlan.DOT11_AUTH_ALGORITHM connType, string sNetSSId) {

            // wlan.profile_name need be the same as wlan.sNetSSId. 
            string wlan = "";

            // sPasword - is a key to connect wifi access point - more details are in URL: https://msdn.microsoft.com/en-us/library/windows/desktop/ms707352(v=vs.85).aspx 
            //   parameter: "key material" (for wep connection, key can be string looking like 428abc299f) )
            string sPassword = "";

            // sProfileXMLData is an XML data structure used to connect wifi network
            string sProfileXMLData = "";

            if (System.Configuration.ConfigurationSettings.AppSettings["traceenable"].ToString() == "true") {
                LogWrite("Start [" + System.Reflection.MethodBase.GetCurrentMethod().Name + "] ");
            }

            try {

                // This one name is the profile name, the SSID in both profile XMLs and the profile
                // that WlanConnect is told to use, so all three always stay in step.
                wlan = sNetSSId;

                // The name and key go into the XML unescaped, so they must not hold XML markup
                // characters such as < or &. Under WPA a passPhrase key must also be 8 to 63
                // characters.
                sPassword = "this is a key to connect wifi";

                // wlanConnectionMode is variable which can have enumerationwlan mod values 
                // profile variable replaced registry key for DWORD <PROFILE> (useful informations find in URL: https://msdn.microsoft.com/en-us/library/windows/desktop/ms706877(v=vs.85).aspx
                Wlan.WlanConnectionParameters wlanConnectionParameters = new Wlan.WlanConnectionParameters() {
                    wlanConnectionMode = Wlan.WlanConnectionMode.Profile, // IN, mode of the connection 
                    profile = wlan, // IN, profile used to make the connection, 
                    dot11SsidPtr = IntPtr.Zero, //IN, If dot11BssType member is dot11_BSS_type_independent, this member might contain the SSID of 
                    desiredBssidListPtr = IntPtr.Zero, //IN, Desired BSSID list. If this member is <NULL>, 
                    dot11BssType = Wlan.Dot11BssType.Infrastructure, //IN, BSS type of the desired network
                    flags = 0 //IN, Flags used for connection
                };

                // Only open and WPA-PSK networks are handled. Any other algorithm leaves the switch
                // without saving a profile or connecting.
                switch (connType) {

                    case Wlan.DOT11_AUTH_ALGORITHM.DOT11_AUTH_ALGO_80211_OPEN: {
                            // WEP connection
                            sProfileXMLData = String.Format("<?xml version=\"1.0\"?>" +
                                    "<WLANProfile xmlns=\"http://www.microsoft.com/networking/WLAN/profile/v1\">" +
                                        "<name>{0}</name>" +
                                        "<SSIDConfig>" +
                                            "<SSID>" +
                                                "<name>{0}</name>" +
                                            "</SSID>" +
                                        "</SSIDConfig>" +
                                        "<connectionType>ESS</connectionType>" +
                                        "<MSM>" +
                                            "<security>" +
                                            "<authEncryption>" +
                                                "<authentication>open</authentication>" +
                                                "<encryption>WEP</encryption>" +
                                                "<useOneX>false</useOneX>" +
                                            "</authEncryption>" +
                                            "<sharedKey>" +
                                                "<keyType>networkKey</keyType>" +
                                                "<protected>false</protected>" +
                                                "<keyMaterial>{1}</keyMaterial>" +
                                            "</sharedKey>" +
                                            "<keyIndex>0</keyIndex>" + // use 1 if sharedKey
                                            "</security>" +
                                        "</MSM>" +
                                    "</WLANProfile>", wlan, sPassword);

                            // set new profile

                            // more imformations at URL: https://msdn.microsoft.com/en-us/library/windows/desktop/ms706772(v=vs.85).aspx
                            // WlanSetProfile - The WlanSetProfile function sets the content of a profile.
                            Wlan.WlanSetProfile(clientHandle,
                                     InterfaceGuid,
                                     0,
                                     sProfileXMLData,
                                     null, // this parameter is our security data
                                     true, // flag overwritten of profile, if earlier parameter is set as TRUE
                                     IntPtr.Zero,
                                     out reasonCode);

                            // Success is judged from reasonCode alone, so the connect step runs
                            // only when the profile was accepted.
                            if (reasonCode == Wlan.WlanReasonCode.Success) {
                                if (System.Configuration.ConfigurationSettings.AppSettings["traceenable"].ToString() == "true")
                                    LogWrite("Wifi network <" + wlan + "> enabled to connection.");

                                // set connection to network
                                IntPtr pConnectionParameters = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(wlanConnectionParameters));
                                System.Runtime.InteropServices.Marshal.StructureToPtr(wlanConnectionParameters, pConnectionParameters, false);

                                IntPtr pInterfaceGuid = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(InterfaceGuid));
                                System.Runtime.InteropServices.Marshal.StructureToPtr(InterfaceGuid, pInterfaceGuid, true);


                                // connection to network
                                int iRetVal = (int)Wlan.WlanConnect((uint)clientHandle.ToInt32(),
                                                                    pInterfaceGuid,
                                                                    pConnectionParameters,
                                                                    System.IntPtr.Zero);
                                // The connection result is logged whether or not tracing is on.
                                if (iRetVal == ERROR_SUCCESS) {
                                    LogWrite("Connected to <" + wlan + ">.");
                                } else
                                    LogWrite("Error connection to <" + wlan + ">. Return Code: " + iRetVal);
                            }

                            break;
                        }

                    case Wlan.DOT11_AUTH_ALGORITHM.DOT11_AUTH_ALGO_WPA_PSK: {
                            // WPA connection
                            sProfileXMLData = String.Format("<?xml version=\"1.0\"?>" +
                                    "<WLANProfile xmlns=\"http://www.microsoft.com/networking/WLAN/profile/v1\">" +
                                        "<name>{0}</name>" +
                                        "<SSIDConfig>" +
                                            "<SSID>" +
                                                "<name>{0}</name>" +
                                            "</SSID>" +
                                        "</SSIDConfig>" +
                                        "<connectionType>ESS</connectionType>" +
                                            "<connectionMode>auto</connectionMode>" +
                                            "<autoSwitch>false</autoSwitch>"+
                                            "<MSM>" +
                                            "<security>" +
                                            "<authEncryption>" +
                                                "<authentication>WPAPSK</authentication>" +
                                                "<encryption>TKIP</encryption>" +
                                                "<useOneX>false</useOneX>" +
                                            "</authEncryption>" +
                                            "<sharedKey>" +
                                                "<keyType>passPhrase</keyType>" +
                                                "<protected>false</protected>" +
                                                "<keyMaterial>{1}</keyMaterial>" +
                                            "</sharedKey>" +
                                            "</security>" +
                                        "</MSM>" +
                                    "</WLANProfile>", wlan, sPassword);

                            // set new profile

                            // more imformations at URL: https://msdn.microsoft.com/en-us/library/windows/desktop/ms706772(v=vs.85).aspx
                            // WlanSetProfile - The WlanSetProfile function sets the content of a profile.
                            Wlan.WlanSetProfile(clientHandle,
                                     InterfaceGuid,
                                     0,
                                     sProfileXMLData,
                                     null, // this parameter is our security data
                                     true, // flag overwritten of profile, if earlier parameter is set as TRUE
                                     IntPtr.Zero,
                                     out reasonCode);

                            if (reasonCode == Wlan.WlanReasonCode.Success) {
                                if (System.Configuration.ConfigurationSettings.AppSettings["traceenable"].ToString() == "true")
                                    LogWrite("Wifi network <" + wlan + "> enabled to connection.");

                                // set connection to network
                                IntPtr pConnectionParameters = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(wlanConnectionParameters));
                                System.Runtime.InteropServices.Marshal.StructureToPtr(wlanConnectionParameters, pConnectionParameters, false);

                                IntPtr pInterfaceGuid = System.Runtime.InteropServices.Marshal.AllocHGlobal(System.Runtime.InteropServices.Marshal.SizeOf(InterfaceGuid));
                                System.Runtime.InteropServices.Marshal.StructureToPtr(InterfaceGuid, pInterfaceGuid, true);


                                // connection to network
                                int iRetVal = (int)Wlan.WlanConnect((uint)clientHandle.ToInt32(),
                                                                    pInterfaceGuid,
                                                                    pConnectionParameters,
                                                                    System.IntPtr.Zero);
                                if (iRetVal == ERROR_SUCCESS) {
                                    LogWrite("Connected to <" + wlan + ">.");
                                } else
                                    LogWrite("Error connection to <" + wlan + ">. Return Code: " + iRetVal);
                            }

                            break;
                        }
                }
            } catch (Exception err) {
                LogWrite(err.Message, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

            if (System.Configuration.ConfigurationSettings.AppSettings["traceenable"].ToString() == "true") {
                LogWrite("End [" + System.Reflection.MethodBase.GetCurrentMethod().Name + "] ");
            }
        }

        // helper function for identification wireless network
        // retutrn string of wireless network
        private static string GetStringForSSID(Wlan.DOT11_SSID ssid) {
            string sTmp;
            if (System.Configuration.ConfigurationSettings.AppSettings["traceenable"].ToString() == "true") {
                LogWrite("Start [" + System.Reflection.MethodBase.GetCurrentMethod().Name + "] ");
            }
            sTmp = "";
            try {
                // Only the first uSSIDLength bytes are read. If reading throws, the error is
                // logged and whatever was built so far is returned.
                for (int i = 0; i < ssid.uSSIDLength; i++) {
                    sTmp = sTmp + (char)ssid.ucSSID[i];
                }
            } catch (Exception err) {
                LogWrite(err.Message, System.Reflection.MethodBase.GetCurrentMethod().Name);
            }

            if (System.Configuration.ConfigurationSettings.AppSettings["traceenable"].ToString() == "true") {
                LogWrite("End [" + System.Reflection.MethodBase.GetCurrentMethod().Name + "] ");
            }
            // This is empty for a zero-length SSID, and the caller depends on that to skip the
            // network.
            return sTmp;
        }

        /// <summary>
        /// Save flow data to sFullFileName
        /// </summary>
        public static string LogPath {
            // The path is rebuilt on each read, so a run that passes midnight starts writing to
            // the next day's file. For example, log set to "trace.txt" gives <current
            // directory>\Log\trace_yyMMdd.txt, because the extension from the config is dropped
            // and .txt is used. The path is relative to the current directory, not the program's
            // folder. The Log folder must already exist, because StreamWriter does not create
            // directories.
            get {
                string logName = "log";
                // Without a log setting the file is named log_yyMMdd.txt.
                if (System.Configuration.ConfigurationSettings.AppSettings["log"] != null)
                    return Path.GetFullPath(Environment.CurrentDirectory + "\\Log\\" + Path.GetFileNameWithoutExtension(System.Configuration.ConfigurationSettings.AppSettings["log"].ToString()) + "_" + DateTime.Now.ToString("yyMMdd") + ".txt");
                else
                    return Path.GetFullPath(Environment.CurrentDirectory + "\\Log\\" + Path.GetFileNameWithoutExtension(logName) + "_" + DateTime.Now.ToString("yyMMdd") + ".txt");
            }
        }

        /// <summary>
        /// Write error data to log 
        /// </summary>
        /// <param name="Message"></param>
        public static void LogWrite(string Message, string methodName) {
            // The / in the format is the culture's date separator, so under some cultures the
            // stamp shows another character. The entry spans two lines split by a bare \n.
            string sErr = string.Format(System.Globalization.CultureInfo.CurrentCulture,
                                        "{0:yyyy/MM/dd HH:mm:ss}  ---> Error Method: [{1}] \nError Description: {2}",
                                        DateTime.Now, methodName, Message);
            // Each entry opens, writes and closes the file, so no handle stays open between
            // entries. Afterwards the static log field only ever holds a closed writer.
            if (!File.Exists(LogPath)) {
                log = new StreamWriter(LogPath);
            } else {
                log = File.AppendText(LogPath);
            }
            log.WriteLine(sErr);
            log.Flush();
            log.Close();
        }

        /// <summary>
        /// Write additional info data to log
        /// </summary>
        public static void LogWrite(string Info) {
            // Info entries stay on a single line, unlike error entries.
            string inf = string.Format(System.Globalization.CultureInfo.CurrentCulture,
                                        "{0:yyyy/MM/dd HH:mm:ss}  ---> Info: {1} ",
                                        DateTime.Now, Info);
            if (!File.Exists(LogPath)) {
                log = new StreamWriter(LogPath);
            } else {
                log = File.AppendText(LogPath);
            }
            log.WriteLine(inf);
            log.Flush();
            log.Close();
        }
    }

}
