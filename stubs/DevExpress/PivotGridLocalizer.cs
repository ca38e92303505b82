// Stand-in for DevExpress.XtraPivotGrid.Localization (PivotGridLocalizer, PivotGridStringId):
// the texts the pivot grid stand-in shows come from the active localizer.
using System.Collections.Generic;

namespace DevExpress.XtraPivotGrid.Localization
{
    /// <summary>Ids of the texts the pivot grid asks its localizer for.</summary>
    public enum PivotGridStringId
    {
        ColumnArea,
        ColumnHeadersCustomization,
        CustomizationFormAddTo,
        CustomizationFormCaption,
        CustomizationFormText,
        DataArea,
        DataFieldCaption,
        DataHeadersCustomization,
        FilterArea,
        FilterHeadersCustomization,
        FilterShowAll,
        FilterShowBlanks,
        GrandTotal,
        PopupMenuCollapse,
        PopupMenuCollapseAll,
        PopupMenuExpand,
        PopupMenuExpandAll,
        PopupMenuFieldOrder,
        PopupMenuHideField,
        PopupMenuHideFieldList,
        PopupMenuRefreshData,
        PopupMenuMovetoBeginning,
        PopupMenuMovetoEnd,
        PopupMenuMovetoLeft,
        PopupMenuMovetoRight,
        PopupMenuShowFieldList,
        PrintDesignerCategoryDefault,
        PrintDesignerCategoryHeaders,
        PrintDesignerCategoryLines,
        PrintDesignerColumnHeaders,
        PrintDesignerDataHeaders,
        PrintDesignerFilterHeaders,
        PrintDesignerHorizontalLines,
        PrintDesignerPageBehavior,
        PrintDesignerPageOptions,
        PrintDesignerRowHeaders,
        PrintDesignerUsePrintAppearance,
        PrintDesignerVerticalLines,
        RowArea,
        RowHeadersCustomization,
        TopValueOthersRow,
        Total,
        TotalFormat,
        TotalFormatAverage,
        TotalFormatCount,
        TotalFormatCustom,
        TotalFormatMax,
        TotalFormatMin,
        TotalFormatStdDevp,
        TotalFormatSum,
        TotalFormatVar,
        TotalFormatVarp,
    }

    /// <summary>Gives the pivot grid its texts. Subclasses override GetLocalizedString; Active is
    /// the one every grid asks.</summary>
    public class PivotGridLocalizer
    {
        private static PivotGridLocalizer s_Active;

        private static readonly Dictionary<PivotGridStringId, string> s_Texts = new Dictionary<PivotGridStringId, string>
        {
            { PivotGridStringId.GrandTotal, "Grand Total" },
            { PivotGridStringId.Total, "Total" },
            { PivotGridStringId.TotalFormat, "{0} Total" },
            { PivotGridStringId.FilterShowAll, "(Show All)" },
            { PivotGridStringId.FilterShowBlanks, "(Blanks)" },
            { PivotGridStringId.FilterArea, "Filter" },
            { PivotGridStringId.DataArea, "Data" },
            { PivotGridStringId.PopupMenuRefreshData, "Reload Data" },
        };

        /// <summary>The localizer all pivot grids use; Nothing restores the built-in texts.</summary>
        public static PivotGridLocalizer Active
        {
            get { return s_Active ?? (s_Active = new PivotGridLocalizer()); }
            set { s_Active = value; }
        }

        public virtual string GetLocalizedString(PivotGridStringId id)
        {
            string text;
            // An id missing from this table gives its bare enum name (PopupMenuCollapse gives
            // "PopupMenuCollapse") in this stub, unlike DevExpress, whose localizer has a built-in
            // English text for every id.
            return s_Texts.TryGetValue(id, out text) ? text : id.ToString();
        }
    }
}
