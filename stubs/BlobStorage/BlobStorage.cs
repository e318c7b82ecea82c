// Stand-in for the cloud blob storage client (BlobStorage.BlobStorage) that the comprobantes' search (xFEC580010)
// downloads each comprobante's XML with. The storage's address is a folder (relative to the program's folder) or a
// URI (file:, http:); a container is a folder under it and a blob is a file in the container.
using System;
using System.IO;
using System.Net;
using System.Threading.Tasks;

namespace BlobStorage
{
    public class BlobStorage
    {
        /// <summary>The blob of that name in the container of the storage at the address, as a stream at its start.</summary>
        public async Task<MemoryStream> GetBlob(string address, string container, string blobName)
        {
            if (string.IsNullOrEmpty(address)) throw new ArgumentException("No se indicó la dirección del almacenamiento.");
            Uri root;
            if (!Uri.TryCreate(address, UriKind.Absolute, out root))
                root = new Uri(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, address));
            var blob = new Uri(root.AbsoluteUri.TrimEnd('/') + "/" + Uri.EscapeDataString(container) + "/" + Uri.EscapeDataString(blobName));
            try
            {
                using (var client = new WebClient())
                    return new MemoryStream(await client.DownloadDataTaskAsync(blob));
            }
            catch (WebException ex)
            {
                throw new FileNotFoundException(string.Format("El almacenamiento no tiene el documento {0} en {1}.", blobName, container), blobName, ex);
            }
        }
    }
}
