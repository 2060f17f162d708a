// Stand-in for the maker's web servers (www.charting.example, updates.charting.example, log.usage-service.example):
// a small HTTP/1.1 proxy on 127.0.0.1 that answers for those hosts itself, from the data folder. Its answers: the
// add-market list and each market's .c1zip, DataLoader_v2.aspx updates, the what's-new page, the usage log, and the
// PIN sign-in and activation pages, which are licence checks and always refuse.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Text;
using System.Threading;

namespace Servers
{
    class Web
    {
        readonly string dir;
        readonly TcpListener listener;
        public int Port { get { return ((IPEndPoint)listener.LocalEndpoint).Port; } }

        public Web(string dataDir, int port)
        {
            dir = dataDir;
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            new Thread(() => { while (true) { var c = listener.AcceptTcpClient(); new Thread(() => Serve(c)) { IsBackground = true }.Start(); } }) { IsBackground = true }.Start();
        }

        void Serve(TcpClient client)
        {
            try
            {
                using (client)
                {
                    Stream s = client.GetStream();
                    string[] head = ReadHead(s);
                    if (head == null) return;
                    string[] line = head[0].Split(' ');
                    string host, path;
                    if (line[0] == "CONNECT")
                    {
                        // https through the proxy: answer inside the tunnel with the stand-in's own certificate.
                        host = line[1].Split(':')[0];
                        string pfx = Path.Combine(dir, "tls", "standin.pfx");
                        if (!Maker(host) || !File.Exists(pfx)) { Send(s, 502, "text/plain", Encoding.UTF8.GetBytes("not a host of the maker's")); return; }
                        Send(s, 200, null, null);
                        var ssl = new SslStream(s);
                        ssl.AuthenticateAsServer(new X509Certificate2(pfx, ""), false, System.Security.Authentication.SslProtocols.Tls12, false);
                        s = ssl;
                        head = ReadHead(s);
                        if (head == null) return;
                        line = head[0].Split(' ');
                        path = line[1];
                    }
                    else if (line[1].StartsWith("http://", StringComparison.OrdinalIgnoreCase))
                    {
                        string rest = line[1].Substring(7);
                        int slash = rest.IndexOf('/');
                        host = slash < 0 ? rest : rest.Substring(0, slash);
                        path = slash < 0 ? "/" : rest.Substring(slash);
                    }
                    else
                    {
                        host = head.Where(h => h.StartsWith("Host:", StringComparison.OrdinalIgnoreCase)).Select(h => h.Substring(5).Trim()).FirstOrDefault() ?? "";
                        path = line[1];
                    }
                    host = host.Split(':')[0].ToLowerInvariant();
                    int status = 200;
                    string type = "text/plain; charset=utf-8";
                    byte[] body;
                    if (!Maker(host) && host != "127.0.0.1" && host != "localhost") { status = 502; body = Encoding.UTF8.GetBytes("not a host of the maker's"); }
                    else body = Answer(new Data(dir), host, path, ref status, ref type);
                    Send(s, status, type, body);
                    Console.WriteLine("http " + line[0] + " " + host + path + " -> " + status + " (" + body.Length + " bytes)");
                }
            }
            catch (Exception ex) { Console.WriteLine("http error: " + ex.Message); }
        }

        static bool Maker(string host)
        {
            return host.EndsWith(".charting.example") || host == "log.usage-service.example";
        }

        /// <summary>Reads the request line and headers (and drops a body, if Content-Length gives one).</summary>
        static string[] ReadHead(Stream s)
        {
            var bytes = new List<byte>();
            while (bytes.Count < 4 || bytes[bytes.Count - 1] != '\n' || bytes[bytes.Count - 3] != '\n')
            {
                int b = s.ReadByte();
                if (b < 0) return null;
                bytes.Add((byte)b);
            }
            string[] head = Encoding.UTF8.GetString(bytes.ToArray()).Split(new[] { "\r\n" }, StringSplitOptions.RemoveEmptyEntries);
            string length = head.Where(h => h.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase)).Select(h => h.Substring(15).Trim()).FirstOrDefault();
            for (int n = length == null ? 0 : int.Parse(length); n > 0; n--) s.ReadByte();
            return head;
        }

