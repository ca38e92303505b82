// Stand-in for Janus GridEX: a grid layout held as XML text (LayoutString). The designer files
// hand it in; ApplyTo reads the elements they use (columns, sort keys, groups, child tables,
// format conditions, row height) into a GridEXTable.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Xml;

namespace Janus.Windows.GridEX
{
    /// <summary>
    /// Parses LayoutString as XML and builds a GridEXTable from the RootTable element under the
    /// document element, recursing through ChildTables and linking each child to its parent. Sort
    /// keys, groups and format conditions name columns by position in the Columns list read just
    /// before them, so an index that is missing, unparseable or out of range drops that entry.
    /// Absent or unknown enum text falls back to the enum's default value, and a layout lacking
    /// RootTable yields an empty table.
    /// </summary>
    public class GridEXLayout
    {
        public string LayoutString { get; set; }

        /// <summary>Builds the root table the layout describes; Nothing when there is no layout.</summary>
        internal GridEXTable CreateRootTable()
        {
            if (string.IsNullOrEmpty(LayoutString)) return null;
            XmlDocument doc = new XmlDocument();
            doc.LoadXml(LayoutString);
            XmlNode root = doc.DocumentElement.SelectSingleNode("RootTable");
            return root == null ? new GridEXTable() : ReadTable(root);
        }

        private static GridEXTable ReadTable(XmlNode node)
        {
            GridEXTable table = new GridEXTable();
            table.DataMember = Text(node, "DataMember");
            table.Key = Text(node, "Key");
            table.AllowEdit = Enum<InheritableBoolean>(Text(node, "AllowEdit"));
            int rowHeight;
            if (int.TryParse(Text(node, "RowHeight"), out rowHeight)) table.RowHeight = rowHeight;
            if (Text(node, "ColumnHeaders") == "False") table.ColumnHeaders = false;

            foreach (XmlNode c in Items(node, "Columns"))
            {
                GridEXColumn column = new GridEXColumn();
                column.Key = Text(c, "Key") ?? Attr(c, "ID");
                column.Caption = Text(c, "Caption");
                column.DataMember = Text(c, "DataMember");
                column.FormatString = Text(c, "FormatString");
                column.DefaultGroupPrefix = Text(c, "DefaultGroupPrefix");
                column.GroupEmptyString = Text(c, "GroupEmptyString");
                column.HideWhenGrouped = Text(c, "HideWhenGrouped") == "True";
                column.Visible = Text(c, "Visible") != "False";
                int value;
                if (int.TryParse(Text(c, "Width"), out value)) column.Width = value;
                column.Position = int.TryParse(Text(c, "Position"), out value) ? value : table.Columns.Count;
                column.ColumnType = Enum<ColumnType>(Text(c, "ColumnType"));
                column.EditType = Enum<EditType>(Text(c, "EditType"));
                column.TextAlignment = Enum<TextAlignment>(Text(c, "TextAlignment"));
                table.Columns.Add(column);
            }
            foreach (XmlNode k in Items(node, "SortKeys"))
            {
                GridEXColumn column = ColumnAt(table, Text(k, "ColIndex"));
                if (column != null) table.SortKeys.Add(new GridEXSortKey(column, Enum<SortOrder>(Text(k, "SortOrder"))));
            }
            foreach (XmlNode g in Items(node, "Groups"))
            {
                GridEXColumn column = ColumnAt(table, Text(g, "ColIndex"));
                if (column != null) table.Groups.Add(new GridEXGroup(column, Enum<SortOrder>(Text(g, "SortOrder"))));
            }
            foreach (XmlNode f in Items(node, "FormatConditions"))
            {
                XmlNode filter = f.SelectSingleNode("FilterCondition");
                if (filter == null) continue;
                GridEXFilterCondition condition = new GridEXFilterCondition();
                condition.Column = ColumnAt(table, Text(filter, "ColumnIndex"));
                condition.OperatorName = Text(filter, "ConditionOperator");
                condition.Value1 = Text(filter, "Value1");
                GridEXFormatStyle style = new GridEXFormatStyle();
                XmlNode s = f.SelectSingleNode("FormatStyle");
                if (s != null)
                {
                    if (Text(s, "ForeColor") != null) style.ForeColor = Color.FromName(Text(s, "ForeColor"));
                    if (Text(s, "BackColor") != null) style.BackColor = Color.FromName(Text(s, "BackColor"));
                }
                if (condition.Column != null) table.FormatConditions.Add(new FormatCondition { Condition = condition, Style = style });
            }
            foreach (XmlNode t in Items(node, "ChildTables"))
            {
                GridEXTable child = ReadTable(t);
                child.ParentTable = table;
                table.ChildTables.Add(child);
            }
            return table;
        }

        private static IEnumerable<XmlNode> Items(XmlNode node, string collection)
        {
            XmlNode list = node.SelectSingleNode(collection);
            if (list == null) yield break;
            foreach (XmlNode item in list.ChildNodes)
                if (item.NodeType == XmlNodeType.Element) yield return item;
        }

        private static GridEXColumn ColumnAt(GridEXTable table, string index)
        {
            int i;
            return int.TryParse(index, out i) && i >= 0 && i < table.Columns.Count ? table.Columns[i] : null;
        }

        private static string Text(XmlNode node, string name)
        {
            XmlNode child = node.SelectSingleNode(name);
            return child == null ? null : child.InnerText;
        }

        private static string Attr(XmlNode node, string name)
        {
            XmlAttribute attr = node.Attributes == null ? null : node.Attributes[name];
            return attr == null ? null : attr.Value;
        }

        private static T Enum<T>(string text) where T : struct
        {
            T value;
            return text != null && System.Enum.TryParse(text, out value) ? value : default(T);
        }
    }
}
