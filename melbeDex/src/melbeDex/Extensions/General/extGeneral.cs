/*
 * A COM-visible helper that gives a COM client general services: launching programs, writing temp
 * files, finding the local IPv4 address, probing internet access, calling the live-results and
 * ruleset web services, timing dives, and reading or writing settings through INI files and
 * AppSettingsManager. Several methods return an empty string or false on failure instead of
 * throwing. GetLocalIPAddress leaves its error in IPErrorMsg. The upload, live-score and
 * rules-download calls clear PostError and then store their error there, so the client should read
 * it right after the call. The settings methods pass IsDevEnvironment to a new AppSettingsManager
 * on each call, so set it before calling them.
 */
using System.IO;
using System.Runtime.InteropServices;
using System.Diagnostics;
using System;
using System.Linq;
using System.Net.Sockets;
using System.Net;
using pelvato;
using pelvato.CEServiceRef;
using System.Windows.Forms;
using pelvato.webrefRulesetServices;
using System.Threading.Tasks;
using System.Net.NetworkInformation;


namespace melbeDex.Extensions.General
{
    /// <summary>
    /// With ClassInterfaceType.None no class interface is generated, so COM clients reach these
    /// members through iGeneralMethods.
    /// </summary>
    [ProgId("pelvaTo.extGeneral"), ComVisible(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [Guid("573ADE0C-B495-4C02-8D83-4F4B04F7C4FA")]
    
    public class extGeneral : iGeneralMethods
    {

        /// <summary>
        /// Holds the message of the last exception caught by GetLocalIPAddress, which sets it to an
        /// empty string at the start of each call.
        /// </summary>
        private string _siperrormsg;
        /// <summary>
        /// Holds the last error from UploadMeetResults, PostLiveScores or GetGovBodyRules.
        /// GetGovBodyRules stores the full exception text rather than only the message.
        /// </summary>
        private string _posterror;
        /// <summary>
        /// Copied into every AppSettingsManager that the settings methods create. It stays false
        /// unless the client sets IsDevEnvironment.
        /// </summary>
        private Boolean _isdev;
        /// <summary>
        /// The same instance serves every AddInterval and AverageInterval call for the life of this
        /// object, so the recorded times build up across calls.
        /// </summary>
        private cDiveIntervals _intervals = new cDiveIntervals();

        public extGeneral() { _isdev = false; }

        #region iGeneralMethods Implementation

        public string TestFunction(string sInput)
        {
            return sInput + " OK";
        }

        public void TestMethod(string sMessage)
        {
        }

        public string IPErrorMsg { get { return _siperrormsg; } }
        public string PostError { get { return _posterror; } }

        public bool IsDevEnvironment { set { _isdev = value; } }

        #endregion

        /// <summary>
        /// GetTempFileName creates an empty file with a unique name, so appending puts the data at
        /// the start of that file, followed by a line terminator. The caller receives the path and
        /// decides what to do with the file afterwards.
        /// </summary>
        public string CreateTempFile(string sFileData)
        {
            var path = System.IO.Path.GetTempFileName();
            var fileStream = new FileStream(path, FileMode.Append, FileAccess.Write);
            var streamWriter = new StreamWriter(fileStream);
            streamWriter.BaseStream.Seek(0, SeekOrigin.End);
            streamWriter.WriteLine(sFileData);
            streamWriter.Flush();
            streamWriter.Close();
            return path;
        }

        /// <summary>
        /// Returns an empty string on success and an error message otherwise. The file must exist
        /// on disk before it is started through the shell, and the method does not wait for the
        /// process to finish.
        /// </summary>
        public string LaunchEXE(string sEXEFilenameAndPath, string sArguments, string sFriendlyEXEName)
        {
            string sError = string.Empty;
            string sEXE = sEXEFilenameAndPath;
            if (!string.IsNullOrEmpty(sEXE) && File.Exists(sEXE))
            {
                try
                {
                    var processStartInfo = new ProcessStartInfo
                    {
                        FileName = sEXEFilenameAndPath,
                        Arguments = sArguments,
                        UseShellExecute = true,
                        WindowStyle = ProcessWindowStyle.Normal
                    };

                    Process.Start(processStartInfo);
                    sError = string.Empty;
                }
                catch(Exception ex)
                {
                    sError = $"Unexpected error encountered while attempting to run the file at {sEXE}: {ex.Message}";
                }
            }
            else
            {
                // Substitutes a placeholder so the message never shows an empty path. For example,
                // a null path with friendly name "Viewer" gives "Unable to find Viewer at <unknown
                // file>".
                if(string.IsNullOrEmpty(sEXE)) { sEXE = "<unknown file>"; }
                if (string.IsNullOrEmpty(sFriendlyEXEName))
                {
                    sError = $"Unable to find the EXE at {sEXE}";
                }
                else
                {
                    sError = $"Unable to find {sFriendlyEXEName} at {sEXE}";
                }
                
            }
            return sError;
        }

        public string GetLocalIPAddress()
        {
            // Method 1 
            string localIP = string.Empty;
            _siperrormsg = string.Empty;
            try
            {
                // Connecting a UDP socket sends no packets. It only makes the OS pick a route to
                // the probe address from settings, and the local address on that route becomes the
                // socket's local endpoint.
                using (Socket socket = new Socket(AddressFamily.InterNetwork, SocketType.Dgram, ProtocolType.Udp))
                {
                    socket.Connect(pelvato.Properties.Settings.Default.IPProbeAddress, 65530);
                    // If no endpoint or address comes back, the result is empty and the
                    // alternative scan below runs.
                    localIP = (socket.LocalEndPoint as IPEndPoint)?.Address.ToString() ?? string.Empty;
                }
            }
            catch (Exception ex) { localIP = string.Empty; _siperrormsg = ex.Message; }

            // If IP Address could not be found via first method, try this alt method
            if (string.IsNullOrEmpty(localIP)) 
            {
                // If the first method threw, its message stays in IPErrorMsg even when this
                // alternative finds an address. A failure here replaces that message.
                try
                {
                    localIP = GetLocalIpAddressAlt();
                }
                catch (Exception ex) { localIP = string.Empty; _siperrormsg = ex.Message; }
            }


            return localIP;
        }

        /// <summary>
        /// Scans only interfaces that are up and have a gateway, and within them only non-loopback
        /// IPv4 addresses. A DNS-eligible address assigned by DHCP is returned at once. Otherwise
        /// the first DNS-eligible non-DHCP address wins, then the first non-eligible one. Returns
        /// an empty string when nothing qualifies.
        /// </summary>
        public string GetLocalIpAddressAlt()
        {
            UnicastIPAddressInformation mostSuitableIp = null;

            var networkInterfaces = NetworkInterface.GetAllNetworkInterfaces();

            foreach (var network in networkInterfaces)
            {
                if (network.OperationalStatus == OperationalStatus.Up)
                {
                    var properties = network.GetIPProperties();

                    // An interface with no gateway address is ignored, whatever addresses it
                    // carries.
                    if (properties.GatewayAddresses.Count == 0)
                        continue;

                    foreach (var address in properties.UnicastAddresses)
                    {
                        if (address.Address.AddressFamily != AddressFamily.InterNetwork)
                            continue;

                        if (IPAddress.IsLoopback(address.Address))
                            continue;

                        if (!address.IsDnsEligible)
                        {
                            if (mostSuitableIp == null)
                                mostSuitableIp = address;
                            continue;
                        }

                        // The best IP is the IP got from DHCP server
                        if (address.PrefixOrigin != PrefixOrigin.Dhcp)
                        {
                            // A DNS-eligible candidate replaces a non-eligible one but never an
                            // earlier eligible one.
                            if (mostSuitableIp == null || !mostSuitableIp.IsDnsEligible)
                                mostSuitableIp = address;
                            continue;
                        }

                        // Returning here ends both loops at the first DHCP-assigned, DNS-eligible
                        // IPv4 address.
                        return address.Address.ToString();
                    }
                }
            }

            return mostSuitableIp != null
                ? mostSuitableIp.Address.ToString()
                : "";

        }

        /// <summary>
        /// Returns the service's reply. If the call throws, it returns an empty string and the
        /// exception message is in PostError.
        /// </summary>
        public string UploadMeetResults(string sMeetGUID, string sEventGUID, string sMeetName, string sEventName, string sPostedBy, string sXMLData, bool bSendToTestSite)
        {
            string sResult = string.Empty;
            // PostError is cleared at the start of each call that stores its error there, so it
            // holds only this call's error.
            _posterror = string.Empty;
            try
            {
                // SecurityProtocol is an AppDomain-wide setting, so TLS 1.2 applies to this proxy
                // and to any later web request in the process.
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12 ;
                using (var pr = new PostLiveResults())
                {
                    sResult = pr.UploadEventResults(sMeetGUID, sEventGUID, sMeetName, sEventName, sPostedBy, sXMLData);
                }
            }
            catch (Exception ex) { _posterror = ex.Message;  }
            return sResult;
        }

        /// <summary>
        /// Same contract as UploadMeetResults: the reply on success, otherwise an empty string with
        /// the exception message in PostError. The data, ID and CRC go to the service unchanged.
        /// </summary>
        public string PostLiveScores(string sData, string sID, int lCRC)
        {
            string sResult = string.Empty;
            _posterror = string.Empty;
            try
            {
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
                using (var pr = new PostLiveResults())
                {
                    sResult = pr.PostResults(sData, sID, lCRC);
                }
            }
            catch (Exception ex) { _posterror = ex.Message; }

            return sResult;
        }

        public void AddInterval()
        {
            // Stamps the current time. cDiveIntervals keeps only the latest 20 stamps and drops
            // the oldest when a 21st arrives.
            _intervals.AddInterval();
        }

        public double AverageInterval() 
        {
            // cDiveIntervals averages the gaps between sorted stamps, leaving out gaps over 120
            // seconds. Stamps at 0, 30, 90 and 400 s give gaps of 30, 60 and 310, so 310 is
            // dropped and the result is 45. With fewer than two stamps, or no gap of 120 s or
            // less, the result is 0.
            return _intervals.AverageSeconds();
        }

        // Check if PC has an internet connection
        public bool HasInternetAccess()
        {
            // This is the timeout for each HEAD request below.
            int timeoutMilliseconds = 2000; // 2 seconds hardcoded

            // Check if any network interfaces are up
            try
            {
                // A local check runs first and makes no network request. If no interface other
                // than loopback or tunnel is up, or the enumeration throws, the method returns
                // false at once.
                NetworkInterface[] networkInterfaces = NetworkInterface.GetAllNetworkInterfaces();
                if (networkInterfaces == null || networkInterfaces.Length == 0)
                {
                    return false;
                }

                // check top see if any interface is up
                bool anyInterfaceUp = false;
                foreach (NetworkInterface ni in networkInterfaces)
                {
                    if (ni.NetworkInterfaceType != NetworkInterfaceType.Loopback &&
                        ni.NetworkInterfaceType != NetworkInterfaceType.Tunnel &&
                        ni.OperationalStatus == OperationalStatus.Up)
                    {
                        anyInterfaceUp = true;
                        break;
                    }
                }

                if (!anyInterfaceUp)
                {
                    return false;
                }
            }
            catch
            {
                return false;
            }

            // Try to connect to some known services (in parallel to improve performance)
            string[] checkDomains = { "www.microsoft.com", "www.google.com", "www.cloudflare.com", "www.github.com" };
            bool hasConnection = false;
            object lockObject = new object();

            // Runs up to four requests at once, one per domain. Parallel.For returns only after
            // every iteration has ended, so one slow host can still delay the result up to the
            // timeout.
            Parallel.For(0, checkDomains.Length, new ParallelOptions { MaxDegreeOfParallelism = 4 }, i =>
            {
                // Skip the remaining checks once a connection has been found
                if (hasConnection) { return; }
                try
                {
                    // Use HTTP HEAD request
                    HttpWebRequest request = (HttpWebRequest)WebRequest.Create($"http://{checkDomains[i]}");
                    request.Method = "HEAD";
                    request.Timeout = timeoutMilliseconds;
                    request.KeepAlive = false;
                    // With redirects off, a redirect status such as 301 comes back as a response
                    // that is not 200, so it does not count as a connection here.
                    request.AllowAutoRedirect = false;

                    // GetResponse throws for error statuses and timeouts. Those exceptions land in
                    // the empty catch and leave the flag unchanged.
                    using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                    {
                        if (response.StatusCode == HttpStatusCode.OK)
                        {
                            // Several iterations may succeed. Each one can only set the flag from
                            // false to true, never back.
                            lock (lockObject)
                            {
                                hasConnection = true;
                            }
                        }
                    }
                }
                catch
                {
                }
            });

            // Try one more method if all the above fail
            if (!hasConnection)
            {
                try
                {
                    // This endpoint answers 204; a 200 from something between here and the server
                    // counts too, as it does for the checks above.
                    HttpWebRequest request = (HttpWebRequest)WebRequest.Create("http://clients3.google.com/generate_204");
                    request.Method = "HEAD";
                    request.Timeout = timeoutMilliseconds;
                    request.KeepAlive = false;
                    request.AllowAutoRedirect = false;

                    using (HttpWebResponse response = (HttpWebResponse)request.GetResponse())
                    {
                        // A 204 or a 200 counts as connected. Any other status, or any exception,
                        // leaves the result false.
                        hasConnection = response.StatusCode == HttpStatusCode.NoContent || response.StatusCode == HttpStatusCode.OK;
                    }
                }
                catch
                {
                    hasConnection = false;
                }
            }

            return hasConnection;
        }

        /// <summary>
        /// Returns the ruleset service's reply for the given list. Exceptions are not caught here,
        /// so a failure reaches the caller as an exception and PostError is left as it was.
        /// </summary>
        public string CheckTheseRulesForUpdates(string sGovbodyList)
        {
            string sResult = string.Empty;

            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
            using (RulesetServices ms = new RulesetServices())
            {
                sResult = ms.CheckForUpdates(sGovbodyList);
            }
            return sResult;
        }

        /// <summary>
        /// On failure it returns an empty string and puts ex.ToString() in PostError, so the stored
        /// text includes the stack trace.
        /// </summary>
        public string GetGovBodyRules(string sGovbody)
        {
            string sXML = string.Empty;
            _posterror = string.Empty;
            try
            {
                ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;

                using (RulesetServices ms = new RulesetServices())
                {
                    sXML = ms.GetRules(sGovbody);
                }

            }
            catch (Exception ex)
            {
                _posterror = ex.ToString();
            }
            return sXML;

        }

        public void PauseProcess(int PauseMilliseconds)
        {
            // Blocks the calling thread. Thread.Sleep throws for any negative value other than -1.
            System.Threading.Thread.Sleep(PauseMilliseconds);
        }

        public void CheckForUpdates(string licenseUser, string curVersion, bool isSilent)
        {
            var u = new UpdateManager();
            // A new UpdateManager is created for each call and always receives false as its fourth
            // argument.
            u.CheckForUpdates(licenseUser, curVersion, isSilent, false);
        }


        // INI: Read value from an INI File
        public string ReadIniValue(string iniFile, string section, string key)
        {
            // Passes the call straight to INIFileUtils, which decides what a missing file or key
            // returns.
            return INIFileUtils.ReadIniValue(iniFile, section, key);
        }

        // INI: Write value to an INI File
        public bool WriteIniValue(string iniFile, string section, string key, string value)
        {
            return INIFileUtils.WriteIniValue(iniFile, section, key, value);
        }


        // Download the latest report definition file if there is a newer one from melbeDex
        public void DownloadReportDefinitionFile(string appPath, bool isSilent)
        {
            // A new manager is created for each call. The application path and the silent flag go
            // through unchanged.
            var u = new melbeDexReportFileManager();
            u.DownloadReportDefinitionFile(appPath, isSilent);
        }

        #region Section.key Application Storage (Transparent format replacement for registry access)

        /// <summary>
        /// Read a value from the melbeDex Application Settings Storage using Section.key format
        /// This method provides the same interface as registry access but stores to XML app settings
        /// </summary>
        public string AppSettingRead(string section, string key)
        {
            // Each call builds a new manager that opens the config file again, so a value written
            // earlier is read back from disk. Section and key are joined with a dot: DBSettings
            // and dbpath become DBSettings.dbpath. A missing key reads back as an empty string.
            AppSettingsManager manager = new AppSettingsManager();
            manager.IsDev = _isdev;
            return manager.ReadAppSetting(section + "." + key);
        }

        /// <summary>
        /// Write a value to the melbeDex Application Settings Storage using Section.key format
        /// This method provides the same interface as registry access but stores to XML app settings
        /// </summary>
        public void AppSettingWrite(string section, string key, string keyvalue)
        {
            // Adds the key if it is absent, otherwise overwrites it, and saves at once.
            // AppSettingsManager only logs failures to its error file, so the caller gets no sign
            // that a write failed.
            AppSettingsManager manager = new AppSettingsManager();
            manager.IsDev = _isdev;
            manager.WriteAppSetting(section + "." + key, keyvalue);
        }

        /// <summary>
        /// Import an existing INI file INto the project settings XML file
        /// This method to enable one-time copy of INI settings into the app setting store
        /// </summary>
        public void ImportIniToConfig(string iniFilePath)
        {
            // Copies only keys that are not already in the config, so running the import again
            // leaves existing values alone. A missing INI file is logged and skipped.
            AppSettingsManager manager = new AppSettingsManager();
            manager.IsDev = _isdev;
            manager.ImportIniToConfig(iniFilePath);
        }
        #endregion






    }
}