        static void Send(Stream s, int status, string type, byte[] body)
        {
            string reason = status == 200 ? (body == null ? "Connection established" : "OK") : status == 404 ? "Not Found" : "Bad Gateway";
            var head = new StringBuilder("HTTP/1.1 " + status + " " + reason + "\r\n");
            if (body != null) head.Append("Content-Type: " + type + "\r\nContent-Length: " + body.Length + "\r\nConnection: close\r\n");
            byte[] h = Encoding.ASCII.GetBytes(head.Append("\r\n").ToString());
            s.Write(h, 0, h.Length);
            if (body != null) s.Write(body, 0, body.Length);
            s.Flush();
        }

        /// <summary>The answer for one request path of the maker's hosts.</summary>
        static byte[] Answer(Data db, string host, string path, ref int status, ref string type)
        {
            string p = Uri.UnescapeDataString(path);
            string q = p.Contains("?") ? p.Substring(p.IndexOf('?') + 1) : "";
            int at;
            if ((at = p.IndexOf("DataLoader_v2.aspx", StringComparison.OrdinalIgnoreCase)) >= 0)
                return Encoding.UTF8.GetBytes(DataLoader(db, p.Substring(at + 18).TrimStart('?')));
            if ((at = p.IndexOf("/Trend_AddMarketList.xml", StringComparison.OrdinalIgnoreCase)) >= 0)
            {
                type = "text/xml; charset=utf-8";
                string rest = p.Substring(at + 24);
                int dot = rest.IndexOf("markets_add_market.", StringComparison.OrdinalIgnoreCase);
                return Encoding.UTF8.GetBytes(MarketList(db, dot < 0 ? "English" : rest.Substring(dot + 19)));
            }
            if (p.StartsWith("/markets/", StringComparison.OrdinalIgnoreCase) && p.EndsWith(".c1zip", StringComparison.OrdinalIgnoreCase))
            {
                var market = db.Market(p.Substring(9, p.Length - 15));
                if (market != null) { type = "application/zip"; return MarketZip(db, market); }
            }
            else if (p.IndexOf("/Enter-PIN-Number/ActivateTickerChart", StringComparison.OrdinalIgnoreCase) >= 0)
                return Encoding.UTF8.GetBytes("Error01The user " + Param(q, "UserName") + " can't be signed in: this is a stand-in for the maker's servers, which grants no licence.");
            else if (p.IndexOf("/Enter-PIN-Number/Process-Activation-Code.aspx", StringComparison.OrdinalIgnoreCase) >= 0)
                return Encoding.UTF8.GetBytes("FAILURE" + "The activation code " + Param(q, "ActivationCode") + " is refused: this is a stand-in for the maker's servers, which grants no licence.");
            else if (p.IndexOf("WhatsNewInThisVersion.html", StringComparison.OrdinalIgnoreCase) >= 0)
            {
                type = "text/html; charset=utf-8";
                return Encoding.UTF8.GetBytes(WhatsNew(db));
            }
            else if (host == "log.usage-service.example")
                return Encoding.UTF8.GetBytes("logged");
            status = 404;
            return Encoding.UTF8.GetBytes("no such page on the stand-in");
        }

        static string Param(string query, string name)
        {
            foreach (string pair in query.Split('&'))
                if (pair.StartsWith(name + "=", StringComparison.OrdinalIgnoreCase)) return pair.Substring(name.Length + 1);
            return "";
        }

