// Stand-in for StarkePraxis.IXmlDll, the XML interface of the practice software "Starke Praxis".
using System.Text;

namespace StarkePraxis
{
    public interface IXmlDll
    {
        void SetIniFile(string iniFile);
        int FillXml(string query, string xmlFile);
        int ReadXml(string key, StringBuilder data, int len);
        int InsertXml(string key, string data, StringBuilder newKey, int len);
        int UpdateXml(string key, string data, StringBuilder newKey, int len);
        int UpdateXmlSilent(string key, string data, StringBuilder newKey, int len);
        int DeleteXml(string key);
        int NextXml(string query);
        void PrintZuzahlungsaufforderung(string key);
    }
}
