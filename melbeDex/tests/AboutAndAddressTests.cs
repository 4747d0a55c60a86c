/*
 * Runs the About dialog through Dialogs.Run and checks the local IP lookup against a probe address
 * taken from the settings. The lookup test reads the fallback's failure first, then compares it
 * with the error message reported when the probe host can't be resolved.
 */
using System;
using melbeDex.Extensions.About;
using melbeDex.Extensions.General;
using pelvato.Properties;
using Xunit;

namespace pelvaTo.Tests
{
    public class AboutAndAddressTests
    {
        [Fact]
        public void ShowAboutDialogShowsTheVersionAndReleaseDate()
        {
            var about = new extAbout { SoftwareVersion = "5.1", ReleaseDate = "2026-11-30" };

            var shown = Dialogs.Run(about.ShowAboutDialog);

            // Describe joins texts with "|", so "|5.1|" matches only when the version is the whole
            // text of a control or of the message. Assert.Single requires exactly one dialog to
            // open.
            Assert.Contains("|5.1|", Assert.Single(shown));
            Assert.Contains("|2026-11-30|", shown[0]);
        }

        [Fact]
        public void GetLocalIPAddressAnswersTheProbesAddressOrTellsWhyTheFallbackFailed()
        {
            var general = new extGeneral();
            string fallbackError = null, probe = Settings.Default.IPProbeAddress;
            try { general.GetLocalIpAddressAlt(); } catch (Exception ex) { fallbackError = ex.Message; }
            try
            {
                Settings.Default["IPProbeAddress"] = "127.0.0.1";
                Assert.Equal("127.0.0.1", general.GetLocalIPAddress());
                Assert.Equal("", general.IPErrorMsg);

                // A name under the reserved .invalid domain never resolves, which forces the
                // fallback path.
                Settings.Default["IPProbeAddress"] = "no-such-host.invalid";
                general.GetLocalIPAddress();
                Assert.NotNull(fallbackError);
                Assert.Equal(fallbackError, general.IPErrorMsg);
            }
            finally { Settings.Default["IPProbeAddress"] = probe; }
        }
    }
}