        /// <summary>The market list in the form frm_AddMarket's regex reads: id, url of the zip, language, then the
        /// name between "&lt; ^ market &gt;" and "&lt;/ ^ market &gt;".</summary>
        static string MarketList(Data db, string language)
        {
            bool english = language.StartsWith("en", StringComparison.OrdinalIgnoreCase);
            var sb = new StringBuilder("<markets>\r\n");
            foreach (var m in db.Markets)
                sb.AppendFormat("<market id={0} url=http://www.charting.example/markets/{1}.c1zip Language={2} < ^ market > {3} </ ^ market > SourceName={4} UpdaterName={1} </ ^ market >\r\n",
                    m[0], m[1], language, english ? m[3] : m[2], m[3]);
            return sb.Append("</markets>\r\n").ToString();
        }

        static string WhatsNew(Data db)
        {
            var sb = new StringBuilder("<html><body><h1>What's new</h1><img src=\"whatsnew.png\" alt=\"What's new\"><ul>");
            foreach (var m in db.Markets)
            {
                string tag = db.LastTag(db.Daily, m);
                sb.Append("<li>" + WebUtility.HtmlEncode(m[3]) + ": daily data up to " + (tag == "" ? "none" : tag.Substring(0, 8)) + "</li>");
            }
            return sb.Append("</ul></body></html>").ToString();
        }

        // ---- the market zip that frm_ImportFromFile imports ----

        /// <summary>The flat database's quote folders by interval (cls_FlatDB.ReadTradingData) and the extension of
        /// its quote files: kept here in one place to follow the program if it settles on other names.</summary>
        public const string DailyKey = "q_dy", MinuteKey = "q_mn", QuarterKey = "q_qh", QuoteFileExtension = ".dat";

        /// <summary>cls_FlatDB.MD5: the first 20 hex digits of the MD5 of the text with "f" appended.</summary>
        public static string FlatName(string text)
        {
            using (var md5 = MD5.Create())
                return string.Concat(md5.ComputeHash(Encoding.UTF8.GetBytes(text + "f")).Select(b => b.ToString("x2"))).Substring(0, 20);
        }

        /// <summary>cls_FlatDB.EncryptDecryptData: each UTF-8 byte XOR "T".</summary>
        static byte[] Scramble(string text)
        {
            return Encoding.UTF8.GetBytes(text).Select(b => (byte)(b ^ 'T')).ToArray();
        }

        static byte[] MarketZip(Data db, string[] market)
        {
            var companies = db.CompaniesOf(market);
            var ids = new HashSet<string>(companies.Select(c => c[0]));
            string daily = db.LastTag(db.Daily, market), minute = db.LastTag(db.Minute, market);
            var quarter = db.Quarter();
            // DBmarket: ten lines, no line break after the last (cls_DatabaseOperation.ImportMarket).
            string dbMarket = string.Join("\r\n", market[0], market[1], market[2], market[3], market[4], daily, minute,
                db.LastTag(quarter, market), minute != "" ? "True" : "False", minute != "" ? "True" : "False");
            var industries = db.Industries.Where(i => companies.Any(c => c[1] == i[0] || c[6] == i[0]));
            var splits = db.Splits.Where(sp => ids.Contains(sp[0])).Select(sp => SplitRow(db, sp, false));
            using (var mem = new MemoryStream())
            {
                using (var zip = new ZipArchive(mem, ZipArchiveMode.Create, true))
                {
                    Entry(zip, FlatName("DBmarket"), Scramble(dbMarket));
                    Entry(zip, FlatName("DBcompany"), Scramble(string.Join("\r\n", companies.Select(c => string.Join("|", c)))));
                    Entry(zip, FlatName("DBindustry"), Scramble(string.Join("\r\n", industries.Select(i => string.Join("|", i)))));
                    Entry(zip, FlatName("DBsplit"), Scramble(string.Join("\r\n", splits)));
                    foreach (var pair in new[] { Tuple.Create(DailyKey, db.Daily), Tuple.Create(MinuteKey, db.Minute), Tuple.Create(QuarterKey, quarter) })
                        foreach (var g in pair.Item2.Where(qt => ids.Contains(qt.Company)).GroupBy(qt => qt.Company))
                            Entry(zip, "q_" + FlatName(pair.Item1) + "/q_" + FlatName(market[1]) + "/" + g.Key + QuoteFileExtension, Records(g));
                }
                return mem.ToArray();
            }
        }

