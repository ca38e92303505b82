// Stand-in for DevExpress.XtraBars.Localization (BarLocalizer, BarString): the preview's tool bar
// takes its caption from the active localizer.
using System.Collections.Generic;

namespace DevExpress.XtraBars.Localization
{
    /// <summary>Ids of the tool bar texts.</summary>
    public enum BarString
    {
        AddOrRemoveButtonsItem,
        AllCommandsString,
        UnassignedCommandsString,
        CustomizeCaption,
        CustomizeMenuItem,
        NewToolbar1,
        NewToolbar2,
        Rename,
        ResetConfirmMsg,
        Reset,
        ResetToolbar1,
        Toolbar1,
        Toolbar2,
    }

    /// <summary>Gives tool bars their texts. Subclasses override GetLocalizedString.</summary>
    public class BarLocalizer
    {
        private static BarLocalizer s_Active;

        private static readonly Dictionary<BarString, string> s_Texts = new Dictionary<BarString, string>
        {
            { BarString.Toolbar1, "Tools" },
        };

        /// <summary>The localizer all tool bars use; Nothing restores the built-in texts.</summary>
        public static BarLocalizer Active
        {
            get { return s_Active ?? (s_Active = new BarLocalizer()); }
            set { s_Active = value; }
        }

        public virtual string GetLocalizedString(BarString id)
        {
            string text;
            return s_Texts.TryGetValue(id, out text) ? text : id.ToString();
        }
    }
}
