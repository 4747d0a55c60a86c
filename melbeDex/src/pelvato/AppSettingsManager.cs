using System;
using System.Configuration;
using System.Reflection;
using System.IO;
using System.Collections.Generic;

namespace pelvato
{
    /// <summary>
    /// A class to handle application settings persistence using XML app settings store
    /// Maintains transparency with existing INI file interface
    /// </summary>
    public class AppSettingsManager
    {
        private bool _isDev = false;
        public bool IsDev { set { _isDev = value; } }

        /// <summary>
        /// Name of the file errors are logged to
        /// </summary>
        private const string ErrorLogFile = "generalerrors.txt";

        /// <summary>
        /// Import an existing INI file into the project settings XML file
        /// </summary>
        public void ImportIniToConfig(string iniFilePath)
        {

            try
            {
                // A missing file is only logged and nothing is thrown, so callers cannot tell that
                // nothing was imported.
                if (!File.Exists(iniFilePath))
                {
                    LogError($"INI file not found: {iniFilePath}");
                    return;
                }

                // Parse INI file into sections and keys
                Dictionary<string, Dictionary<string, string>> iniSections = ParseIniFile(iniFilePath);

                // Open configuration for updating
                Configuration config = OpenConfigFile();

                // Ensure appSettings section exists
                if (config.Sections["appSettings"] == null)
                {
                    config.Sections.Add("appSettings", new AppSettingsSection());
                    // Saved at once so that the per-key writes, which open a fresh copy of the
                    // config, find the section.
                    config.Save(ConfigurationSaveMode.Modified);
                }

                // Add each INI section/key to the config using Section.Key naming convention
                // Only import if the key doesn't already exist in the config
                foreach (var section in iniSections)
                {
                    string sectionName = section.Key;

                    foreach (var kvp in section.Value)
                    {
                        string key = $"{sectionName}.{kvp.Key}";

                        // Check if this key already exists in the config
                        bool keyExists = false;
                        // Existing keys are never overwritten, so running the import again only
                        // adds keys that were missing. Values already in the config win.
                        if (config.AppSettings.Settings[key] != null)
                        {
                            keyExists = true;
                        }

                        // Only write if the key doesn't already exist
                        if (!keyExists)
                        {
                            WriteAppSetting(key, kvp.Value);
                        }
                    }
                }


            }
            catch (Exception ex)
            {
                LogError($"Error importing INI file: {ex.Message}", ex);
            }
        }

        // Parse an INI file into a dictionary of sections and key-value pairs
        private Dictionary<string, Dictionary<string, string>> ParseIniFile(string iniFilePath)
        {
            // Section and key names are compared without regard to case, so "[db]" and "[DB]"
            // merge into one section. For a repeated key, the last value read wins.
            var result = new Dictionary<string, Dictionary<string, string>>(StringComparer.OrdinalIgnoreCase);

            string[] lines = File.ReadAllLines(iniFilePath);
            string currentSection = "";

            foreach (string line in lines)
            {
                string trimmedLine = line.Trim();

                // Skip empty lines and comments
                if (string.IsNullOrWhiteSpace(trimmedLine) || trimmedLine.StartsWith(";") || trimmedLine.StartsWith("#"))
                    continue;

                // Check for section header
                if (trimmedLine.StartsWith("[") && trimmedLine.EndsWith("]") && trimmedLine.Length > 2)
                {
                    currentSection = trimmedLine.Substring(1, trimmedLine.Length - 2);
                    if (!result.ContainsKey(currentSection))
                    {
                        result[currentSection] = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                    }
                    continue;
                }

                // Check for key=value pair
                int equalIndex = trimmedLine.IndexOf('=');
                // An index above zero requires a key name before the '=', so a line like "=x" is
                // dropped.
                if (equalIndex > 0)
                {
                    string key = trimmedLine.Substring(0, equalIndex).Trim();
                    string value = trimmedLine.Substring(equalIndex + 1).Trim();

                    // Remove quotes if present
                    if ((value.StartsWith("\"") && value.EndsWith("\"")) ||
                        (value.StartsWith("'") && value.EndsWith("'")))
                    {
                        value = value.Substring(1, value.Length - 2);
                    }

                    // If no current section, use an empty section name
                    if (string.IsNullOrEmpty(currentSection))
                    {
                        // Keys before the first header go into the "" section and are stored as
                        // ".key".
                        if (!result.ContainsKey(""))
                        {
                            result[""] = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
                        }
                        result[""][key] = value;
                    }
                    else
                    {
                        result[currentSection][key] = value;
                    }
                }
            }


            return result;
        }

