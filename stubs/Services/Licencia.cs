// Stand-in for the licence service (MinetraLicenseService, ASMX with the AuthSoapHd header) and the products service
// (ProductsService) of the suite's maker: both always refuse. SaveInfoCambioCFDI33 records nothing and answers 0;
// every other operation answers a SOAP fault.
using System.Net;

namespace FacturakServices
{
    static class Licencia
    {
        public static void Handle(HttpListenerContext ctx)
        {
            var op = Soap.Read(ctx);
            if (op.Name.LocalName == "SaveInfoCambioCFDI33") Soap.Reply(ctx, op, 0);
            else Soap.Fault(ctx, "Licencia no válida: el servicio rechaza la solicitud " + op.Name.LocalName + ".");
        }
    }
}
