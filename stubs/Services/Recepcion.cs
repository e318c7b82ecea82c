// Stand-in for the customer's CFDI receipt service (ASMX wseDocRecibo, RecibeCFD(xml) -> reply XML whose root attribute
// status is "Codigo_0" when accepted). It accepts a CFDI whose stamp's UUID the stamping stand-in issued and that is
// not cancelled, files it in its folder, and otherwise answers with the reason in msgValid.
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Xml.Linq;

namespace FacturakServices
{
    class Recepcion
    {
        static readonly XNamespace Tfd = "http://www.sat.gob.mx/TimbreFiscalDigital";
        readonly CfdiStore store;
        readonly string folder;
        public Recepcion(CfdiStore store, string folder) { this.store = store; this.folder = folder; Directory.CreateDirectory(folder); }

        public void Handle(HttpListenerContext ctx)
        {
            var op = Soap.Read(ctx);
            if (op.Name.LocalName != "RecibeCFD") throw new Exception("Operación desconocida: " + op.Name.LocalName);
            Soap.Reply(ctx, op, Recibe(Soap.Arg(op, "xml")));
        }

        string Recibe(string xml)
        {
            string Reply(int code, string msg) =>
                new XElement("Recepcion", new XAttribute("status", "Codigo_" + code), new XElement("msgValid", msg)).ToString(SaveOptions.DisableFormatting);
            XDocument doc;
            try { doc = XDocument.Parse(xml ?? ""); }
            catch (Exception ex) { return Reply(1, "XML mal formado: " + ex.Message); }
            var uuid = (string)doc.Descendants(Tfd + "TimbreFiscalDigital").FirstOrDefault()?.Attribute("UUID");
            if (uuid == null) return Reply(2, "El CFDI no está timbrado.");
            var r = store.Get(uuid);
            if (r == null) return Reply(3, "El UUID " + uuid + " no está registrado ante el SAT.");
            if ((string)r.Attribute("Estado") != "Vigente") return Reply(4, "El CFDI " + uuid + " está cancelado.");
            doc.Save(Path.Combine(folder, uuid + ".xml"));
            return Reply(0, "Recibido");
        }
    }
}
