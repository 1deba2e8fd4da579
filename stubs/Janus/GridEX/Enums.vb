' Stands in for the Janus WinForms controls (not served): the enumerations of Janus.Windows.GridEX that the callers name.
Namespace Windows.GridEX

    Public Enum AggregateFunction
        [Average]
        [Count]
        [Max]
        [Min]
        [None]
        [StdDev]
        [Sum]
    End Enum

    Public Enum AlphaMode
        [Opaque]
        [UseAlpha]
        [UseAlphaLevel]
    End Enum

    Public Enum Appearance
        [Flat]
        [FlatBorderless]
    End Enum

    Public Enum BackgroundGradientMode
        [Horizontal]
        [None]
        [Vertical]
    End Enum

    Public Enum BackgroundImageDrawMode
        [Stretch]
    End Enum

    Public Enum BorderStyle
        [FixedSingle]
        [Flat]
        [None]
    End Enum

    Public Enum BoundMode
        [Bound]
        [Unbound]
    End Enum

    Public Enum ButtonAppearance
        [Classic]
        [Cool]
        [Cursor]
        [Regular]
        [Standard]
        [XP]
    End Enum

    Public Enum ButtonStyle
        [NoButton]
        [ThreeStateButton]
        [ButtonCell]
        [Ellipsis]
        [ComboButton]
    End Enum

    Public Enum CellSelectionMode
        [SingleCell]
    End Enum

    Public Enum CellToolTip
        [None]
        [DataValue]
        [UseToolTipText]
        [Off]
        [All]
        [ShowEllipsesOnly]
        [UseCellToolTipText]
    End Enum

    Public Enum ColumnBoundMode
        [Bound]
        [Unbound]
    End Enum

    Public Enum ColumnType
        [Text]
        [CheckBox]
        [Image]
        [ImageAndText]
        [Link]
    End Enum

    Public Enum ComboStyle
        [Combo]
        [DropDownList]
    End Enum

    Public Enum ConditionOperator
        [BeginsWith]
        [Contains]
        [Equal]
        [IsNull]
        [NotEqual]
        [NotIsNull]
        [NotIsOneOf]
        [GreaterThan]
        [GreaterThanOrEqualTo]
        [LessThan]
        [LessThanOrEqualTo]
        [Between]
        [NotBetween]
        [NotContains]
        [EndsWith]
        [Like]
        [IsEmpty]
        [NotIsEmpty]
        [IsOneOf]
    End Enum

    Public Enum ControlThemedAreas
        [ButtonsChevronDown]
        [ButtonsChevronUp]
        [ButtonsRegularDown]
        [ListBox]
    End Enum

    Public Enum CustomGroupType
        [ComposedColumns]
        [Condition]
        [ConditionalGroupRows]
        [Composite]
    End Enum

    Public Enum EditMode
        [EditOff]
        [EditOn]
    End Enum

    Public Enum EditType
        [NoEdit]
        [TextBox]
        [Combo]
        [Custom]
        [DropDownList]
        [CalendarCombo]
        [CheckBox]
        [MultiColumnDropDown]
    End Enum

    Public Enum EnterKeyBehavior
        [MoveToNewCellOrBeginEdit]
        [TabToNextCell]
        [TabToNextControl]
    End Enum

    Public Enum FocusCellDisplayMode
        [UseFormatStyle]
        [UseSelectedFormatStyle]
        [UseSelectedFormatting]
    End Enum

    Public Enum FocusStyle
        [Solid]
    End Enum

    Public Enum FormatMode
        [UseStringFormat]
        [NoFormat]
    End Enum

    Public Enum GridArea
        [Cell]
        [ColumnHeader]
        [ColumnHeaders]
        [ColumnHeadersActive]
        [Nowhere]
        [Ungrid]
        [RowHeader]
        [FilterRow]
    End Enum

    Public Enum GridLineStyle
        [Solid]
    End Enum

    Public Enum HideSelection
        [None]
        [Highlight]
        [HighlightInactive]
        [True]
    End Enum

    Public Enum HoverMode
        [Highlight]
    End Enum

    Public Enum ImageHorizontalAlignment
        [Near]
        [Center]
        [Far]
    End Enum

    Public Enum InheritableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum LogicalOperator
        [And]
        [Or]
    End Enum

    Public Enum NewRowPosition
        [BottomRow]
    End Enum

    Public Enum NumericEditNullBehavior
        [SetZeroIfNothing]
        [AllowDBNull]
        [SetToMinimumValue]
        [SetValueToMinValue]
        [ZeroOnEscAndNullStrings]
    End Enum

    Public Enum NumericEditValueType
        [Decimal]
        [Int32]
        [Byte]
        [Double]
        [Int16]
        [Single]
        [UInt16]
    End Enum

    Public Enum RowType
        [ColumnHeader]
        [Record]
        [TotalRow]
        [NewRecord]
        [GroupHeader]
        [GroupFooter]
        [AggregateRow]
        [GroupAggregateRow]
    End Enum

    Public Enum ScrollBars
        [None]
        [Horizontal]
        [Vertical]
        [Both]
        [Automatic]
    End Enum

    Public Enum SelectionMode
        [MultipleSelection]
        [SingleSelection]
        [MultipleSelectionSameTable]
        [None]
    End Enum

    Public Enum SortOrder
        [None]
        [Ascending]
        [Descending]
    End Enum

    Public Enum TextAlignment
        [Center]
        [Far]
        [Near]
    End Enum

    Public Enum ThemedArea
        [Buttons]
        [Cards]
        [CheckBoxes]
        [ControlBorder]
        [EditControls]
        [FilterBar]
        [GroupByBox]
        [GroupRows]
        [Headers]
        [Headings]
        [None]
        [ScrollBars]
        [TreeGliphs]
    End Enum

    Public Enum TriState
        [Empty]
        [True]
        [False]
    End Enum

    Public Enum UpdateMode
        [CellUpdate]
        [CurrentCellValidation]
        [RowUpdate]
    End Enum

    Public Enum VisualStyle
        [Office2003]
        [Office2007]
    End Enum

    Public Enum GroupInterval
        [Default]
        [Value]
        [Text]
        [Date]
        [Month]
        [Year]
        [Alphabetical]
    End Enum

    Public Enum RowCheckState
        [Unchecked]
        [Checked]
        [Indeterminate]
    End Enum

    Public Enum CellLayoutMode
        [List]
        [UseColumnSets]
        [ColumnSets] = UseColumnSets
    End Enum

    ''' <summary>The part of the grid an owner-drawn event draws; the same values as GridArea.</summary>
    Public Enum OwnerDrawnArea
        [Cell] = GridArea.Cell
        [ColumnHeader] = GridArea.ColumnHeader
        [RowHeader] = GridArea.RowHeader
    End Enum

    Public Enum ColumnOwnerDrawnMode
        [None]
        [Cell]
        [All]
    End Enum

    Public Enum GroupTotals
        [None]
        [Default]
        [Always]
        [ExpandedGroup]
    End Enum

    Public Enum HierarchicalMode
        [None]
        [SelfReferencing]
    End Enum

    Public Enum SelfReferencingAggregationMode
        [ParentRowOnly]
        [AllRows]
        [None]
    End Enum

    Public Enum CellButtonDisplayMode
        [Always]
        [ShowOnlyInEditMode]
        [ShowOnlyOnCurrentRow]
    End Enum

    Public Enum TotalRowPosition
        [Bottom]
        [BottomFixed]
    End Enum

    Public Enum HierarchicalGroupMode
        [Hide]
        [Show]
    End Enum

    Public Enum ParentRootMode
        [Hide]
        [Show]
    End Enum

End Namespace
