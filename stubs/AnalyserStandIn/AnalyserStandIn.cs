// A stand-in for the battery discharge analyser, for Mono: it opens its end of a pty pair and
// answers the AD60 App's serial commands (shared/PROTOCOL.md), computing every answer from a
// simple battery given by options and from the commands it gets.
// Usage: mono AnalyserStandIn.exe --port PATH [--cells 3] [--full 4.2] [--empty 3.0]
//   [--capacity 1000 (mAh)] [--ri 50 (milliohm)] [--charge 100 (percent left)] [--name Analyser]
//   [--sn 000001] [--firmware V7.47] [--maxw 100] [--maxv 60] [--maxa 10] [--date TEXT]
//   [--precharge 2 (seconds)]
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Text;
using System.Threading;

class AnalyserStandIn
{
    static readonly Dictionary<string, string> Opt = new Dictionary<string, string>();
    static readonly object Gate = new object();
    static FileStream port;
    static int cells, width;
    static double full, empty, capacity, ri, chargeLeft, maxW, maxA;
    static string date;
    // run state: commanded mA, cut-off mV, ramp seconds, seconds since start
    static bool running;
    static int setMa, cutOffMv, ramp, tick, nowMa;

    static string O(string name, string def) { string v; return Opt.TryGetValue(name, out v) ? v : def; }
    static double D(string name, double def) { return double.Parse(O(name, def.ToString(CultureInfo.InvariantCulture)), CultureInfo.InvariantCulture); }
    static int Field(string s, int at, int len) { return at + len <= s.Length ? int.Parse(s.Substring(at, len).Trim()) : 0; }

    static int Main(string[] args)
    {
        for (int i = 0; i + 1 < args.Length; i += 2) Opt[args[i].TrimStart('-')] = args[i + 1];
        if (!Opt.ContainsKey("port")) { Console.Error.WriteLine("--port PATH is needed"); return 2; }
        cells = (int)D("cells", 3); full = D("full", 4.2); empty = D("empty", 3.0);
        capacity = D("capacity", 1000); ri = D("ri", 50); chargeLeft = capacity * D("charge", 100) / 100;
        maxW = D("maxw", 100); maxA = D("maxa", 10); date = O("date", "");
        // firmware above 7.19 reads 7-wide fields, older firmware 5-wide ones
        string fw = O("firmware", "V7.47"), num = "";
        foreach (char c in fw) if (char.IsDigit(c) || c == '.') num += c;
        double fwNum;
        width = double.TryParse(num, NumberStyles.Float, CultureInfo.InvariantCulture, out fwNum) && fwNum > 7.19 ? 7 : 5;

        port = new FileStream(Opt["port"], FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1);
        new Thread(Clock) { IsBackground = true }.Start();
        var text = new StringBuilder();
        var buf = new byte[256];
        int n;
        while ((n = port.Read(buf, 0, buf.Length)) > 0)
        {
            text.Append(Encoding.ASCII.GetString(buf, 0, n));
            string s = text.ToString().Replace("!", "");   // alive signs need no answer
            int end;
            while ((end = s.IndexOf('~')) >= 0)
            {
                int start = s.LastIndexOf("M@", end);
                if (start >= 0) Handle(s.Substring(start + 2, end - start - 2));
                s = s.Substring(end + 1);
            }
            text.Clear().Append(s);
        }
        return 0;
    }

    static double OpenVolt() { return cells * (empty + (full - empty) * chargeLeft / capacity); }
    static int LoadedMv() { return (int)Math.Round(OpenVolt() * 1000 - nowMa * ri / 1000); }
    static string F(long v) { return v.ToString(CultureInfo.InvariantCulture).PadLeft(width); }

    static void Send(string s)
    {
        byte[] b = Encoding.ASCII.GetBytes(s);
        lock (port) { port.Write(b, 0, b.Length); port.Flush(); }
        Console.WriteLine("> " + s);
    }

    // body: the command without "M@" and "~", e.g. "00800004010000000009000000"
    static void Handle(string body)
    {
        Console.WriteLine("< M@" + body + "~");
        if (body.Length < 3) return;
        string code = body.Substring(0, 3), rest = body.Substring(3);
        lock (Gate)
        {
            switch (code)
            {
                case "999": Send("?"); break;
                case "200": Send("M@200" + O("maxw", "100").PadLeft(5) + O("maxv", "60").PadLeft(5) + O("maxa", "10").PadLeft(5) + "~"); break;
                case "001": Send("M@001" + F(LoadedMv()) + "~"); break;
                case "201": Send("M@201" + O("sn", "000001") + "~"); break;
                case "220": Send("M@220" + O("firmware", "V7.47") + "~"); break;
                case "231": Send("M@231" + date + "~"); break;
                case "230": date = rest.Length > 5 ? rest.Substring(5).Trim() : ""; break;
                case "914": Send("M@914" + date + "~"); break;
                case "202": Send("M@202" + O("name", "Analyser") + "~"); break;
                case "008":
                    setMa = Field(rest, 5, 5); cutOffMv = Field(rest, 15, 5); ramp = Field(rest, 20, 5);
                    tick = 0; running = true; break;
                case "070": setMa = Field(rest, 5, 5); break;
                case "071": cutOffMv = Field(rest, 5, 5); break;
                case "100": if (running) End(); break;
                case "940":
                    int wait = (int)(D("precharge", 2) * 1000);
                    new Thread(() => { Thread.Sleep(wait); Send("M@940" + F(0) + "~"); }) { IsBackground = true }.Start();
                    break;
            }
        }
    }

    static void End() { running = false; nowMa = 0; Send("$"); }

    // One second of the run: the current drawn (ramped up over the ramp seconds, limited by the
    // device's max ampere and watt), the charge it takes, and, after the ramp, one code 008 frame.
    static void Clock()
    {
        var next = DateTime.UtcNow;
        while (true)
        {
            next = next.AddSeconds(1);
            var wait = next - DateTime.UtcNow;
            if (wait > TimeSpan.Zero) Thread.Sleep(wait);
            lock (Gate)
            {
                if (!running) continue;
                double ma = Math.Min(setMa, maxA * 1000);
                if (tick < ramp) ma = ma * (tick + 1) / ramp;
                ma = Math.Min(ma, maxW * 1000 / OpenVolt());
                nowMa = (int)ma;
                int mv = LoadedMv();
                if (mv <= cutOffMv || chargeLeft <= 0) { End(); continue; }
                chargeLeft = Math.Max(0, chargeLeft - nowMa / 3600.0);
                int kelvin = 298 + (int)(mv / 1000.0 * nowMa / 1000 / 5);
                if (tick >= ramp)
                    Send("M@008" + F(nowMa) + " " + F(mv) + " " + F(tick - ramp) + " " + F((long)(capacity * D("charge", 100) / 100 - chargeLeft))
                        + " " + F(25) + " " + F(kelvin) + "~");
                tick++;
            }
        }
    }
}
