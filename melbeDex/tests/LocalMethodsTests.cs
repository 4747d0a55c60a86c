/*
 * Exercises extGeneral and extDatabase against temp files, a shell script, a local fake proxy and
 * the executable's configuration file. Tests that change process-wide state, such as the default
 * web proxy, restore it in finally blocks.
 */
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Text;
using System.Threading;
using melbeDex.Extensions.Database;
using melbeDex.Extensions.General;
using Xunit;

namespace pelvaTo.Tests
{
    /// <summary>The methods of extGeneral and extDatabase that need no server.</summary>
    public class LocalMethodsTests
    {
        /// <summary>
        /// xUnit builds a new class instance for each test, so recorded intervals never carry over
        /// between tests.
        /// </summary>
        private readonly extGeneral _general = new extGeneral();

        /// <summary>
        /// A GUID name keeps every path unique, and nothing here deletes the files afterwards.
        /// </summary>
        private static string NewPath(string extension) => Path.Combine(Path.GetTempPath(), Guid.NewGuid() + extension);

        [Fact]
        public void TestFunctionsAnswer()
        {
            Assert.Equal("abc OK", _general.TestFunction("abc"));
            Assert.Equal("abc > Function called", new extDatabase().TestFunction("abc"));
        }

        [Fact]
        public void CallTestEventRaisesTestEventAndDoesNothingWithoutAHandler()
        {
            var database = new extDatabase();
            // The call must not throw while no handler is attached.
            database.CallTestEvent("nobody listens");
            string heard = null;
            database.TestEvent += message => heard = message;

            database.CallTestEvent("hi");

            Assert.Equal("hi", heard);
        }

        [Fact]
        public void CreateTempFileWritesTheDataAndOneNewline()
        {
            string path = _general.CreateTempFile("line one");

            Assert.Equal("line one" + Environment.NewLine, File.ReadAllText(path));
        }

        [Fact]
        public void LaunchEXEStartsAFileThatExists()
        {
            string script = NewPath(".sh"), marker = NewPath(".txt");
            // The script writes a marker to its first argument, so the marker appearing proves the
            // process started and received the arguments. Running it needs a Unix shell and chmod.
            File.WriteAllText(script, "#!/bin/sh\necho started > \"$1\"\n");
            Process.Start("chmod", "+x " + script).WaitForExit();

            // An empty string means the launch was accepted. The process runs on its own, hence
            // the polling for up to 10 seconds.
            Assert.Equal("", _general.LaunchEXE(script, marker, "Script"));

            var clock = Stopwatch.StartNew();
            while (!File.Exists(marker) && clock.Elapsed.TotalSeconds < 10) { Thread.Sleep(50); }
            Assert.True(File.Exists(marker));
        }

        [Fact]
        public void LaunchEXEReportsAMissingFile()
        {
            // A caption becomes part of the message; an empty or null caption gives "the EXE", and
            // an empty path gives "<unknown file>".
            Assert.Equal("Unable to find Scorer at /no/such.exe", _general.LaunchEXE("/no/such.exe", "", "Scorer"));
            Assert.Equal("Unable to find the EXE at /no/such.exe", _general.LaunchEXE("/no/such.exe", "", ""));
            Assert.Equal("Unable to find the EXE at <unknown file>", _general.LaunchEXE("", "", null));
        }

        [Fact]
        public void AverageIntervalAveragesTheGapsBetweenDives()
        {
            // No intervals and one interval both average 0, because a single time gives no gap.
            Assert.Equal(0, _general.AverageInterval());
            _general.AddInterval();
            Assert.Equal(0, _general.AverageInterval());
            _general.PauseProcess(300);
            _general.AddInterval();

            // A 300 ms pause gives a gap of about 0.3 seconds; the upper bound of 5 leaves room
            // for slow machines.
            Assert.InRange(_general.AverageInterval(), 0.3, 5);
        }