        static void Entry(ZipArchive zip, string name, byte[] bytes)
        {
            using (var e = zip.CreateEntry(name).Open()) e.Write(bytes, 0, bytes.Length);
        }

        /// <summary>The flat database's 40-byte quote records (cls_FlatDB.Quote): OADate, open, high, low, close as
        /// Single, volume and value as Double.</summary>
        static byte[] Records(IEnumerable<Quote> quotes)
        {
            var mem = new MemoryStream();
            var w = new BinaryWriter(mem);
            foreach (var q in quotes)
            {
                w.Write(q.Time.ToOADate());
                w.Write((float)q.Open); w.Write((float)q.High); w.Write((float)q.Low); w.Write((float)q.Close);
                w.Write(q.Volume); w.Write(q.Value);
            }
            return mem.ToArray();
        }

        /// <summary>A split in the zip (date as OADate, 9 fields) or in a DataLoader answer (yyyy-MM-dd, 10 fields with
        /// the action "Y"): date|company|factor|open|high|low|close|volume|value of the company's last quote before it.</summary>
        static string SplitRow(Data db, string[] split, bool update)
        {
            DateTime date = DateTime.Parse(split[1], Data.Inv);
            var q = db.Daily.LastOrDefault(d => d.Company == split[0] && d.Time < date) ?? new Quote();
            string row = (update ? date.ToString("yyyy-MM-dd", Data.Inv) : Data.Num(date.ToOADate())) + "|" + split[0] + "|" + split[2] + "|" +
                string.Join("|", new[] { q.Open, q.High, q.Low, q.Close, q.Volume, q.Value }.Select(Data.Num));
            return update ? row + "|Y" : row;
        }

        // ---- DataLoader_v2.aspx, in the positional sections that cls_DataLoader.ProcessData reads ----

        /// <summary>Answers "MARKET,TAG,FLAG_..." (cls_DataLoader.BuildUrl; then &amp;username=... and the rest): with no
        /// flag the market's industries, companies, splits, announcements and time tags; flag 0 daily quotes, 1 or 2
        /// one-minute quotes, 3 fifteen-minute quotes; each only what is newer than the tag.</summary>
        static string DataLoader(Data db, string query)
        {
            var sections = Sections();
            var quarter = db.Quarter();
            foreach (string token in query.Split('&')[0].Split('_'))
            {
                string[] t = token.Split(',');
                var market = db.Market(t[0]);
                if (market == null || t.Length < 2) continue;
                string tag = t[1];
                var ids = new HashSet<string>(db.CompaniesOf(market).Select(c => c[0]));
                if (t.Length == 2)
                {
                    sections["tags"].Append("MARKET_LAST_DAILY_UPDATE|" + market[1] + "|" + db.LastTag(db.Daily, market) + "\r\n")
                        .Append("MARKET_LAST_INTRADAY_UPDATE|" + market[1] + "|" + db.LastTag(quarter, market) + "\r\n")
                        .Append("MARKET_LAST_INTRADAY_ONE_MINUTE_UPDATE|" + market[1] + "|" + db.LastTag(db.Minute, market) + "\r\n");
                    sections["expiry"].Append(Expiry(market) + "\r\n");
                    foreach (var c in db.CompaniesOf(market)) sections["companies"].Append(string.Join("|", c) + "|Y\r\n");
                    foreach (var i in db.Industries.Where(i => db.CompaniesOf(market).Any(c => c[1] == i[0] || c[6] == i[0])))
                        sections["industries"].Append(string.Join("|", i) + "|Y\r\n");
                    foreach (var sp in db.Splits.Where(sp => ids.Contains(sp[0]) && Newer(DateTime.Parse(sp[1], Data.Inv), tag)))
                        sections["splits"].Append(SplitRow(db, sp, true) + "\r\n");
                    foreach (var a in db.Announcements.Where(a => a[2] == market[1] && Newer(DateTime.Parse(a[1], Data.Inv), tag)))
                        sections["announcements"].AppendFormat("<row Id=\"{0}\" Announcement_ID=\"{1}\" Market_ABBR=\"{2}\" Source=\"{3}\" Symbol=\"{4}\" Src_CN=\"{5}\">{6}</row>\r\n",
                            a[0], a[1], a[2], a[4], a[3], a[5], WebUtility.HtmlEncode(a[6]));
                    continue;
                }
                var quotes = t[2] == "0" ? db.Daily : t[2] == "3" ? quarter : db.Minute;
                var sb = sections[t[2] == "0" ? "daily" : t[2] == "3" ? "quarter" : "minute"];
                foreach (var qt in quotes.Where(qt => ids.Contains(qt.Company) && Newer(qt.Time, tag)))
                    sb.Append(qt.Time.ToString(t[2] == "0" ? "yyyy-MM-dd" : "yyyy-MM-dd HH:mm:ss", Data.Inv) + "|" + qt.Company + "|" +
                        string.Join("|", new[] { qt.Volume, qt.Value, qt.Open, qt.High, qt.Low, qt.Close }.Select(Data.Num)) + "|N|" + market[0] + "\r\n");
            }
            return Sectioned("tt(ms)::020|", sections);
        }

