// Stand-in for the vendor's web services and report download server, which can't be had here.
// It answers SOAP 1.1 for the live-results, ruleset and update services and serves the report
// definition file, on 127.0.0.1 at the port given on the command line, working on the files in
// its data folder: rules/BODY.xml (the rules of each governing body, whose root holds a version
// attribute), latestversion.txt, melbeDexReports.xml, and the uploads and live posts it stores.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Security;
using System.Text;
using System.Threading;
using System.Xml;

namespace VendorServices
{
    public class StubServer : IDisposable
    {
        private const string SoapNs = "http://schemas.xmlsoap.org/soap/envelope/";

        private static readonly Dictionary<string, string[]> Services = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase)
        {
            ["/webservices/PostLiveResults.asmx"] = new[] { "UploadEventResults", "PostResults" },
            ["/webservices/RulesetServices.asmx"] = new[] { "GetRules", "CheckForUpdates" },
            ["/webservices/UpdateService.asmx"] = new[] { "CheckForUpdate" },
        };
        private const string ReportPath = "/downloads/melbeDexReports.xml";

        private readonly HttpListener _listener = new HttpListener();
        private readonly Dictionary<string, int> _postCounts = new Dictionary<string, int>();
        private readonly string _data;

        public StubServer(int port, string dataDirectory)
        {
            _data = dataDirectory;
            _listener.Prefixes.Add($"http://127.0.0.1:{port}/");
        }

        public static void Main(string[] args)
        {
            string data = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data");
            var server = new StubServer(int.Parse(args[0]), data);
            server.Start();
            Console.WriteLine($"Listening on http://127.0.0.1:{args[0]}/ with data in {data}");
            Thread.Sleep(Timeout.Infinite);
        }

        public void Start()
        {
            _listener.Start();
            new Thread(() =>
            {
                while (_listener.IsListening)
                {
                    try { Handle(_listener.GetContext()); }
                    catch (Exception) when (!_listener.IsListening) { }
                    catch (HttpListenerException) { }
                }
            }) { IsBackground = true }.Start();
        }

        public void Dispose() => _listener.Close();

        private void Handle(HttpListenerContext context)
        {
            string path = context.Request.Url.AbsolutePath;
            if (context.Request.HttpMethod == "GET" && path.Equals(ReportPath, StringComparison.OrdinalIgnoreCase))
            {
                Reply(context, 200, "text/xml", File.ReadAllText(Path.Combine(_data, "melbeDexReports.xml")));
            }
            else if (context.Request.HttpMethod == "POST" && Services.TryGetValue(path, out string[] methods))
            {
                var request = new XmlDocument();
                using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8)) { request.LoadXml(reader.ReadToEnd()); }
                var nsm = new XmlNamespaceManager(request.NameTable);
                nsm.AddNamespace("soap", SoapNs);
                XmlElement call = request.SelectSingleNode("/soap:Envelope/soap:Body/*", nsm) as XmlElement;
                string method = call?.LocalName;
                try
                {
                    if (!methods.Contains(method)) { throw new InvalidOperationException($"Unknown method {method} at {path}"); }
                    var args = call.ChildNodes.OfType<XmlElement>().ToDictionary(e => e.LocalName, e => e.InnerText);
                    string result = Call(method, name => args.TryGetValue(name, out string v) ? v : string.Empty);
                    Reply(context, 200, "text/xml; charset=utf-8", Envelope(
                        $"<{method}Response xmlns=\"{call.NamespaceURI}\"><{method}Result>{SecurityElement.Escape(result)}</{method}Result></{method}Response>"));
                }
                catch (Exception ex)
                {
                    Reply(context, 500, "text/xml; charset=utf-8", Envelope(
                        $"<soap:Fault><faultcode>soap:Client</faultcode><faultstring>{SecurityElement.Escape(ex.Message)}</faultstring></soap:Fault>"));
                }
            }
            else
            {
                Reply(context, 404, "text/plain", "Not found");
            }
        }

        private string Call(string method, Func<string, string> arg)
        {
            switch (method)
            {
                case "UploadEventResults":
                    string xml = arg("sXMLData");
                    if (string.IsNullOrEmpty(xml)) { throw new ArgumentException("No results XML was sent."); }
                    string uploads = Directory.CreateDirectory(Path.Combine(_data, "uploads")).FullName;
                    File.WriteAllText(Path.Combine(uploads, SafeName($"{arg("sMeetGUID")}_{arg("sEventGUID")}.xml")), xml);
                    return $"Stored {Encoding.UTF8.GetByteCount(xml)} bytes of results for {arg("sMeetName")}, {arg("sEventName")}.";
                case "PostResults":
                    string id = arg("sID");
                    if (string.IsNullOrEmpty(id)) { throw new ArgumentException("No ID was sent."); }
                    string live = Directory.CreateDirectory(Path.Combine(_data, "live")).FullName;
                    File.WriteAllText(Path.Combine(live, SafeName(id + ".txt")), arg("lCRC") + Environment.NewLine + arg("sData"));
                    _postCounts[id] = _postCounts.TryGetValue(id, out int count) ? count + 1 : 1;
                    return $"Posted {id}: {_postCounts[id]} post(s).";
                case "GetRules":
                    string rules = RulesFile(arg("sGovbody"));
                    if (!File.Exists(rules)) { throw new ArgumentException($"Unknown governing body {arg("sGovbody")}."); }
                    return File.ReadAllText(rules);
                case "CheckForUpdates":
                    // The list is BODY=version pairs separated by commas; unknown bodies are passed over.
                    var changed = arg("sGovbodyList").Split(',').Select(p => p.Split('='))
                        .Where(p => p.Length == 2 && File.Exists(RulesFile(p[0].Trim())) && RulesVersion(p[0].Trim()) != p[1].Trim())
                        .Select(p => p[0].Trim());
                    return string.Join(",", changed);
                default:
                    string newest = File.ReadAllText(Path.Combine(_data, "latestversion.txt")).Trim();
                    bool current = Version.TryParse(arg("curVersion"), out Version cur) && Version.TryParse(newest, out Version latest)
                        ? cur >= latest : arg("curVersion") == newest;
                    return current ? string.Empty : $"Version {newest} is available.";
            }
        }

        private string RulesFile(string body) => Path.Combine(_data, "rules", SafeName(body + ".xml"));

        private string RulesVersion(string body)
        {
            var doc = new XmlDocument();
            doc.Load(RulesFile(body));
            return doc.DocumentElement.GetAttribute("version");
        }

        private static string SafeName(string name) => string.Concat(name.Select(c => Path.GetInvalidFileNameChars().Contains(c) ? '_' : c));

        private static string Envelope(string body) =>
            $"<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"{SoapNs}\"><soap:Body>{body}</soap:Body></soap:Envelope>";

        private static void Reply(HttpListenerContext context, int status, string contentType, string text)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(text);
            context.Response.StatusCode = status;
            context.Response.ContentType = contentType;
            context.Response.ContentLength64 = bytes.Length;
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }
    }
}
