// Stand-in for the XML interface of the practice software "Starke Praxis": keeps the records
// (key and data, as XML text) it is handed in one XML file named in its ini file
// ([XmlDll] File=, default spxml.xml beside the ini), so that Read, Fill and Next answer from
// what Insert and Update wrote, and Delete removes.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;
using StarkePraxis.Settings;

namespace StarkePraxis
{
    internal class XmlStore : IXmlDll
    {
        private string _storeFile;

        public XmlStore(string iniFile)
        {
            SetIniFile(iniFile);
        }

        public void SetIniFile(string iniFile)
        {
            var folder = Path.GetDirectoryName(Path.GetFullPath(iniFile));
            var file = new IniFile(iniFile).GetString("XmlDll", "File", "spxml.xml");
            _storeFile = Path.Combine(folder, file);
        }

        public int FillXml(string query, string xmlFile)
        {
            var q = Parse(query);
            var list = new XElement("liste");
            foreach (var record in Records(Load(), q))
            {
                // Each entry is the data element with the key's attributes on it.
                var entry = Parse((string)record.Element("data"));
                foreach (var a in Parse((string)record.Element("key")).Attributes())
                    entry.SetAttributeValue(a.Name, a.Value);
                list.Add(entry);
            }
            list.Save(xmlFile);
            return list.Elements().Count();
        }

        public int ReadXml(string key, StringBuilder data, int len)
        {
            var record = Records(Load(), Parse(key)).FirstOrDefault();
            if (record == null) return -1;
            return Put(data, (string)record.Element("data"), len);
        }

        public int InsertXml(string key, string data, StringBuilder newKey, int len)
        {
            var store = Load();
            if (Records(store, Parse(key)).Any())
            {
                Put(newKey, "Der Datensatz ist bereits vorhanden.", len);
                return -1;
            }
            store.Add(new XElement("record", new XElement("key", key), new XElement("data", data)));
            Save(store);
            return Put(newKey, key, len);
        }

        /// <summary>
        /// Replaces the record of key (or adds it when there is none); a key in newKey becomes
        /// the record's new key.
        /// </summary>
        public int UpdateXml(string key, string data, StringBuilder newKey, int len)
        {
            var store = Load();
            var record = Records(store, Parse(key)).FirstOrDefault();
            if (record == null)
            {
                record = new XElement("record", new XElement("key", key), new XElement("data"));
                store.Add(record);
            }
            if (newKey != null && newKey.Length > 0)
                record.SetElementValue("key", newKey.ToString());
            record.SetElementValue("data", data);
            Save(store);
            return Put(newKey, (string)record.Element("key"), len);
        }

        public int UpdateXmlSilent(string key, string data, StringBuilder newKey, int len)
        {
            return UpdateXml(key, data, newKey, len);
        }

        /// <summary>0 when the record was removed.</summary>
        public int DeleteXml(string key)
        {
            var store = Load();
            var record = Records(store, Parse(key)).FirstOrDefault();
            if (record == null) return -1;
            record.Remove();
            Save(store);
            return 0;
        }

        /// <summary>
        /// The next free number ("nummer") among the records of the query; each call hands out a
        /// new one.
        /// </summary>
        public int NextXml(string query)
        {
            var store = Load();
            var q = Parse(query);
            var name = q.ToString(SaveOptions.DisableFormatting);
            var counter = store.Elements("next").FirstOrDefault(e => (string)e.Attribute("query") == name);
            if (counter == null)
            {
                counter = new XElement("next", new XAttribute("query", name), new XAttribute("value", 0));
                store.Add(counter);
            }
            var max = Records(store, q).Select(r => Attributes(r)).Select(a => a.TryGetValue("nummer", out var n) && int.TryParse(n, out var i) ? i : 0)
                .DefaultIfEmpty(0).Max();
            var next = Math.Max(max, (int)counter.Attribute("value")) + 1;
            counter.SetAttributeValue("value", next);
            Save(store);
            return next;
        }

        /// <summary>Prints the order of key: its fields, one a line, under the title.</summary>
        public void PrintZuzahlungsaufforderung(string key)
        {
            var record = Records(Load(), Parse(key)).FirstOrDefault();
            if (record == null) return;
            var lines = new List<string> { "Zuzahlungsaufforderung", "" };
            lines.AddRange(Attributes(record).Select(a => a.Key + ": " + a.Value));
            using (var document = new PrintDocument())
            using (var font = new Font(FontFamily.GenericSansSerif, 11))
            using (var preview = new PrintPreviewDialog { Document = document })
            {
                document.PrintPage += (s, e) =>
                {
                    float y = e.MarginBounds.Top;
                    foreach (var line in lines)
                    {
                        e.Graphics.DrawString(line, font, Brushes.Black, e.MarginBounds.Left, y);
                        y += font.GetHeight(e.Graphics);
                    }
                };
                preview.ShowDialog();
            }
        }

        /// <summary>The first element: a record's data may hold several side by side (an order,
        /// then its tariff, patient, services and appointments).</summary>
        private static XElement Parse(string xml)
        {
            using (var reader = XmlReader.Create(new StringReader(xml), new XmlReaderSettings { ConformanceLevel = ConformanceLevel.Fragment }))
            {
                reader.MoveToContent();
                return (XElement)XNode.ReadFrom(reader);
            }
        }

        /// <summary>The key's attributes over the data's.</summary>
        private static Dictionary<string, string> Attributes(XElement record)
        {
            var result = new Dictionary<string, string>();
            foreach (var a in Parse((string)record.Element("data") ?? "<x/>").Attributes())
                result[a.Name.LocalName] = a.Value;
            foreach (var a in Parse((string)record.Element("key")).Attributes())
                result[a.Name.LocalName] = a.Value;
            return result;
        }

        /// <summary>
        /// Records of the query's element whose attributes have the query's values; "full" is an
        /// option of the query, not a field.
        /// </summary>
        private static IEnumerable<XElement> Records(XElement store, XElement query)
        {
            return store.Elements("record").Where(r =>
            {
                if (Parse((string)r.Element("key")).Name != query.Name) return false;
                var fields = Attributes(r);
                return query.Attributes().Where(a => a.Name.LocalName != "full")
                    .All(a => fields.TryGetValue(a.Name.LocalName, out var v) && v == a.Value);
            }).ToList();
        }

        private static int Put(StringBuilder target, string text, int len)
        {
            if (target == null) return text.Length;
            if (len > 0 && text.Length > len) text = text.Substring(0, len);
            target.Clear();
            target.Append(text);
            return text.Length;
        }

        private XElement Load()
        {
            return File.Exists(_storeFile) ? XElement.Load(_storeFile) : new XElement("xmldll");
        }

        private void Save(XElement store)
        {
            store.Save(_storeFile);
        }
    }
}