        /// <summary>The empty sections of a sectioned message, by name.</summary>
        public static Dictionary<string, StringBuilder> Sections()
        {
            var sections = new Dictionary<string, StringBuilder>();
            foreach (string name in new[] { "tags", "industries", "companies", "splits", "daily", "quarter", "minute", "announcements", "expiry" })
                sections[name] = new StringBuilder();
            return sections;
        }

        /// <summary>A market's subscription line: none is sold here, so it expired at the program's own default date. It
        /// ends in "|": the two characters of the next marker that the parser takes with a section make a fourth field.</summary>
        public static string Expiry(string[] market)
        {
            return market[0] + "|" + market[1] + "|1970-01-01|";
        }

        /// <summary>The sections in the positions the program's parsers read (cls_DataLoader.ProcessData for a DataLoader
        /// answer, kind "tt(ms)::020|"; cls_LiveClient.ProcessTrendData for the live server's trend data, "getfilezipped").
        /// Each section is its data, its marker, then filler up to where the parser starts the next one.</summary>
        public static string Sectioned(string kind, Dictionary<string, StringBuilder> sections)
        {
            var msg = new StringBuilder("TickerChartTrend|" + Fill(2) + kind + Fill(15 - kind.Length) + "T" + "ie#:001|" + Fill(5));
            msg.Append(sections["tags"]).Append("un#:004|" + Fill(7));
            msg.Append("kn#:003|" + Fill(9));
            msg.Append(sections["industries"]).Append("cn#:008|" + Fill(8));
            msg.Append(sections["companies"]).Append("id#:002|" + Fill(6));
            msg.Append(sections["splits"]).Append("ur#:002|" + Fill(6));
            msg.Append("ct#:002|" + Fill(11));
            msg.Append(sections["daily"]).Append("wa#:005|" + Fill(2) + "aa#:005|" + Fill(9));
            msg.Append(sections["quarter"]).Append("ak#:006|" + Fill(14));
            msg.Append(sections["minute"]).Append("da#:006|" + Fill(11));
            msg.Append(sections["announcements"]).Append("et#:006|" + Fill(19));
            msg.Append(sections["expiry"].ToString().TrimEnd()).Append("iu#:005|" + Fill(8) + "en#:005|" + Fill(8) + "pu#:003|" + Fill(4) + "te#:003|" + Fill(2) + "cf#:022|");
            return msg.ToString();
        }

        static bool Newer(DateTime t, string tag) { return string.CompareOrdinal(Data.Tag(t), tag) > 0; }

        static string Fill(int n) { return "\r\n".PadRight(n); }
    }
}
