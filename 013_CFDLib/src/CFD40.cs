/*
 * Helpers that either write CFDI XML through an XmlTextWriter or, when GenerarCadena is true, pass
 * attribute values to AddToList instead of writing XML. Element start and end calls do nothing in
 * that mode, so one call sequence can serve both outputs. CantidadTransporte20 counts the
 * transport sections present in a CartaPorte20 Mercancias node.
 */
using System;
using System.Diagnostics.CodeAnalysis;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using System.Xml;
using System.Xml.Serialization;
using System.Xml.XPath;
using CFDLib.Entities.Cfd33;
using CFDLib.Functions_and_Items;
using CFDLib.Tables;
using CFDLib.Utilities;
using ExternalWebReference_Cancelas;
using Ionic.Zip;
using Org.BouncyCastle.Asn1;
using Org.BouncyCastle.Asn1.Cms;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Parameters;
using Org.BouncyCastle.Security;
using Org.BouncyCastle.X509.Store;
using Enums = CFDLib.Entities.Cfd33.Enums;

namespace CFDLib
{
    public partial class CFD40
    {
        #region Propiedades
        /// <summary>
        /// Gives a count from 0 to 4; for example, with only Autotransporte and TransporteAereo set
        /// it returns 2. Complemento, CartaPorte20 and Mercancias must be non-null, or this throws.
        /// </summary>
        int CantidadTransporte20(Comprobante comprobante)
        {
            var e = 0;
            if (comprobante.Complemento.CartaPorte20.Mercancias.Autotransporte != null) e++;
            if (comprobante.Complemento.CartaPorte20.Mercancias.TransporteMaritimo != null) e++;
            if (comprobante.Complemento.CartaPorte20.Mercancias.TransporteAereo != null) e++;
            if (comprobante.Complemento.CartaPorte20.Mercancias.TransporteFerroviario != null) e++;
            return e;
        }
        #region GeneraCadenaOriginalCfdVersion33
        private void CfdiWriteAttribute(bool GenerarCadena, XmlTextWriter writer, string name, string value)
        {
            // Null or blank input becomes an empty string; "  ABC " becomes "ABC".
            string cname = (string.IsNullOrWhiteSpace(name) ? "" : name.Trim());
            string cvalue = (string.IsNullOrWhiteSpace(value) ? "" : value.Trim());
            //Si se esta creando la cadena Original se agrega el valor a la lista
            if (GenerarCadena)
            {
                // The name is not used in this mode, so only the order of the values counts.
                AddToList(cvalue);
            }
            else
            {
                // An empty value is still written, so the attribute always appears.
                writer.WriteStartAttribute(cname);
                writer.WriteString(cvalue);
                writer.WriteEndAttribute();
            }
        }

        private void CfdiWriteStartElement(bool GenerarCadena, XmlTextWriter writer, string name)
        {
            // A null writer is skipped here as well as in cadena mode.
            if (!GenerarCadena)
                if (writer != null) writer.WriteStartElement(name);
        }

        private void CfdiWriteEndElement(bool GenerarCadena, XmlTextWriter writer)
        {
            if (!GenerarCadena)
                if (writer != null) writer.WriteEndElement();
        }
        #endregion GeneraCadenaOriginalCfdVersion33

        #endregion
    }
}
