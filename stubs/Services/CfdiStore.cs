// Stand-in state: the CFDIs that the stamping provider stand-in stamped, one file per UUID, read by the SAT stand-in.
using System;
using System.IO;
using System.Xml.Linq;

namespace FacturakServices
{
    class CfdiStore
    {
        readonly string folder;
        readonly object gate = new object();
        public CfdiStore(string folder) { this.folder = folder; Directory.CreateDirectory(folder); }

        string PathOf(string uuid) => Path.Combine(folder, uuid.Trim().ToUpperInvariant() + ".xml");

        /// <summary>The record of a stamped UUID (attributes RfcEmisor, RfcReceptor, Total, Estado, EstatusCancelacion, EsCancelable,
        /// Fecha, Solicitud), or null when the provider never stamped it.</summary>
        public XElement Get(string uuid)
        {
            if (string.IsNullOrWhiteSpace(uuid)) return null;
            lock (gate) return File.Exists(PathOf(uuid)) ? XElement.Load(PathOf(uuid)) : null;
        }

        public void Put(string uuid, XElement record)
        {
            lock (gate) record.Save(PathOf(uuid));
        }

        public XElement[] All()
        {
            lock (gate)
                return Array.ConvertAll(Directory.GetFiles(folder, "*.xml"), XElement.Load);
        }
    }
}
