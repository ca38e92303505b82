// Stand-in for StarkePraxis.XmlDllFactory of the practice software "Starke Praxis": both kinds
// ("dll" in process, "exe" beside the program) give the same record store.
namespace StarkePraxis
{
    public static class XmlDllFactory
    {
        public static IXmlDll GetDll(string kind, bool flag)
        {
            return GetDll(kind, flag, "");
        }

        /// <summary>path: folder of the default sp.ini; empty means the current folder.</summary>
        public static IXmlDll GetDll(string kind, bool flag, string path)
        {
            return new XmlStore(System.IO.Path.Combine(path ?? "", "sp.ini"));
        }
    }
}