        [Fact]
        public void AverageSecondsLeavesOutGapsOverTwoMinutes()
        {
            var intervals = new cDiveIntervals();
            var start = DateTime.Now;
            // Reflection fills the private list directly so that the gaps have exact lengths.
            var dates = (List<DateTime>)typeof(cDiveIntervals).GetField("_dates", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(intervals);
            dates.AddRange(new[] { start, start.AddSeconds(40), start.AddSeconds(100), start.AddSeconds(400) });

            // The gaps are 40, 60 and 300 seconds. The 300 is over two minutes and dropped, so (40
            // + 60) / 2 = 50.
            Assert.Equal(50, intervals.AverageSeconds(), 3);

            dates.RemoveAt(1);
            dates.RemoveAt(1);
            // Only start and start+400 remain; their single 400-second gap is dropped, which
            // leaves nothing and gives 0.
            Assert.Equal(0, intervals.AverageSeconds());
        }

        [Fact]
        public void PauseProcessWaitsAtLeastTheTimeAsked()
        {
            var clock = Stopwatch.StartNew();
            _general.PauseProcess(200);
            Assert.True(clock.ElapsedMilliseconds >= 200);
        }

        [Fact]
        public void HasInternetAccessIsFalseWithNoWayOutAndTrueWhenTheLastCheckAnswers204()
        {
            // This first assertion assumes the test machine has no route to the internet.
            Assert.False(_general.HasInternetAccess());

            // A proxy on this machine refuses the sites and answers generate_204 with its 204.
            var proxy = new TcpListener(IPAddress.Loopback, 0);
            proxy.Start();
            // The thread loops until proxy.Stop makes AcceptTcpClient throw a SocketException,
            // which ends it.
            new Thread(() =>
            {
                try
                {
                    while (true)
                    {
                        using (var client = proxy.AcceptTcpClient())
                        {
                            var stream = client.GetStream();
                            // A proxied request line holds the full URL, so the first line alone
                            // shows which site was asked for.
                            string request = new StreamReader(stream).ReadLine();
                            byte[] answer = Encoding.ASCII.GetBytes(request.Contains("generate_204")
                                ? "HTTP/1.1 204 No Content\r\nConnection: close\r\n\r\n"
                                : "HTTP/1.1 503 Service Unavailable\r\nContent-Length: 0\r\nConnection: close\r\n\r\n");
                            stream.Write(answer, 0, answer.Length);
                        }
                    }
                }
                catch (SocketException) { }
            }) { IsBackground = true }.Start();
            IWebProxy before = WebRequest.DefaultWebProxy;
            // LocalEndpoint prints as address:port, which points every default-proxy request at
            // the listener.
            WebRequest.DefaultWebProxy = new WebProxy("http://" + proxy.LocalEndpoint);
            try { Assert.True(_general.HasInternetAccess()); }
            finally { WebRequest.DefaultWebProxy = before; proxy.Stop(); }
        }

        [Fact]
        public void IniValuesWrittenAreReadBackAndOtherLinesStay()
        {
            string ini = NewPath(".ini");
            File.WriteAllLines(ini, new[] { "; settings", "[Database]", "Path=C:\\meet.mdb", "", "[Other]", "Key=kept" });

            // A case-insensitive match replaces the line, and the key keeps the spelling passed
            // in, so it becomes "PATH".
            Assert.True(_general.WriteIniValue(ini, "database", "PATH", "D:\\new.mdb"));
            // A new key goes after the section's last non-blank entry, which is before the blank
            // line.
            Assert.True(_general.WriteIniValue(ini, "Database", "User", "admin"));
            // A missing section is appended at the end of the file together with its key.
            Assert.True(_general.WriteIniValue(ini, "Added", "Key", "new"));

            Assert.Equal(new[] { "; settings", "[Database]", "PATH=D:\\new.mdb", "User=admin", "", "[Other]", "Key=kept", "[Added]", "Key=new" },
                         File.ReadAllLines(ini));
            Assert.Equal("admin", _general.ReadIniValue(ini, "DATABASE", "user"));
            Assert.Equal("kept", _general.ReadIniValue(ini, "Other", "Key"));
        }

        [Fact]
        public void IniValuesMissingReadAsEmptyAndAnUnwritableFileFails()
        {
            string ini = NewPath(".ini");
            // A file that doesn't exist reads as empty, and the following write creates it.
            Assert.Equal("", _general.ReadIniValue(ini, "Database", "Path"));
            Assert.True(_general.WriteIniValue(ini, "Database", "Path", "x"));
            Assert.Equal("", _general.ReadIniValue(ini, "Missing", "Path"));
            Assert.Equal("", _general.ReadIniValue(ini, "Database", "Missing"));

            // A path inside a file cannot be created, so the write returns false instead of
            // throwing.
            Assert.False(_general.WriteIniValue(Path.Combine(ini, "no", "such.ini"), "Database", "Path", "x"));
        }

        [Fact]
        public void AppSettingWrittenIsReadBackThroughANewObject()
        {
            // A unique section keeps runs from colliding in the shared configuration file.
            string section = "S" + Guid.NewGuid().ToString("N");
            _general.AppSettingWrite(section, "dbpath", "C:\\meet.mdb");

            // A new object reads the value back, which shows the value lives in the configuration
            // file and not in the instance.
            Assert.Equal("C:\\meet.mdb", new extGeneral().AppSettingRead(section, "dbpath"));
            var config = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None);
            // The value is stored under the key "section.dbpath" in appSettings.
            Assert.Equal("C:\\meet.mdb", config.AppSettings.Settings[section + ".dbpath"].Value);
        }

        [Fact]
        public void ImportIniToConfigAddsKeysAndKeepsValuesAlreadyThere()
        {
            string section = "S" + Guid.NewGuid().ToString("N");
            string ini = NewPath(".ini");
            File.WriteAllLines(ini, new[] { $"[{section}]", "kept=from ini", "added=\"quoted\"" });
            _general.AppSettingWrite(section, "kept", "from config");

            // The key already in the configuration keeps its value, and the new key arrives with
            // its quotes stripped.
            _general.ImportIniToConfig(ini);
            int count = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings.Settings.Count;
            // The count is taken after the first import, so importing an ini that doesn't exist
            // must add nothing.
            _general.ImportIniToConfig(NewPath(".ini"));

            Assert.Equal(count, ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None).AppSettings.Settings.Count);
            Assert.Equal("from config", _general.AppSettingRead(section, "kept"));
            Assert.Equal("quoted", _general.AppSettingRead(section, "added"));
        }
    }
}
