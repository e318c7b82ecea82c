// Stand-in for the SAT's CFDI status query (ConsultaCFDIService, SOAP 1.1 as basicHttpBinding sends it):
// Consulta(expresionImpresa "?re=..&rr=..&tt=..&id=..") -> Acuse. The answer comes from the CFDIs the stamping
// provider stand-in stamped: "Vigente" or "Cancelado" for a UUID it stamped with that issuer, receiver and total,
// "No Encontrado" otherwise.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Net;
using System.Xml.Linq;

namespace FacturakServices
{
    class SatConsulta
    {
        static readonly XNamespace Tempuri = "http://tempuri.org/";
        static readonly XNamespace A = "http://schemas.datacontract.org/2004/07/Sat.Cfdi.Negocio.ConsultaCfdi.Servicio";
        readonly CfdiStore store;
        public SatConsulta(CfdiStore store) { this.store = store; }

        public void Handle(HttpListenerContext ctx)
        {
            var op = Soap.Read(ctx);
            if (op.Name.LocalName != "Consulta") { Soap.Fault(ctx, "Operación desconocida: " + op.Name.LocalName); return; }
            var q = ParseQuery(Soap.Arg(op, "expresionImpresa") ?? "");
            var r = q.TryGetValue("id", out var uuid) ? store.Get(uuid) : null;
            if (r != null && !Matches(r, q)) r = null;
            // The answer has only two CodigoEstatus texts, and a found CFDI always gets
            // ValidacionEFOS 200. The real SAT service also returns other status codes, such as N
            // - 601 for an expression it cannot read.
            var acuse = new XElement(Tempuri + "ConsultaResult",
                new XAttribute(XNamespace.Xmlns + "a", A),
                new XElement(A + "CodigoEstatus", r == null ? "N - 602: Comprobante no encontrado." : "S - Comprobante obtenido satisfactoriamente."),
                new XElement(A + "EsCancelable", (string)r?.Attribute("EsCancelable") ?? ""),
                new XElement(A + "Estado", (string)r?.Attribute("Estado") ?? "No Encontrado"),
                new XElement(A + "EstatusCancelacion", (string)r?.Attribute("EstatusCancelacion") ?? ""),
                new XElement(A + "ValidacionEFOS", r == null ? "" : "200"));
            Soap.Write(ctx, new XElement(Tempuri + "ConsultaResponse", acuse));
        }

        /// <summary>"?re=A&amp;amp;B&amp;rr=C&amp;tt=0000000100.000000&amp;id=U": an RFC may hold "&amp;", sent escaped as "&amp;amp;".</summary>
        static Dictionary<string, string> ParseQuery(string expresion)
        {
            var d = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
            foreach (var part in expresion.TrimStart('?').Replace("&amp;", "\u0001").Split('&'))
            {
                var i = part.IndexOf('=');
                if (i > 0) d[part.Substring(0, i).Trim()] = part.Substring(i + 1).Replace('\u0001', '&').Trim();
            }
            return d;
        }

        static bool Matches(XElement r, Dictionary<string, string> q)
        {
            bool Same(string key, string attr) => !q.TryGetValue(key, out var v) || string.Equals(v, (string)r.Attribute(attr), StringComparison.OrdinalIgnoreCase);
            var totalOk = !q.TryGetValue("tt", out var tt)
                || (decimal.TryParse(tt, NumberStyles.Number, CultureInfo.InvariantCulture, out var t)
                    && t == decimal.Parse((string)r.Attribute("Total"), CultureInfo.InvariantCulture));
            return Same("re", "RfcEmisor") && Same("rr", "RfcReceptor") && totalOk;
        }
    }
}
