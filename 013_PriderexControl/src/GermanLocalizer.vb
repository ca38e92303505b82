''' <summary>
''' Supplies German interface text for three DevExpress WinForms parts: the pivot grid, the bars
''' (toolbars and menus) and the print preview. Each class derives from that library's localizer and
''' overrides GetLocalizedString, which the library calls with a string identifier when it needs a
''' caption, menu entry, tooltip or message. A Select Case maps each listed identifier to a fixed
''' German literal, and every other identifier falls to Case Else, which returns the base
''' localizer's text. The classes share no state and need no call order, since each lookup is a
''' plain mapping from identifier to string. An instance changes what is displayed only once it is
''' made the active localizer of its library.
''' </summary>
Public Class GermanPivotGridLocalizer
    Inherits DevExpress.XtraPivotGrid.Localization.PivotGridLocalizer

    ''' <summary>
    ''' Builds no table and keeps no cache: each call walks the Case list and returns the literal
    ''' for the first matching identifier. Adding a translation means adding a Case with the
    ''' PivotGridStringId member and its text, and deleting a Case lets that id fall through to the
    ''' base text. Identifiers from the bar or preview enums cannot be handled here, because the
    ''' parameter type is the pivot grid's own enum.
    ''' </summary>
    Public Overrides Function GetLocalizedString(ByVal id As DevExpress.XtraPivotGrid.Localization.PivotGridStringId) As String
        Select Case id
            ' The area names (columns, data, filter, rows) and the matching HeadersCustomization
            ' drag hints are separate identifiers, so rewording an area name leaves its drag hint
            ' unchanged, and both have to be edited to keep the wording consistent.
            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.ColumnArea
                Return "Spalten"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.ColumnHeadersCustomization
                Return "Spaltenfelder hierhin ziehen"

            ' The customization form's caption, hint text and add button are three separate ids;
            ' the button text is a single verb because it stands alone.
            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.CustomizationFormAddTo
                Return "Hinzufügen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.CustomizationFormCaption
                Return "Feldliste Pivot-Tabelle"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.CustomizationFormText
                Return "Elemente in Pivot-Tabelle ziehen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.DataArea
                Return "Daten"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.DataFieldCaption
                Return "Datenfelder"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.DataHeadersCustomization
                Return "Datenfelder hierhin ziehen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.FilterArea
                Return "Filter"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.FilterHeadersCustomization
                Return "Felder hierhin ziehen, um zu filtern"

            ' The parentheses in "(Alle)" and "(Keine)" are part of the returned text and are not
            ' placeholder syntax, so they appear exactly as written.
            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.FilterShowAll
                Return "(Alle)"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.FilterShowBlanks
                Return "(Keine)"

            ' GrandTotal and Total are distinct ids with distinct texts, "Summe Gesamt" versus
            ' "Gesamt"; the {0}-based TotalFormat family below is a third, separate set used where
            ' a name is combined with the total wording.
            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.GrandTotal
                Return "Summe Gesamt"

            ' The popup menu entries are short verbs or verb phrases; each id is independent, so
            ' Collapse and CollapseAll can be worded differently without affecting each other.
            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuCollapse
                Return "Zuklappen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuCollapseAll
                Return "Alle zuklappen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuExpand
                Return "Aufklappen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuExpandAll
                Return "Alle aufklappen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuFieldOrder
                Return "Reihenfolge"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuHideField
                Return "Ausblenden"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuHideFieldList
                Return "Feldliste ausblenden"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuRefreshData
                Return "Aktualisieren"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuMovetoBeginning
                Return "An den Anfang verschieben"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuMovetoEnd
                Return "Ans Ende verschieben"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuMovetoLeft
                Return "Nach links verschieben"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuMovetoRight
                Return "Nach rechts verschieben"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PopupMenuShowFieldList
                Return "Feldliste einblenden"

            ' The PrintDesigner ids label categories and options in the print designer; "Standard"
            ' is returned for the default category and nothing else uses that id.
            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerCategoryDefault
                Return "Standard"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerCategoryHeaders
                Return "Überschriften"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerCategoryLines
                Return "Linien"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerColumnHeaders
                Return "Spaltenüberschriften"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerDataHeaders
                Return "Datenüberschriften"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerFilterHeaders
                Return "Filterüberschriften"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerHorizontalLines
                Return "Horizontale Linien"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerPageBehavior
                Return "Verhalten"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerPageOptions
                Return "Optionen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerRowHeaders
                Return "Zeilenüberschriften"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerUsePrintAppearance
                Return "Druckansicht verwenden"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.PrintDesignerVerticalLines
                Return "Vertikale Linien"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.RowArea
                Return "Zeilen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.RowHeadersCustomization
                Return "Zeilenfelder hierher ziehen"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TopValueOthersRow
                Return "Andere"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.Total
                Return "Gesamt"

            ' The {0} placeholder follows .NET composite formatting, so filling it with "Umsatz"
            ' turns "{0} Summe" into "Umsatz Summe". Every TotalFormat text down to
            ' TotalFormatVarp must keep exactly one {0}; dropping it loses the inserted name, and
            ' an extra unescaped brace would make formatting throw.
            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormat
                Return "{0} Gesamt"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormatAverage
                Return "{0} Mittelwert"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormatCount
                Return "{0} Anzahl"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormatCustom
                Return "{0} Benutzerdefiniert"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormatMax
                Return "{0} Maximum"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormatMin
                Return "{0} Minimum"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormatStdDevp
                Return "{0} Standardabweichung"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormatSum
                Return "{0} Summe"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormatVar
                Return "{0} Varianz"

            Case DevExpress.XtraPivotGrid.Localization.PivotGridStringId.TotalFormatVarp
                Return "{0} Varianz Grundgesamtheit"

            ' Any PivotGridStringId not listed above, including members added to the enum later,
            ' gets the base localizer's own text, so a missing translation shows the default
            ' wording instead of failing or returning Nothing.
            Case Else
                Return MyBase.GetLocalizedString(id)

        End Select
    End Function
End Class

''' <summary>
''' Same pattern as the pivot grid class, keyed by BarString: customization captions, toolbar naming
''' and reset texts get German literals, and everything else goes to the base BarLocalizer.
''' </summary>
Public Class GermanBarLocalizer
    Inherits DevExpress.XtraBars.Localization.BarLocalizer

    ''' <summary>
    ''' Called by the bars library with a BarString id; returns a literal for the ids listed below
    ''' and otherwise the base class result, with no state kept between calls.
    ''' </summary>
    Public Overrides Function GetLocalizedString(ByVal id As DevExpress.XtraBars.Localization.BarString) As String
        Select Case id
            Case DevExpress.XtraBars.Localization.BarString.AddOrRemoveButtonsItem
                Return "Hinzufügen/Entfernen"

            Case DevExpress.XtraBars.Localization.BarString.AllCommandsString
                Return "Alle"

            Case DevExpress.XtraBars.Localization.BarString.UnassignedCommandsString
                Return "Nicht zugewiesene"

            ' CustomizeCaption and CustomizeMenuItem both return "Anpassen", as do the pairs
            ' Reset/ResetToolbar1 and Toolbar1/Toolbar2 further down; each id is matched on its
            ' own, so changing one text of a pair leaves the other as it is.
            Case DevExpress.XtraBars.Localization.BarString.CustomizeCaption
                Return "Anpassen"

            Case DevExpress.XtraBars.Localization.BarString.CustomizeMenuItem
                Return "Anpassen"

            ' NewToolbar1 and NewToolbar2 are different ids with different texts, "Neue
            ' Symbolleiste" and "Benutzerdefiniert", so they must be edited separately.
            Case DevExpress.XtraBars.Localization.BarString.NewToolbar1
                Return "Neue Symbolleiste"

            Case DevExpress.XtraBars.Localization.BarString.NewToolbar2
                Return "Benutzerdefiniert"

            Case DevExpress.XtraBars.Localization.BarString.Rename
                Return "Umbenennen"

            Case DevExpress.XtraBars.Localization.BarString.ResetConfirmMsg
                Return "Wollen Sie die Symbolleiste auf die Standardwerte zurücksetzen?"

            Case DevExpress.XtraBars.Localization.BarString.Reset
                Return "Zurücksetzen"

            Case DevExpress.XtraBars.Localization.BarString.ResetToolbar1
                Return "Zurücksetzen"

            Case DevExpress.XtraBars.Localization.BarString.Toolbar1
                Return "Symbolleiste"

            Case DevExpress.XtraBars.Localization.BarString.Toolbar2
                Return "Symbolleiste"

            ' Unlisted BarString ids, for example any bar message not covered above, fall back to
            ' the base BarLocalizer text.
            Case Else
                Return MyBase.GetLocalizedString(id)

        End Select

    End Function
End Class

''' <summary>
''' German print preview text keyed by PreviewStringId: menus, toolbar tooltips, margin labels,
''' export format names, page navigation labels and enum value names, with the base PreviewLocalizer
''' covering all remaining ids.
''' </summary>
Public Class GermanPreviewLocalizer
    Inherits DevExpress.XtraPrinting.Localization.PreviewLocalizer

    ''' <summary>
    ''' Same lookup as the other two classes: the first matching Case returns its literal and Case
    ''' Else defers to the base class. Menu texts here carry WinForms access-key ampersands, while
    ''' tooltip and file-format texts do not.
    ''' </summary>
    Public Overrides Function GetLocalizedString(ByVal id As DevExpress.XtraPrinting.Localization.PreviewStringId) As String
        Select Case id
            ' The ToolTip ids name the preview's menu, status and tool bars; "Symbolleiste" is
            ' also used by the bar localizer, but the two classes do not share the value, so each
            ' copy is edited separately.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.BarDockControl_ToolTip
                Return "Menü"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.BarStatus_ToolTip
                Return "Statusleiste"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.BarTools_ToolTip
                Return "Symbolleiste"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Buttons_Apply
                Return "Übernehmen"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Buttons_Cancel
                Return "Abbrechen"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Buttons_Help
                Return "Hilfe"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Buttons_OK
                Return "OK"

            ' The four margin ids return only the label for each side; the unit word comes from
            ' Margins_LengthSurffix_Inches below, so the labels contain no unit.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Margins_Bottom_Size
                Return "Rand unten"

            ' Only the unit word "Zoll" is returned; any number shown next to it is not part of
            ' this string.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Margins_LengthSurffix_Inches
                Return "Zoll"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Margins_Left_Size
                Return "Rand links"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Margins_Right_Size
                Return "Rand rechts"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Margins_Top_Size
                Return "Rand oben"

            ' In WinForms menu text an ampersand marks the next character as the access key and is
            ' not displayed, so "&Farbe" shows as Farbe with F as the Alt shortcut; a literal
            ' ampersand would have to be written as "&&".
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Color
                Return "&Farbe"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Background
                Return "&Hintergrund"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Close
                Return "&Schließen"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Export
                Return "&Exportieren"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File
                Return "&Datei"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Formatting_Graphic
                Return "&Grafik"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Formatting_Html
                Return "&Html"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Layout
                ' The ampersand may sit inside a word: "Seiten&layout" shows as Seitenlayout with
                ' l as the access key, and "Seite &einrichten" uses e.
                Return "Seiten&layout"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_PageSetup
                Return "Seite &einrichten"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Formatting_Pdf
                Return "&PDF"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Print
                Return "&Drucken"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_QuickPrint
                ' "Schnelld&ruck" puts the access key on r, while Menu_Print's "&Drucken" uses D.
                Return "Schnelld&ruck"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Formatting_Rtf
                Return "&RTF"

            ' "Senden" has no ampersand, so this menu entry gets no access key.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Send
                Return "Senden"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Formatting_Text
                Return "&Text"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_View
                Return "&Ansicht"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_View_Continuous
                Return "&Fortlaufend"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_View_Facing
                Return "&Zweiseitig"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_View_StatusBar
                Return "&Statusleiste"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_View_ToolBar
                Return "S&ymbolleiste"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Watermark
                Return "&Wasserzeichen"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Formatting_Xls
                Return "&Excel"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Toolbar_ActualSize
                Return "Originalgröße"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Toolbar_PageWidth
                Return "Seitenbreite"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Toolbar_Magnifier_Double
                Return "Zwei Seiten"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Toolbar_Magnifier_Single
                Return "Ganze Seite"

            ' Returned as a complete sentence with no placeholder, so no printer name is inserted
            ' into this message.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Msg_InvalidPrinterName
                Return "Der angegebene Netzwerkdrucker ist nicht verfügbar."

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.PreviewForm_Caption
                Return "Seitenansicht"

            ' The File_ ids return format names only, without dots or file patterns; several are
            ' kept as the usual abbreviations, and File_Xls returns "Excel" to match
            ' Menu_Formatting_Xls.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Bmp
                Return "Bitmap"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Csv
                Return "CSV"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Emf
                Return "EMF"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Gif
                Return "GIF"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Htm
                Return "Html"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Jpg
                Return "JPEG"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Mht
                Return "MHT"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Pdf
                Return "PDF"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Png
                Return "PNG"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Rtf
                Return "RTF"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Tif
                Return "TIFF"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Txt
                Return "Text"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Wmf
                Return "WMF"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.File_Xls
                Return "Excel"

            ' A file dialog filter is description and pattern separated by a pipe, so
            ' "PDF-Dokument (*.pdf)|*.pdf" shows the German description and lists only files
            ' matching *.pdf. The pipe and the pattern must stay intact when the description is
            ' reworded, or the dialog filter becomes invalid.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.DialogFilter_PDF
                Return "PDF-Dokument (*.pdf)|*.pdf"

            ' The page navigation labels are three separate pieces: a page label, a connecting
            ' label between current page and total, and a total label. Each id is looked up on its
            ' own, so they must be kept consistent by hand.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.PageOfPages_PageLabel
                Return "Seite:"

            ' Returning a value here, even an empty one, stops the fallback to the base text for
            ' this id.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.PageOfPages_PageOfLabel
                Return ""

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.PageOfPages_PagesLabel
                Return "Gesamt:"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.PageOfPages_ZoomLabel
                Return "Zoom"

            ' As with PageOfPages_PageOfLabel, this Case exists so that the id does not reach Case
            ' Else and get the base text.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.ParameterPanelEditorNullValue
                Return ""

            ' The Menu_File ToolTip ids are plain words without ampersands, because tooltips have
            ' no access keys; the matching menu texts above are separate ids.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_CloseToolTip
                Return "Schließen"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Layout_AdjustMarginsToWholeSheetOfPaper_Text
                Return "Anpassen"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_Layout_EditPageHF_Text
                Return "Kopf und Fuß"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_ExportFileTo_Text
                Return "Export"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_FirstPageToolTip
                Return "Erste Seite"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_HandToolToolTip
                Return "Hand"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_LastPageToolTip
                Return "Letzte Seite"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_MagnifierToolTip
                Return "Lupe"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_OutLineToolTip
                Return "Übersicht"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_PagesToolTip
                Return "Mehrere Seiten"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_GoToNextPageToolTip
                Return "Nächste Seite"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_PageSetup_Ellipsis
                Return "Seite einrichten"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_GoToPrevPageToolTip
                Return "Vorherige Seite"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_PrintToolTip
                Return "Drucken"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_QuickPrintToolTip
                Return "Schnelldruck"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_FindToolTip
                Return "Suche"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_SendOneToolTip
                Return "Senden"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_WatermarkToolTip
                Return "Wasserzeichen"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_ZoomToolTip
                Return "Zoom"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_ZoomInToolTip
                Return "Vergrößern"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Menu_File_ZoomOutToolTip
                Return "Verkleinern"

            ' The EnumProcessor ids give display names for enum values such as sort order, scroll
            ' direction and alignment. Near and Far are mapped to "Links" and "Rechts", which
            ' fixes them to left and right.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_SortingOrder_Descending
                Return "Fallend"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_SortingOrder_Ascending
                Return "Steigend"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_ScrollDirection_Horizontal
                Return "Waagerecht"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_ScrollDirection_Vertical
                Return "Senkrecht"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_HorizontalAlignment_Center
                Return "Zentriert"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_HorizontalAlignment_Near
                Return "Links"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_HorizontalAlignment_Far
                Return "Rechts"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_ImageSizeMode_CenterImage
                Return "Abschneiden"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_ImageSizeMode_StretchImage
                Return "Strecken"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_ImageSizeMode_ZoomImage
                Return "Vergrößern"

            ' "Alle" and "Seiten:" label the two choices for which pages to print; the colon
            ' belongs to the returned text.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.PrintingPage_CopiesAndPagesNoPageString
                Return "Alle"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.PrintingPage_CopiesAndPagesSpecifiedPagesString
                Return "Seiten:"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.PrintingPage_CaptionPicture
                Return "Bild"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_VertAlignment_Bottom
                Return "Unten"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_VertAlignment_Middle
                Return "Mitte"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.EnumProcessor_VertAlignment_Top
                Return "Oben"

            ' The two watermark ids return the words for behind and in front of the page content.
            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Watermark_PageBackground
                Return "Hintergrund"

            Case DevExpress.XtraPrinting.Localization.PreviewStringId.Watermark_PageForeground
                Return "Vordergrund"

            ' Every PreviewStringId not listed above, which includes most of that enum, gets the
            ' base PreviewLocalizer text, so the preview can show German and default wording side
            ' by side.
            Case Else
                Return MyBase.GetLocalizedString(id)

        End Select

    End Function
End Class
