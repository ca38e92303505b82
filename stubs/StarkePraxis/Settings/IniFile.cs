// Stand-in for the settings of the practice software "Starke Praxis": reads its ini file.
using System;
using System.IO;

namespace StarkePraxis.Settings
{
    public class IniFile
    {
        private readonly string _fileName;

        public IniFile(string fileName)
        {
            _fileName = fileName;
        }

        public string GetString(string section, string key, string defaultValue)
        {
            if (!File.Exists(_fileName)) return defaultValue;
            var inSection = false;
            foreach (var raw in File.ReadAllLines(_fileName))
            {
                var line = raw.Trim();
                if (line.StartsWith("["))
                    inSection = string.Equals(line.Trim('[', ']'), section, StringComparison.OrdinalIgnoreCase);
                else if (inSection && line.Contains("="))
                {
                    var parts = line.Split(new[] { '=' }, 2);
                    if (string.Equals(parts[0].Trim(), key, StringComparison.OrdinalIgnoreCase))
                        return parts[1].Trim();
                }
            }
            return defaultValue;
        }
    }
}
