// Stand-in host: serves on 127.0.0.1 the outside services the suite calls and that can't be reached here
// (SAT status query, stamping provider, receipt service, licence and products services, SMTP).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace FacturakServices
{
    static class Program
    {
        static readonly Dictionary<int, Action<HttpListenerContext>> Handlers = new Dictionary<int, Action<HttpListenerContext>>();

        // Usage: FacturakServices <state folder> [SAT port] [PAC port] [receipt port] [licence port] [SMTP port]
        static int Main(string[] args)
        {
            var state = args.Length > 0 ? args[0] : "state";
            int Port(int i, int d) => args.Length > i ? int.Parse(args[i]) : d;
            Directory.CreateDirectory(state);
            var store = new CfdiStore(Path.Combine(state, "cfdi"));
            Handlers[Port(1, 8081)] = new SatConsulta(store).Handle;
            Handlers[Port(2, 8082)] = new Pac(store, state).Handle;
            Handlers[Port(3, 8083)] = new Recepcion(store, Path.Combine(state, "recibidos")).Handle;
            Handlers[Port(4, 8084)] = Licencia.Handle;
            foreach (var h in Handlers)
            {
                var l = new HttpListener();
                l.Prefixes.Add($"http://127.0.0.1:{h.Key}/");
                l.Start();
                var handle = h.Value;
                new Thread(() => Serve(l, handle)) { IsBackground = true }.Start();
            }
            new Smtp(Port(5, 2525), Path.Combine(state, "mail")).Start();
            Console.WriteLine("listening");
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        static void Serve(HttpListener l, Action<HttpListenerContext> handle)
        {
            while (true)
            {
                var ctx = l.GetContext();
                ThreadPool.QueueUserWorkItem(_ =>
                {
                    try { handle(ctx); }
                    catch (Exception ex) { Soap.Fault(ctx, ex.Message); }
                });
            }
        }
    }

    /// <summary>SOAP 1.1 envelopes, document/literal wrapped, as WCF basicHttpBinding and ASMX clients send them.</summary>
    static class Soap
    {
        public static readonly XNamespace Env = "http://schemas.xmlsoap.org/soap/envelope/";

        /// <summary>The operation element of the request body.</summary>
        public static XElement Read(HttpListenerContext ctx)
        {
            using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8))
            {
                var doc = XDocument.Parse(r.ReadToEnd());
                return doc.Root.Element(Env + "Body").Elements().First();
            }
        }

        public static string Arg(XElement op, string name) =>
            op.Elements().FirstOrDefault(e => e.Name.LocalName == name)?.Value;

        public static void Write(HttpListenerContext ctx, XElement body, int status = 200)
        {
            var env = new XElement(Env + "Envelope", new XAttribute(XNamespace.Xmlns + "s", Env), new XElement(Env + "Body", body));
            var bytes = Encoding.UTF8.GetBytes(env.ToString(SaveOptions.DisableFormatting));
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = "text/xml; charset=utf-8";
            ctx.Response.ContentLength64 = bytes.Length;
            // One request a connection: a client that reuses the connection for its next call would wait on it until its timeout.
            ctx.Response.KeepAlive = false;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }

        /// <summary>Answers an operation whose result is a string, int or a list of elements.</summary>
        public static void Reply(HttpListenerContext ctx, XElement op, object result)
        {
            var ns = op.Name.Namespace;
            Write(ctx, new XElement(ns + (op.Name.LocalName + "Response"), new XElement(ns + (op.Name.LocalName + "Result"), result)));
        }

        public static void Fault(HttpListenerContext ctx, string message)
        {
            try
            {
                Write(ctx, new XElement(Env + "Fault", new XElement("faultcode", "s:Server"), new XElement("faultstring", message), new XElement("detail")), 500);
            }
            catch { }
        }
    }
}
