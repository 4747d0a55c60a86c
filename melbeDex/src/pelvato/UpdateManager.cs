using System;
using System.Windows.Forms;
using pelvato.webrefeDiveUpdateService;

namespace pelvato
{
    /// <summary>
    /// Asks the update service whether a newer version than curVersion is out. The service answers
    /// with a message about the newer version, or with an empty string when curVersion is current.
    /// </summary>
    internal class UpdateManager
    {
        public void CheckForUpdates(string licenseUser, string curVersion, bool isSilent, bool reserved)
        {
            try
            {
                string sMessage;
                using (var service = new UpdateService())
                {
                    sMessage = service.CheckForUpdate(licenseUser, curVersion);
                }

                if (!string.IsNullOrEmpty(sMessage))
                {
                    MessageBox.Show(sMessage, "Update Available", MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
                else if (!isSilent)
                {
                    MessageBox.Show("You are running the latest version.", "No Update Available",
                                    MessageBoxButtons.OK, MessageBoxIcon.Information);
                }
            }
            catch (Exception ex)
            {
                if (!isSilent)
                {
                    MessageBox.Show($"Error checking for updates: {ex.Message}",
                                    "Update Error",
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Error);
                }
            }
        }
    }
}
