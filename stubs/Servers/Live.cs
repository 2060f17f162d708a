// Stand-in for the maker's live data server (the local terminal that cls_LiveClient / cls_TcpClient talk to): TCP on
// 127.0.0.1, frames between FrameStart and FrameEnd holding "command DATA_SEP id DATA_SEP data", JSON commands in.
// It sends a heartbeat, a last-quote update of every company and the same quotes as trend data every 1.5 s, moving
// each last price from the data folder's last close, and answers the client's requests.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

namespace Servers
{
    /// <summary>The wire values this stand-in assumes for the program's clsData (its callers name the constants
    /// but not their values): kept in one place to be matched to clsData.</summary>
    static class Proto
    {
        public const string FrameStart = "ZQ&S>:|^SOR", FrameEnd = "OR>:|^SZQ&S";
        public const string DATA_SEP = "~";
        /// <summary>frm_Main.onPushRealTimeData splits a push into a prefix and its JSON body on this.</summary>
        public const string MsgSplit = "@@";
        // Sent by the server.
        public const string COP_HEARTBEAT = "HEARTBEAT", COP_RESET_TOOLS_UPDATE = "RESET_TOOLS_UPDATE",
            COP_PushPress_UPDATE = "PushPress_UPDATE", COP_SEND_TREND_DATA = "SEND_TREND_DATA", COP_SEND_HIST_DATA = "SEND_HIST_DATA", COP_SEND_HIST_1MIN_DATA = "SEND_HIST_1MIN_DATA";
        // Sent by the program and answered or followed here; other commands are only logged.
        public const string COP_GetSubscribedMarkets = "GetSubscribedMarkets",
            COP_Subscribe_All_Companies_Full_Day = "Subscribe_All_Companies_Full_Day",
            COP_Subscribe_All_Companies_Full_Minute = "Subscribe_All_Companies_Full_Minute",
            COP_SendStopSendingOrders = "SendStopSendingOrders", COP_SendContinueSendingOrders = "SendContinueSendingOrders";
        // JSON keys of the full-day and full-minute packets (clsData.COF_*).
        public const string COF_TICKER = "Ticker", COF_TIME = "Time", COF_TIME_OF_DAY = "TimeOfDay", COF_OPEN = "Open",
            COF_HIGH = "High", COF_LOW = "Low", COF_CLOSE = "Close", COF_VOLUME = "Volume", COF_VALUE = "Value";
    }

    class Live
    {
        class Client { public NetworkStream Stream; public bool Paused; }
        class Last { public string Id, Ticker, MarketId, Market; public double Open, High, Low, Close, Volume, Value; }

        readonly string dir;
        readonly TcpListener listener;
        readonly List<Client> clients = new List<Client>();
        readonly List<Last> lasts = new List<Last>();
        readonly Random random = new Random(8);
        public int Port { get { return ((IPEndPoint)listener.LocalEndpoint).Port; } }

        static readonly Regex Command = new Regex("\\{\\s*\"cmd\"\\s*:\\s*\"([^\"]*)\"\\s*,\\s*\"cmdID\"\\s*:\\s*\"([^\"]*)\"\\s*,\\s*\"data\"\\s*:\\s*\"([^\"]*)\"\\s*\\}");

        public Live(string dataDir, int port)
        {
            dir = dataDir;
            var db = new Data(dir);
            foreach (var c in db.Companies)
            {
                var q = db.Daily.LastOrDefault(d => d.Company == c[0]);
                if (q != null) lasts.Add(new Last { Id = c[0], Ticker = c[2], MarketId = c[3], Market = db.Market(c[3])[1], Open = q.Close, High = q.Close, Low = q.Close, Close = q.Close });
            }
            listener = new TcpListener(IPAddress.Loopback, port);
            listener.Start();
            new Thread(Accept) { IsBackground = true }.Start();
            new Thread(Tick) { IsBackground = true }.Start();
        }

