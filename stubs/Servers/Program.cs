// Stand-in for the maker's servers, which can't be had: the web server of www.charting.example and its
// neighbours (reached through the program's proxy setting) and the live data server (TCP), both on
// 127.0.0.1 only. Every answer is built at request time from the plain text files of the data folder.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;

namespace Servers
{
    static class Program
    {
        static int Main(string[] args)
        {
            int http = 8080, live = 61234;
            string data = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data");
            for (int i = 0; i + 1 < args.Length; i += 2)
            {
                if (args[i] == "--http") http = int.Parse(args[i + 1]);
                else if (args[i] == "--live") live = int.Parse(args[i + 1]);
                else if (args[i] == "--data") data = args[i + 1];
                else { Console.Error.WriteLine("usage: Servers.exe [--http PORT] [--live PORT] [--data DIR]"); return 2; }
            }
            data = Path.GetFullPath(data);
            if (!File.Exists(Path.Combine(data, "markets.txt"))) { Console.Error.WriteLine("no markets.txt in " + data); return 2; }
            var web = new Web(data, http);
            var feed = new Live(data, live);
            Console.WriteLine("Stand-in for the maker's servers, data from " + data);
            Console.WriteLine("http proxy on 127.0.0.1:" + web.Port + " (answers for the maker's hosts)");
            Console.WriteLine("live data on 127.0.0.1:" + feed.Port);
            Console.Out.Flush();
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }
    }

    /// <summary>One quote row of daily.txt or intraday.txt.</summary>
    class Quote
    {
        public string Company;
        public DateTime Time;
        public double Open, High, Low, Close, Volume, Value;
    }

    /// <summary>The data folder, read anew for each answer. Table rows are the "|" fields of each line.</summary>
    class Data
    {
        public static readonly CultureInfo Inv = CultureInfo.InvariantCulture;
        public List<string[]> Markets, Industries, Companies, Splits, Announcements;
        public List<Quote> Daily, Minute;

        public Data(string dir)
        {
            Markets = Rows(dir, "markets.txt");
            Industries = Rows(dir, "industries.txt");
            Companies = Rows(dir, "companies.txt");
            Splits = Rows(dir, "splits.txt");
            Announcements = Rows(dir, "announcements.txt");
            Daily = Quotes(dir, "daily.txt");
            Minute = Quotes(dir, "intraday.txt");
        }

        static List<string[]> Rows(string dir, string file)
        {
            string path = Path.Combine(dir, file);
            if (!File.Exists(path)) return new List<string[]>();
            return File.ReadAllLines(path).Where(l => l.Trim() != "" && !l.StartsWith("#")).Select(l => l.Split('|')).ToList();
        }

        static List<Quote> Quotes(string dir, string file)
        {
            return Rows(dir, file).Select(r => new Quote
            {
                Company = r[0],
                Time = DateTime.Parse(r[1], Inv),
                Open = double.Parse(r[2], Inv), High = double.Parse(r[3], Inv), Low = double.Parse(r[4], Inv),
                Close = double.Parse(r[5], Inv), Volume = double.Parse(r[6], Inv), Value = double.Parse(r[7], Inv)
            }).OrderBy(q => q.Time).ToList();
        }

        /// <summary>The market row by id or abbreviation (any case), or null.</summary>
        public string[] Market(string code)
        {
            return Markets.FirstOrDefault(m => m[0] == code || string.Equals(m[1], code, StringComparison.OrdinalIgnoreCase));
        }

        public List<string[]> CompaniesOf(string[] market)
        {
            return Companies.Where(c => c[3] == market[0]).ToList();
        }

        /// <summary>Fifteen-minute bars grouped from the one-minute quotes as the program groups them: a bar stamped
        /// 10:15 holds the minutes after 10:00 up to and including 10:15.</summary>
        public List<Quote> Quarter()
        {
            var bars = new List<Quote>();
            foreach (var g in Minute.GroupBy(q => new { q.Company, Bar = QuarterOf(q.Time) }))
            {
                var m = g.ToList();
                bars.Add(new Quote
                {
                    Company = g.Key.Company, Time = g.Key.Bar, Open = m[0].Open, Close = m[m.Count - 1].Close,
                    High = m.Max(q => q.High), Low = m.Min(q => q.Low), Volume = m.Sum(q => q.Volume), Value = m.Sum(q => q.Value)
                });
            }
            return bars.OrderBy(q => q.Time).ToList();
        }

        static DateTime QuarterOf(DateTime t)
        {
            t = t.AddMinutes(-1);
            return t.Date.AddHours(t.Hour).AddMinutes(t.Minute - t.Minute % 15 + 15);
        }

        /// <summary>The time tag the server hands out and the program sends back: yyyyMMddHHmmss.</summary>
        public static string Tag(DateTime t) { return t.ToString("yyyyMMddHHmmss", Inv); }

        /// <summary>The tag of the newest quote of a market in the list, or "" when it has none.</summary>
        public string LastTag(IEnumerable<Quote> quotes, string[] market)
        {
            var ids = new HashSet<string>(CompaniesOf(market).Select(c => c[0]));
            var mine = quotes.Where(q => ids.Contains(q.Company)).ToList();
            return mine.Count == 0 ? "" : Tag(mine.Max(q => q.Time));
        }

        public static string Num(double d) { return d.ToString("0.####", Inv); }
    }
}
