// Stand-in for the mail server: an SMTP receiver on 127.0.0.1 that files each message it gets as a .eml file in its
// folder (envelope sender and recipients in X-Sender / X-Recipient headers), without relaying it anywhere.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

namespace FacturakServices
{
    class Smtp
    {
        readonly int port;
        readonly string folder;
        public Smtp(int port, string folder) { this.port = port; this.folder = folder; Directory.CreateDirectory(folder); }

        public void Start()
        {
            var l = new TcpListener(IPAddress.Loopback, port);
            l.Start();
            // Any sender and recipient is accepted without checks, and each message is only
            // written to the folder and never relayed, unlike a real mail server.
            new Thread(() => { while (true) { var c = l.AcceptTcpClient(); ThreadPool.QueueUserWorkItem(_ => { try { Session(c); } catch (Exception) { /* a failed session (e.g. a dropped connection) ends that session only */ } }); } }) { IsBackground = true }.Start();
        }

        void Session(TcpClient client)
        {
            using (client)
            using (var s = client.GetStream())
            {
                var r = new StreamReader(s, Encoding.UTF8);
                var w = new StreamWriter(s, new UTF8Encoding(false)) { NewLine = "\r\n", AutoFlush = true };
                string from = null;
                var to = new List<string>();
                w.WriteLine("220 127.0.0.1 SMTP stand-in");
                string line;
                while ((line = r.ReadLine()) != null)
                {
                    var cmd = line.Length >= 4 ? line.Substring(0, 4).ToUpperInvariant() : line.ToUpperInvariant();
                    if (cmd == "EHLO") { w.WriteLine("250-127.0.0.1"); w.WriteLine("250 8BITMIME"); }
                    else if (cmd == "HELO" || cmd == "NOOP" || cmd == "RSET") { if (cmd == "RSET") { from = null; to.Clear(); } w.WriteLine("250 OK"); }
                    else if (cmd == "MAIL") { from = Address(line); to.Clear(); w.WriteLine("250 OK"); }
                    else if (cmd == "RCPT") { if (from == null) w.WriteLine("503 MAIL first"); else { to.Add(Address(line)); w.WriteLine("250 OK"); } }
                    else if (cmd == "DATA")
                    {
                        if (to.Count == 0) { w.WriteLine("554 No valid recipients"); continue; }
                        w.WriteLine("354 End data with <CR><LF>.<CR><LF>");
                        var msg = new StringBuilder();
                        msg.Append("X-Sender: ").Append(from).Append("\r\n");
                        foreach (var t in to) msg.Append("X-Recipient: ").Append(t).Append("\r\n");
                        while ((line = r.ReadLine()) != null && line != ".") msg.Append(line.StartsWith("..") ? line.Substring(1) : line).Append("\r\n");
                        var name = DateTime.Now.ToString("yyyyMMddHHmmssfff") + "-" + Guid.NewGuid().ToString("N").Substring(0, 8) + ".eml";
                        File.WriteAllText(Path.Combine(folder, name + ".tmp"), msg.ToString());
                        File.Move(Path.Combine(folder, name + ".tmp"), Path.Combine(folder, name));
                        from = null; to.Clear();
                        w.WriteLine("250 OK queued as " + name);
                    }
                    else if (cmd == "QUIT") { w.WriteLine("221 Bye"); break; }
                    else w.WriteLine("502 Command not implemented");
                }
            }
        }

        static string Address(string line)
        {
            var i = line.IndexOf('<'); var j = line.IndexOf('>');
            return i >= 0 && j > i ? line.Substring(i + 1, j - i - 1) : line.Substring(line.IndexOf(':') + 1).Trim();
        }
    }
}