        void Accept()
        {
            while (true)
            {
                var client = new Client { Stream = listener.AcceptTcpClient().GetStream() };
                lock (clients) clients.Add(client);
                Console.WriteLine("live: client connected");
                new Thread(() => Read(client)) { IsBackground = true }.Start();
            }
        }

        void Read(Client client)
        {
            var text = new StringBuilder();
            var buffer = new byte[8192];
            var decoder = Encoding.UTF8.GetDecoder();
            try
            {
                int n;
                while ((n = client.Stream.Read(buffer, 0, buffer.Length)) > 0)
                {
                    var chars = new char[decoder.GetCharCount(buffer, 0, n)];
                    decoder.GetChars(buffer, 0, n, chars, 0);
                    text.Append(chars);
                    Match m;
                    while ((m = Command.Match(text.ToString())).Success)
                    {
                        text.Remove(0, m.Index + m.Length);
                        Handle(client, m.Groups[1].Value, m.Groups[2].Value, m.Groups[3].Value);
                    }
                }
            }
            catch (IOException) { }
            lock (clients) clients.Remove(client);
            Console.WriteLine("live: client gone");
        }

        void Handle(Client client, string cmd, string id, string data)
        {
            Console.WriteLine("live: " + cmd + " [" + data + "]");
            string[] values = data.Split('|');
            switch (cmd)
            {
                case Proto.COP_GetSubscribedMarkets:
                    // Market subscriptions are paid: the stand-in reports none.
                    Send(client, Proto.COP_RESET_TOOLS_UPDATE, id, "");
                    break;
                case Proto.COP_Subscribe_All_Companies_Full_Day:
                case Proto.COP_Subscribe_All_Companies_Full_Minute:
                    bool day = cmd == Proto.COP_Subscribe_All_Companies_Full_Day;
                    var db = new Data(dir);
                    var market = db.Market(values[0]);
                    if (market == null) break;
                    var packet = day ? FullDay(db, market) : FullMinute(db, market);
                    if (packet != null) Send(client, day ? Proto.COP_SEND_HIST_DATA : Proto.COP_SEND_HIST_1MIN_DATA, id, market[1] + Proto.DATA_SEP + packet);
                    break;
                case Proto.COP_SendStopSendingOrders: client.Paused = true; break;
                case Proto.COP_SendContinueSendingOrders: client.Paused = false; break;
            }
        }

        /// <summary>The market's last trading day, one entry a company (cls_LiveClient.insertFullDayData).</summary>
        static string FullDay(Data db, string[] market)
        {
            var ids = db.CompaniesOf(market).ToDictionary(c => c[0], c => c[2]);
            var quotes = db.Daily.Where(q => ids.ContainsKey(q.Company)).ToList();
            if (quotes.Count == 0) return null;
            DateTime last = quotes.Max(q => q.Time);
            return Packet(quotes.Where(q => q.Time == last).ToList(), ids, false);
        }

        /// <summary>The market's one-minute quotes of its last day (cls_LiveClient.insertFullMinuteData).</summary>
        static string FullMinute(Data db, string[] market)
        {
            var ids = db.CompaniesOf(market).ToDictionary(c => c[0], c => c[2]);
            var quotes = db.Minute.Where(q => ids.ContainsKey(q.Company)).ToList();
            if (quotes.Count == 0) return null;
            DateTime last = quotes.Max(q => q.Time).Date;
            return Packet(quotes.Where(q => q.Time.Date == last).ToList(), ids, true);
        }

