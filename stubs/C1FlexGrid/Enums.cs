// Stands in for the ComponentOne FlexGrid (C1.Win.C1FlexGrid): the enumerations the program names.
namespace C1.Win.C1FlexGrid
{
    public enum KeyActionEnum { None = 0, MoveDown = 1, MoveAcross = 2, MoveAcrossOut = 3 }
    /// <summary>
    /// The library's enumeration also names further built-in styles, such as GrandTotal and
    /// Subtotal0 to Subtotal5. This stub has only these ten, so those styles cannot be named here.
    /// </summary>
    public enum CellStyleEnum { Normal = 0, Alternate, Fixed, Highlight, Focus, Editor, Search, Frozen, NewRow, EmptyArea }
    public enum TextAlignEnum { LeftTop = 0, LeftCenter, LeftBottom, CenterTop, CenterCenter, CenterBottom, RightTop, RightCenter, RightBottom, GeneralTop, GeneralCenter, GeneralBottom }
    public enum SubtotalPositionEnum { AboveData = 0, BelowData = 1 }
    public enum AllowMergingEnum { None = 0, Free, RestrictRows, RestrictCols, RestrictAll, FixedOnly, Spill, Nodes, Custom }
    public enum FocusRectEnum { None = 0, Light, Heavy, Solid, Raised, Inset }
    public enum AllowSortingEnum { None = 0, SingleColumn, MultiColumn }
    [System.Flags]
    public enum SortFlags { None = 0, Ascending = 1, Descending = 2, AsDisplayed = 4, IgnoreCase = 8, UseColSort = 16 }
}

namespace C1.Win.C1FlexGrid.Classic
{
    public enum CellPropertySettings
    {
        /// <summary>
        /// The numbers match the library's, but only some settings are listed. The library also
        /// defines settings in the gaps (8, 9, 11, 12 and 15 to 17) and above 20, such as the other
        /// font settings, and none of them can be named here.
        /// </summary>
        flexcpText = 0, flexcpTextStyle = 1, flexcpAlignment = 2, flexcpPicture = 3, flexcpPictureAlignment = 4,
        flexcpChecked = 5, flexcpBackColor = 6, flexcpForeColor = 7, flexcpFont = 10,
        flexcpFontBold = 13, flexcpFontItalic = 14, flexcpValue = 18, flexcpTextDisplay = 19, flexcpData = 20
    }
    // False, None and Buffered are names the program writes; they alias the C1 names.
    public enum RedrawSettings { flexRDNone = 0, flexRDDirect = 1, flexRDBuffered = 2, False = 0, None = 0, Buffered = 2 }
    public enum SelModeSettings { flexSelectionFree = 0, flexSelectionByRow = 1, flexSelectionByColumn = 2, flexSelectionListBox = 3 }
    public enum EditableSettings { flexEDNone = 0, flexEDKbd = 1, flexEDKbdMouse = 2 }
    public enum AlignmentSettings
    {
        flexAlignLeftTop = 0, flexAlignLeftCenter, flexAlignLeftBottom, flexAlignCenterTop, flexAlignCenterCenter, flexAlignCenterBottom,
        flexAlignRightTop, flexAlignRightCenter, flexAlignRightBottom, flexAlignGeneralTop, flexAlignGeneralCenter, flexAlignGeneralBottom
    }
    public enum AutoSizeSettings { flexAutoSizeColWidth = 0, flexAutoSizeRowHeight = 1 }
    // Numeric values agree with SortFlags (Ascending = 1, Descending = 2): a saved SortColEventArgs.Order is assigned back to Sort.
    public enum SortSettings
    {
        flexSortNone = 0, flexSortGenericAscending = 1, flexSortGenericDescending = 2, flexSortNumericAscending = 3, flexSortNumericDescending = 4,
        flexSortStringNoCaseAscending = 5, flexSortStringNoCaseDescending = 6, flexSortStringAscending = 7, flexSortStringDescending = 8
    }
    public enum CellCheckedSettings { flexNoCheckbox = 0, flexChecked = 1, flexUnchecked = 2 }
    public enum FillStyleSettings { flexFillSingle = 0, flexFillRepeat = 1 }
    public enum MergeSettings { flexMergeNever = 0, flexMergeFree = 1, flexMergeRestrictRows = 2, flexMergeRestrictColumns = 3, flexMergeRestrictAll = 4, flexMergeFixedOnly = 5, flexMergeSpill = 6 }
    public enum ExplorerBarSettings { flexExNone = 0, flexExSort = 1, flexExMove = 2, flexExSortAndMove = 3 }
    public enum GridStyleSettings { flexGridNone = 0, flexGridFlat = 1, flexGridInset = 2, flexGridRaised = 3 }
    public enum AllowUserResizeSettings { flexResizeNone = 0, flexResizeColumns = 1, flexResizeRows = 2, flexResizeBoth = 3 }
    public enum OutlineBarSettings { flexOutlineBarNone = 0, flexOutlineBarComplete = 1, flexOutlineBarSimple = 2, flexOutlineBarSymbols = 3, flexOutlineBarCompleteLeaf = 4, flexOutlineBarSimpleLeaf = 5, flexOutlineBarSymbolsLeaf = 6 }
    public enum ClearWhereSettings { flexClearEverywhere = 0, flexClearScrollable = 1, flexClearSelection = 2 }
    public enum ClearWhatSettings { flexClearEverything = 0, flexClearText = 1, flexClearFormatting = 2, flexClearData = 3 }
}
