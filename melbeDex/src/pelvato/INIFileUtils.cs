using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace pelvato
{
    /// <summary>
    /// Reads and writes keys of INI files in managed code. Section and key names match without
    /// regard to case; every line that is not written stays as it was.
    /// </summary>
    public static class INIFileUtils
    {
        /// <summary>
        /// Returns the value, or an empty string when the file, section or key is missing.
        /// </summary>
        public static string ReadIniValue(string iniFile, string section, string key)
        {
            try
            {
                if (!File.Exists(iniFile)) { return string.Empty; }
                List<string> lines = File.ReadAllLines(iniFile).ToList();
                int index = FindKey(lines, section, key, out _);
                return index < 0 ? string.Empty : lines[index].Substring(lines[index].IndexOf('=') + 1).Trim();
            }
            catch (Exception) { return string.Empty; }
        }

        /// <summary>
        /// Sets the key, adding the file, section or key where missing. Returns false when the
        /// file can't be written.
        /// </summary>
        public static bool WriteIniValue(string iniFile, string section, string key, string value)
        {
            try
            {
                List<string> lines = File.Exists(iniFile) ? File.ReadAllLines(iniFile).ToList() : new List<string>();
                int index = FindKey(lines, section, key, out int insertAt);
                string line = $"{key}={value}";
                if (index >= 0) { lines[index] = line; }
                else if (insertAt >= 0) { lines.Insert(insertAt, line); }
                else { lines.Add($"[{section}]"); lines.Add(line); }
                File.WriteAllLines(iniFile, lines);
                return true;
            }
            catch (Exception) { return false; }
        }

        // Returns the line of the key in the section, or -1. insertAt is the line after the
        // section's last entry, or -1 when the section is missing.
        private static int FindKey(List<string> lines, string section, string key, out int insertAt)
        {
            insertAt = -1;
            bool inSection = false;
            for (int i = 0; i < lines.Count; i++)
            {
                string trimmed = lines[i].Trim();
                if (trimmed.StartsWith("[") && trimmed.EndsWith("]"))
                {
                    inSection = string.Equals(trimmed.Substring(1, trimmed.Length - 2).Trim(), section, StringComparison.OrdinalIgnoreCase);
                    if (inSection) { insertAt = i + 1; }
                    continue;
                }
                if (!inSection || trimmed.Length == 0) { continue; }
                insertAt = i + 1;
                int equalIndex = trimmed.IndexOf('=');
                if (equalIndex > 0 && string.Equals(trimmed.Substring(0, equalIndex).Trim(), key, StringComparison.OrdinalIgnoreCase))
                {
                    return i;
                }
            }
            return -1;
        }
    }
}
