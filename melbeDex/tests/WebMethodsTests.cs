/*
 * Checks the general web methods of extGeneral end to end against a local StubServer on a loopback
 * HTTP port, working on the test data folder. StartStub runs from a static field initializer: it
 * picks a free port, starts the server there, and repoints the application settings for the three
 * SOAP services at it. Each test calls one web method, then checks what it returned, the PostError
 * text, the files written, and the dialogs captured by Dialogs.Run. Because the server is static,
 * it keeps its state across tests, such as the per-ID post counts.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Windows.Forms;
using melbeDex.Extensions.General;
using pelvato.Properties;
using VendorServices;
using Xunit;

namespace pelvaTo.Tests
{
    /// <summary>The web methods of extGeneral, run against the stand-in in stubs/.</summary>
    public class WebMethodsTests
    {
        /// <summary>
        /// Static initializers run in textual order, so Data is set before StartStub passes it to
        /// the server.
        /// </summary>
        private static readonly string Data = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data");
        private static readonly string Server = StartStub();
        /// <summary>
        /// xUnit makes a new instance of the class for each test, so each test gets a fresh
        /// extGeneral with its own PostError.
        /// </summary>
        private readonly extGeneral _general = new extGeneral();

        private static string StartStub()
        {
            // Binding port 0 lets the operating system choose a free port; the probe is stopped so
            // the server can bind the same port.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            new StubServer(port, Data).Start();
            string server = $"http://127.0.0.1:{port}";
            // These paths match the three .asmx paths the server accepts; any other path gets its
            // 404 reply.
            Settings.Default["CEServiceRef_PostLiveResults"] = server + "/webservices/PostLiveResults.asmx";
            Settings.Default["webrefRulesetServices_RulesetServices"] = server + "/webservices/RulesetServices.asmx";
            Settings.Default["webrefeDiveUpdateService_UpdateService"] = server + "/webservices/UpdateService.asmx";
            return server;
        }

        [Fact]
        public void UploadMeetResultsStoresTheXml()
        {
            // "<results />" is 11 UTF-8 bytes, hence "Stored 11 bytes"; the server names the
            // upload file from the meet and event IDs joined by an underscore.
            string answer = _general.UploadMeetResults("meet1", "event1", "County Open", "1m Girls", "tester", "<results />", false);

            Assert.Equal("Stored 11 bytes of results for County Open, 1m Girls.", answer);
            Assert.Equal("<results />", File.ReadAllText(Path.Combine(Data, "uploads", "meet1_event1.xml")));
            Assert.Equal("", _general.PostError);
        }

        [Fact]
        public void UploadMeetResultsWithEmptyXmlSetsPostError()
        {
            // The server answers empty XML with a SOAP fault carrying this message, and the method
            // is expected to return "" and keep the message in PostError.
            Assert.Equal("", _general.UploadMeetResults("meet1", "event2", "County Open", "3m Boys", "tester", "", false));
            Assert.Contains("No results XML was sent.", _general.PostError);
        }

        [Fact]
        public void PostLiveScoresAnswersAndAFailedPostSetsPostError()
        {
            // A new GUID gives an ID with no earlier posts, so the server's count for it starts at
            // zero.
            string id = Guid.NewGuid().ToString();
            _general.PostLiveScores("<scores />", id, 7);
            Assert.Equal($"Posted {id}: 2 post(s).", _general.PostLiveScores("<scores2 />", id, 8));
            Assert.Equal("", _general.PostError);

            // An empty ID faults before the count changes, so the next post for id gives 3, not 4,
            // and clears PostError.
            Assert.Equal("", _general.PostLiveScores("<scores />", "", 9));
            Assert.Contains("No ID was sent.", _general.PostError);

            Assert.Equal($"Posted {id}: 3 post(s).", _general.PostLiveScores("<scores3 />", id, 10));
            Assert.Equal("", _general.PostError);
        }

        [Fact]
        public void GetGovBodyRulesAnswersTheRulesOrSetsPostError()
        {
            Assert.Equal(File.ReadAllText(Path.Combine(Data, "rules", "FINA.xml")), _general.GetGovBodyRules("FINA"));

            Assert.Equal("", _general.GetGovBodyRules("NOBODY"));
            Assert.Contains("Unknown governing body NOBODY.", _general.PostError);

            // A successful call after the failed one must leave PostError empty again.
            _general.GetGovBodyRules("FINA");
            Assert.Equal("", _general.PostError);
        }

        [Fact]
        public void CheckTheseRulesForUpdatesAnswersTheChangedBodies()
        {
            // The test passes only if rules/FINA.xml has version 2025.1 and NFHS.xml has another
            // version; NOBODY has no file and is left out.
            Assert.Equal("NFHS", _general.CheckTheseRulesForUpdates("FINA=2025.1,NFHS=2020.1,NOBODY=1"));
        }

        [Fact]
        public void CheckForUpdatesTellsOfANewerVersionAndIsQuietWhenSilentAndCurrent()
        {
            // With latestversion.txt at 5.2.0, 5.1.0 compares lower, so the update text comes
            // back; at 5.2.0 the answer is empty and no dialog is expected.
            var shown = Dialogs.Run(() => _general.CheckForUpdates("tester", "5.1.0", true));
            Assert.Contains("Update Available|Version 5.2.0 is available.", Assert.Single(shown));

            Assert.Empty(Dialogs.Run(() => _general.CheckForUpdates("tester", "5.2.0", true)));
        }

        [Fact]
        public void DownloadReportDefinitionFileSavesTheFileAndClosesItsForm()
        {
            // A unique temp folder means the file checks see only this test's output.
            string appPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
            // The settings are shared, so each download test sets its own address.
            Settings.Default["ReportDefinitionUrl"] = Server + "/downloads/melbeDexReports.xml";

            var shown = Dialogs.Run(() => _general.DownloadReportDefinitionFile(appPath, false));

            Assert.Equal(File.ReadAllText(Path.Combine(Data, "melbeDexReports.xml")), File.ReadAllText(Path.Combine(appPath, "melbeDexReports.xml")));
            Assert.Contains("Download Complete", Assert.Single(shown));
            Assert.Empty(Application.OpenForms);
        }

        [Fact]
        public void SilentDownloadReportDefinitionFileSavesTheFile()
        {
            string appPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
            Settings.Default["ReportDefinitionUrl"] = Server + "/downloads/melbeDexReports.xml";

            var shown = Dialogs.Run(() => _general.DownloadReportDefinitionFile(appPath, true));

            Assert.True(File.Exists(Path.Combine(appPath, "melbeDexReports.xml")));
            Assert.Empty(shown);
        }

        [Fact]
        public void DownloadReportDefinitionFileFromAMissingAddressSavesNothing()
        {
            string appPath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName;
            // The server serves only the report path, so this address gets a 404 and no file or
            // open form may remain.
            Settings.Default["ReportDefinitionUrl"] = Server + "/downloads/missing.xml";

            Assert.Empty(Dialogs.Run(() => _general.DownloadReportDefinitionFile(appPath, true)));

            Assert.Empty(Directory.GetFiles(appPath));
            Assert.Empty(Application.OpenForms);
        }
    }
}