        /// <summary>
        /// Read a value from the app settings storage using the existing INI key format (eg: "DBSettings.dbpath")
        /// </summary>
        public string ReadAppSetting(string key)
        {
            try
            {
                Configuration config = OpenConfigFile();
                
                if (config.AppSettings != null)
                {
                    var settings = config.AppSettings.Settings;
                    if(settings[key] != null) { return settings[key].Value; }
                   
                }


                return string.Empty;
            }
            catch (Exception ex)
            {
                LogError($"Error reading setting '{key}' from config: {ex.Message}", ex);
                return string.Empty;
            }
        }

        /// <summary>
        /// Write a value to the app settings using the existing INI key format
        /// </summary>
        public void WriteAppSetting(string key, string keyvalue)
        {
            try
            {
                Configuration config = OpenConfigFile();

                // Ensure appSettings section exists
                if (config.AppSettings == null)
                {
                    // Sections.Add does not make config.AppSettings non-null, so the next line can
                    // still throw. The catch below logs that and nothing is written.
                    config.Sections.Add("appSettings", new AppSettingsSection());
                }

                var settings = config.AppSettings.Settings;
                
                // Add or update the setting
                if (settings[key] == null)
                {
                    settings.Add(key, keyvalue);
                }
                else
                {
                    settings[key].Value = keyvalue;
                }

                // Save the configuration to disk
                config.Save(ConfigurationSaveMode.Modified);

                // Refresh ConfigurationManager to pick up the changes
                ConfigurationManager.RefreshSection("appSettings");
            }
            catch (Exception ex)
            {
                // The value is written to the log in plain text, so any sensitive settings will
                // show up in the log file.
                LogError($"Error writing setting '{key}' with value '{keyvalue}' to config: {ex.Message}", ex);
            }
        }

        /// <summary>
        /// Open the configuration file (either standard or from project)
        /// </summary>
        private Configuration OpenConfigFile()
        {
            // If the first attempt fails, a fixed file name next to this assembly is tried. Errors
            // from that attempt are not caught here and reach the caller.
            try
            {
                if (_isDev == true)
                {
                    // Use hardcoded project path
                    string configFilePath = System.IO.Path.Combine(
                        @"C:\Projects\OldCode\EZMeet_V2\VBProject",
                        "edivemain.exe.config");

                    ExeConfigurationFileMap map = new ExeConfigurationFileMap();
                    map.ExeConfigFilename = configFilePath;
                    return ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None);
                }
                else
                {
                    // Normal operation - use the executable's config
                    return ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
                }

            }
            catch (Exception ex)
            {
                LogError($"Failed to open config using automatic detection: {ex.Message}", ex);
                
                // If all else fails, try with basic path guessing as last resort
                string appDir = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
                string fallbackPath = System.IO.Path.Combine(appDir, "edivemain.exe.config");
                
                ExeConfigurationFileMap map = new ExeConfigurationFileMap();
                map.ExeConfigFilename = fallbackPath;
                return ConfigurationManager.OpenMappedExeConfiguration(map, ConfigurationUserLevel.None);
            }
        }

        private void LogError(string message, Exception ex = null)
        {
            try
            {
                // The log is append-only and is never trimmed. Any failure while logging is
                // swallowed so that logging cannot throw.
                string timestamp = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                string logMessage = $"[{timestamp}] {message}";
                
                if (ex != null)
                {
                    logMessage += $"\r\nStack Trace: {ex.StackTrace}";
                }

                string logPath;
                if (_isDev == true)
                {
                    logPath = System.IO.Path.Combine(@"C:\Projects\OldCode\EZMeet_V2\VBProject", ErrorLogFile);
                }
                else
                {
                    logPath = System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, ErrorLogFile);
                }

                File.AppendAllText(logPath, logMessage + "\r\n\r\n");
            }
            catch
            {

            }
        }





    }
}