        static string Packet(List<Quote> quotes, Dictionary<string, string> tickers, bool minutes)
        {
            Func<Func<Quote, string>, string> col = f => string.Join(",", quotes.Select(f));
            var fields = new List<string>
            {
                Pair(Proto.COF_TICKER, col(q => tickers[q.Company])),
                Pair(Proto.COF_TIME, col(q => q.Time.ToString("yyyy-MM-dd", Data.Inv))),
                Pair(Proto.COF_OPEN, col(q => Data.Num(q.Open))), Pair(Proto.COF_HIGH, col(q => Data.Num(q.High))),
                Pair(Proto.COF_LOW, col(q => Data.Num(q.Low))), Pair(Proto.COF_CLOSE, col(q => Data.Num(q.Close))),
                Pair(Proto.COF_VOLUME, col(q => Data.Num(q.Volume))), Pair(Proto.COF_VALUE, col(q => Data.Num(q.Value)))
            };
            if (minutes) fields.Add(Pair(Proto.COF_TIME_OF_DAY, col(q => q.Time.ToString("HH:mm", Data.Inv))));
            return "{" + string.Join(",", fields) + "}";
        }

        static string Pair(string key, string value) { return "\"" + key + "\":\"" + value + "\""; }

        /// <summary>Every 1.5 s: a heartbeat, each company's quote of the day with its last price moved a little
        /// (frm_Main.onPushRealTimeData reads pushKey "ReadRealTime*ticker*market", the chart's topic in pushData and the
        /// prices), then the same quotes of the day as trend data for the program's database (cls_LiveClient.ProcessTrendData).</summary>
        void Tick()
        {
            while (true)
            {
                Thread.Sleep(1500);
                var pushes = new List<string>();
                var trend = Web.Sections();
                string today = DateTime.Now.ToString("yyyy-MM-dd", Data.Inv);
                foreach (var l in lasts)
                {
                    l.Close = Math.Round(l.Close * (1 + (random.NextDouble() - 0.5) / 500), 2);
                    l.High = Math.Max(l.High, l.Close);
                    l.Low = Math.Min(l.Low, l.Close);
                    double volume = random.Next(1, 50) * 100;
                    l.Volume += volume;
                    l.Value = Math.Round(l.Value + volume * l.Close, 2);
                    string key = "ReadRealTime*" + l.Ticker + "*" + l.Market;
                    pushes.Add(key + Proto.MsgSplit + "{" + string.Join(",", Pair("pushKey", key), Pair("pushData", "DAY." + l.Ticker + "." + l.Market),
                        Pair("LastUpdate", today), Pair("Open", Data.Num(l.Open)),
                        Pair("High", Data.Num(l.High)), Pair("Low", Data.Num(l.Low)), Pair("Close", Data.Num(l.Close)),
                        Pair("AverageTradedVolume", Data.Num(l.Volume)), Pair("Value", Data.Num(l.Value))) + "}");
                    trend["daily"].Append(today + "|" + l.Id + "|" + string.Join("|", new[] { l.Volume, l.Value, l.Open, l.High, l.Low, l.Close }
                        .Select(Data.Num)) + "|N|" + l.MarketId + "\r\n");
                }
                foreach (var l in lasts.GroupBy(x => x.MarketId).Select(g => g.First()))
                    trend["expiry"].Append(Web.Expiry(new[] { l.MarketId, l.Market }) + "\r\n");
                string trendData = Web.Sectioned("getfilezipped", trend);
                Client[] now;
                lock (clients) now = clients.ToArray();
                foreach (var c in now)
                {
                    Send(c, Proto.COP_HEARTBEAT, "", "");
                    if (c.Paused) continue;
                    foreach (string p in pushes) Send(c, Proto.COP_PushPress_UPDATE, "", p);
                    Send(c, Proto.COP_SEND_TREND_DATA, "", trendData);
                }
            }
        }

        static void Send(Client client, string cmd, string id, string data)
        {
            byte[] bytes = Encoding.UTF8.GetBytes(Proto.FrameStart + cmd + Proto.DATA_SEP + id + Proto.DATA_SEP + data + Proto.FrameEnd);
            try { lock (client) client.Stream.Write(bytes, 0, bytes.Length); }
            catch (IOException) { }
        }
    }
}
