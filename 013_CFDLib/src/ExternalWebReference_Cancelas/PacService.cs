/*
 * SOAP 1.1 client for the stamping and cancellation provider. The constructor fixes the endpoint
 * Url from the program's config file. Each public method then sends one document-literal operation
 * through SoapHttpClientProtocol.Invoke and casts the first returned value. Every call passes the
 * account user and password alongside its own arguments, so no session is kept between calls.
 */
using System;
using System.Configuration;
using System.Web.Services;
using System.Web.Services.Description;
using System.Web.Services.Protocols;

namespace ExternalWebReference_Cancelas
{
    /// <summary>Client of the stamping and cancellation provider's web service (SOAP 1.1). Its address is the setting
    /// PacServiceUrl (PacServiceUrlPruebas outside production, when set) of the program's .config.</summary>
    [WebServiceBinding(Name = "PacServiceSoap", Namespace = Ns)]
    public class PacService : SoapHttpClientProtocol
    {
        /// <summary>
        /// Serves as the SOAP action prefix and as the request and response namespace of every
        /// operation, so changing it changes all of them at once.
        /// </summary>
        const string Ns = "urn:CFDLib.Pac";

        public PacService(bool produccion)
        {
            // Read from the file itself: under Mono a web service client replaces the configuration system that
            // ConfigurationManager.AppSettings reads.
            var s = ConfigurationManager.OpenMappedExeConfiguration(new ExeConfigurationFileMap { ExeConfigFilename = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile },
                ConfigurationUserLevel.None).AppSettings.Settings;
            // Example: with produccion true, the test setting is skipped and PacServiceUrl is
            // used. With false and no PacServiceUrlPruebas entry, the ?. gives null and
            // PacServiceUrl is used too. With neither entry, the constructor throws.
            Url = (produccion ? null : s["PacServiceUrlPruebas"]?.Value) ?? s["PacServiceUrl"]?.Value
                ?? throw new ConfigurationErrorsException("Falta la dirección del servicio de timbrado (PacServiceUrl) en la configuración.");
        }

        [SoapDocumentMethod(Ns + "/Timbrar", RequestNamespace = Ns, ResponseNamespace = Ns, Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        public string Timbrar(string usuario, string password, string xml) =>
            (string)Invoke("Timbrar", new object[] { usuario, password, xml })[0];

        [SoapDocumentMethod(Ns + "/Cancelar", RequestNamespace = Ns, ResponseNamespace = Ns, Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        public string Cancelar(string usuario, string password, string rfcEmisor, string uuid, string motivo, string folioSustitucion, string firma) =>
            (string)Invoke("Cancelar", new object[] { usuario, password, rfcEmisor, uuid, motivo, folioSustitucion, firma })[0];

        [SoapDocumentMethod(Ns + "/Consultar", RequestNamespace = Ns, ResponseNamespace = Ns, Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        public string Consultar(string usuario, string password, string uuid) =>
            (string)Invoke("Consultar", new object[] { usuario, password, uuid })[0];

        /// <summary>
        /// Invoke returns an object array whose element 0 is the operation's return value; for this
        /// operation and Responder it is cast to string[] rather than string.
        /// </summary>
        [SoapDocumentMethod(Ns + "/Pendientes", RequestNamespace = Ns, ResponseNamespace = Ns, Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        public string[] Pendientes(string usuario, string password, string rfcReceptor) =>
            (string[])Invoke("Pendientes", new object[] { usuario, password, rfcReceptor })[0];

        [SoapDocumentMethod(Ns + "/Responder", RequestNamespace = Ns, ResponseNamespace = Ns, Use = SoapBindingUse.Literal, ParameterStyle = SoapParameterStyle.Wrapped)]
        public string[] Responder(string usuario, string password, string rfcReceptor, string[] uuids, string respuesta) =>
            (string[])Invoke("Responder", new object[] { usuario, password, rfcReceptor, uuids, respuesta })[0];
    }
}
