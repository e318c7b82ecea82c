using System.IO;
using System.Reflection;

namespace LORVAVEX.MINETRA.Satelites.Guardata.Core.My.Resources
{
    /// <summary>
    /// The project's resources: its name as the module of the books it registers, and the SQL scripts it embeds
    /// (scr_DIOT: database/scripts/scr_DIOT.sql).
    /// </summary>
    public static class Resources
    {
        public static string AssemblyName => typeof(Resources).Assembly.GetName().Name;

        public static string scr_DIOT => Read("scr_DIOT.sql");

        private static string Read(string name)
        {
            using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(name))
            using (var reader = new StreamReader(stream))
                return reader.ReadToEnd();
        }
    }
}

namespace LORVAVEX.MINETRA.Satelites.Guardata.Core.Complementos
{
}
