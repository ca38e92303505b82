using System.Text;

namespace TelteVex.Interface
{
    /// <summary>
    /// One call to the Starke Praxis XML interface, raised by StarkePraxisMandant and carried out
    /// later by the sync worker.
    /// </summary>
    public class XmlDllArgs
    {
        public XmlDllArgs(XmlDllCommand command, string key, string data, StringBuilder newKey, int len)
        {
            Command = command;
            Key = key;
            Data = data;
            NewKey = newKey;
            Len = len;
        }

        public XmlDllCommand Command { get; }
        public string Key { get; }
        public string Data { get; }
        public StringBuilder NewKey { get; }
        public int Len { get; }
    }
}
