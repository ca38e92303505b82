// Stand-in for Janus GridEX: the enumerations the project sets or compares.
namespace Janus.Windows.GridEX
{
    public enum InheritableBoolean { Default, True, False }
    public enum TriState { Empty, True, False }
    public enum RowType { Record, NewRecord, GroupHeader }
    public enum ConditionOperator { Equal, NotEqual, Like, GreaterThanOrEqualTo }
    public enum LogicalOperator { And, Or }
    public enum ColumnType { Text, CheckBox, Image }
    public enum EditType { Default, NoEdit, CheckBox, IntegerUpDown }
    public enum SortOrder { Ascending, Descending }
    public enum FilterMode { None, Automatic, Manual }
    public enum UpdateMode { RowUpdate, CellUpdate }
    public enum ComboStyle { Combo, DropDown, DropDownList }
    public enum SelectionMode { SingleSelection, MultipleSelection, MultipleSelectionMultipleUnits }
    public enum FitColumnsMode { NoFit, SizingColumns }
    public enum TextAlignment { Near, Center, Far }
    public enum ButtonAppearance { Default, Regular }
    public enum AlphaMode { Transparent, Forced }
    public enum NumericEditNullBehavior { Zero, ZeroOnEmpty }
    public enum FocusStyle { Solid, Alternate, Cell, CellBorders, Dotted, DottedCellBorder, HighlightCell, ItemFocus, ItemText, Line, Office2003, Row, RowFull }
    public enum HideSelection { Highlight, DoNotHighlightWithoutFocus, HighlightInactive, HighlightUnfocused, InactiveNoHighlight, KeepUnfocused, None, WithoutFocus }
    public enum TabKeyBehavior { ControlNavigation, CellNavigation, ColumnNavigation, MoveToNextControl, NextCell, NextCellOrControl, NextControl, NextControlOnLastCell, Default, Next }
    public enum EnterKeyBehavior
    {
        None, ColumnRight, ControlCurrentCell, ControlEnter, CurrentCellOrCommand, CurrentColumn, Default,
        DefaultNewLineForMultiline, EnterFollowsGridBehavior, EnterInCell, False, MoveToNewRecord, MoveToNextRow,
        NextCell, NextCellOrNewRecord, NextCellOrNewRow, NextControl, NextControlOnLastColumn,
        PreviousCellOrEnterAction, ProcessRowChangeSkipCurrentColumn, SelectItem, TabForward, TabToNextCell,
        TabToNextControl, ValidateEnter
    }
    public enum IncrementalSearchMode { None, All, AllCharacters, AllColumns, BarOnly, ColumnValue, FromBeginning, OnTextBox, RowFind, StartsWith, StartsWithPattern }
}
