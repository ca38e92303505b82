// Stand-in for DevExpress.XtraPrinting.Localization (PreviewLocalizer, PreviewStringId): the
// preview window takes its caption, button texts and tool tips from the active localizer.
using System.Collections.Generic;

namespace DevExpress.XtraPrinting.Localization
{
    /// <summary>Ids of the print preview texts.</summary>
    public enum PreviewStringId
    {
        BarDockControl_ToolTip,
        BarStatus_ToolTip,
        BarTools_ToolTip,
        Buttons_Apply,
        Buttons_Cancel,
        Buttons_Help,
        Buttons_OK,
        Margins_Bottom_Size,
        Margins_LengthSurffix_Inches,
        Margins_Left_Size,
        Margins_Right_Size,
        Margins_Top_Size,
        Menu_Color,
        Menu_Background,
        Menu_Close,
        Menu_Export,
        Menu_File,
        Menu_Formatting_Graphic,
        Menu_Formatting_Html,
        Menu_Layout,
        Menu_PageSetup,
        Menu_Formatting_Pdf,
        Menu_Print,
        Menu_QuickPrint,
        Menu_Formatting_Rtf,
        Menu_Send,
        Menu_Formatting_Text,
        Menu_View,
        Menu_View_Continuous,
        Menu_View_Facing,
        Menu_View_StatusBar,
        Menu_View_ToolBar,
        Menu_Watermark,
        Menu_Formatting_Xls,
        Toolbar_ActualSize,
        Toolbar_PageWidth,
        Toolbar_Magnifier_Double,
        Toolbar_Magnifier_Single,
        Msg_InvalidPrinterName,
        PreviewForm_Caption,
        File_Bmp,
        File_Csv,
        File_Emf,
        File_Gif,
        File_Htm,
        File_Jpg,
        File_Mht,
        File_Pdf,
        File_Png,
        File_Rtf,
        File_Tif,
        File_Txt,
        File_Wmf,
        File_Xls,
        DialogFilter_PDF,
        PageOfPages_PageLabel,
        PageOfPages_PageOfLabel,
        PageOfPages_PagesLabel,
        PageOfPages_ZoomLabel,
        ParameterPanelEditorNullValue,
        Menu_File_CloseToolTip,
        Menu_Layout_AdjustMarginsToWholeSheetOfPaper_Text,
        Menu_Layout_EditPageHF_Text,
        Menu_File_ExportFileTo_Text,
        Menu_File_FirstPageToolTip,
        Menu_File_HandToolToolTip,
        Menu_File_LastPageToolTip,
        Menu_File_MagnifierToolTip,
        Menu_File_OutLineToolTip,
        Menu_File_PagesToolTip,
        Menu_File_GoToNextPageToolTip,
        Menu_File_PageSetup_Ellipsis,
        Menu_File_GoToPrevPageToolTip,
        Menu_File_PrintToolTip,
        Menu_File_QuickPrintToolTip,
        Menu_File_FindToolTip,
        Menu_File_SendOneToolTip,
        Menu_File_WatermarkToolTip,
        Menu_File_ZoomToolTip,
        Menu_File_ZoomInToolTip,
        Menu_File_ZoomOutToolTip,
        EnumProcessor_SortingOrder_Descending,
        EnumProcessor_SortingOrder_Ascending,
        EnumProcessor_ScrollDirection_Horizontal,
        EnumProcessor_ScrollDirection_Vertical,
        EnumProcessor_HorizontalAlignment_Center,
        EnumProcessor_HorizontalAlignment_Near,
        EnumProcessor_HorizontalAlignment_Far,
        EnumProcessor_ImageSizeMode_CenterImage,
        EnumProcessor_ImageSizeMode_StretchImage,
        EnumProcessor_ImageSizeMode_ZoomImage,
        PrintingPage_CopiesAndPagesNoPageString,
        PrintingPage_CopiesAndPagesSpecifiedPagesString,
        PrintingPage_CaptionPicture,
        EnumProcessor_VertAlignment_Bottom,
        EnumProcessor_VertAlignment_Middle,
        EnumProcessor_VertAlignment_Top,
        Watermark_PageBackground,
        Watermark_PageForeground,
    }

    /// <summary>Gives the print preview its texts. Subclasses override GetLocalizedString.</summary>
    public class PreviewLocalizer
    {
        private static PreviewLocalizer s_Active;

        private static readonly Dictionary<PreviewStringId, string> s_Texts = new Dictionary<PreviewStringId, string>
        {
            { PreviewStringId.PreviewForm_Caption, "Preview" },
            { PreviewStringId.Menu_Print, "&Print..." },
            { PreviewStringId.Menu_QuickPrint, "P&rint" },
            { PreviewStringId.Menu_PageSetup, "Page Set&up..." },
            { PreviewStringId.Menu_Close, "&Close" },
            { PreviewStringId.Menu_File_PrintToolTip, "Print" },
            { PreviewStringId.Menu_File_QuickPrintToolTip, "Quick Print" },
            { PreviewStringId.Menu_File_PageSetup_Ellipsis, "Page Setup..." },
            { PreviewStringId.Menu_File_CloseToolTip, "Close Preview" },
            { PreviewStringId.Menu_File_ZoomInToolTip, "Zoom In" },
            { PreviewStringId.Menu_File_ZoomOutToolTip, "Zoom Out" },
            { PreviewStringId.Menu_File_FirstPageToolTip, "First Page" },
            { PreviewStringId.Menu_File_GoToPrevPageToolTip, "Previous Page" },
            { PreviewStringId.Menu_File_GoToNextPageToolTip, "Next Page" },
            { PreviewStringId.Menu_File_LastPageToolTip, "Last Page" },
            { PreviewStringId.PageOfPages_PageLabel, "Page" },
            { PreviewStringId.PageOfPages_PagesLabel, "of" },
            { PreviewStringId.Msg_InvalidPrinterName, "The specified printer is not available." },
        };

        /// <summary>The localizer every preview uses; Nothing restores the built-in texts.</summary>
        public static PreviewLocalizer Active
        {
            get { return s_Active ?? (s_Active = new PreviewLocalizer()); }
            set { s_Active = value; }
        }

        public virtual string GetLocalizedString(PreviewStringId id)
        {
            string text;
            // Of the ids only those listed get a text in this stub; any other (Menu_Export, say)
            // comes back as its enum name, whereas DevExpress has a built-in English text for
            // every PreviewStringId.
            return s_Texts.TryGetValue(id, out text) ? text : id.ToString();
        }
    }
}
