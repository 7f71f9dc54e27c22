' Stand-in for the Janus GridEX grid (Janus.Windows.GridEX): the enumerations the program's
' code and designer files name. Written from those callers; values are this stand-in's own.
Namespace Janus.Windows.GridEX

    Public Enum InheritableBoolean
        [False] = 0
        [True] = 1
        [Default] = 2
    End Enum

    Public Enum TriState
        [False] = 0
        [True] = 1
        Empty = 2
    End Enum

    Public Enum AggregateFunction
        None
        Sum
        Count
        Average
    End Enum

    Public Enum EditType
        NoEdit
        TextBox
        CheckBox
        Combo
        CalendarDropDown
    End Enum

    Public Enum TextAlignment
        Empty = 0
        [Default] = 1
        Near = 2
        Center = 3
        Far = 4
    End Enum

    Public Enum RowType
        Record
        GroupHeader
        GroupFooter
        TotalRow
        NewRecord
        FilterRow
    End Enum

    Public Enum RowCheckState
        Unchecked
        Checked
    End Enum

    Public Enum ConditionOperator
        Equal
        NotEqual
        GreaterThan
        GreaterThanOrEqualTo
        LessThan
        LessThanOrEqualTo
        Contains
        NotContains
        BeginsWith
        EndsWith
        Between
        NotBetween
        IsEmpty
        NotIsEmpty
        IsNull
        NotIsNull
        [In]
        NotIn
    End Enum

    Public Enum LogicalOperator
        [And]
        [Or]
    End Enum

    Public Enum FilterMode
        None
        Automatic
    End Enum

    Public Enum FilterEditType
        TextBox
        ComboBox
        DropDownList
        CheckBox
    End Enum

    Public Enum FilterRowButtonStyle
        None
        ComboButton
        ConditionOperatorDropDown
        CheckBox
    End Enum

    Public Enum SelectionMode
        SingleSelection
        MultipleSelection
    End Enum

    Public Enum EditMode
        EditOn
        OnProgrammaticChange
    End Enum

    Public Enum GroupMode
        Collapsible
        Collapsed
        Expanded
    End Enum

    Public Enum GroupTotals
        Never
        Automatic
        VisibleWheCollapsed
        Always
    End Enum

    Public Enum HideSelection
        Highlight
        HighlightInactive
    End Enum

    Public Enum NewRowPosition
        TopRow
        BottomRow
    End Enum

    Public Enum NewRowEnterKeyBehavior
        AddRowAndMoveToAddedRow
        MoveToNewRowCell
    End Enum

    Public Enum EnterKeyBehavior
        None
        TabNextColumnCell
        EnterAcceptChangesAndMovesToNextCell
        NextCell
    End Enum

    Public Enum TabKeyBehavior
        ControlNavigation
        ColumnNavigation
    End Enum

    Public Enum IncrementalSearchMode
        None
        ColumnValue
        StartsWithPattern
    End Enum

    Public Enum HierarchicalMode
        None
        SingleTableSelfReference
    End Enum

    Public Enum InvalidValueAction
        DiscardChanges
        SetEditorAsInvalid
    End Enum

    Public Enum CellLayoutMode
        DefaultLayout
        CustomLayout
    End Enum

    Public Enum ColumnSetNavigation
        NextColumn
        NextColumnSet
    End Enum

    Public Enum ButtonAppearance
        Regular
    End Enum

    ''' <summary>Parts of the grid drawn with the theme; a set of flags.</summary>
    <Flags()> Public Enum ThemedArea
        None = 0
        Headers = 1
        ScrollBars = 2
        GroupByBox = 4
        Cards = 8
        ControlBorder = 16
        Buttons = 32
        CheckBoxes = 64
        TreeGliphs = 128
        EditControls = 256
        GroupRows = 512
    End Enum

    Public Enum GroupRowVisualStyle
        [Default]
        Outlook2003
    End Enum

    Public Enum VisualStyle
        Standard
        Office2003
        Office2007
    End Enum

    Public Enum Office2007ColorScheme
        [Default]
        Custom
    End Enum

    Public Enum GridLines
        Both
        Horizontal
        Vertical
        None
    End Enum

    Public Enum GridLineStyle
        Solid
        Dotted
    End Enum

    Public Enum BorderStyle
        None
        Flat
        Sunken
    End Enum

    Public Enum FocusStyle
        Solid
        None
    End Enum

    Public Enum View
        TableView
        CardView
        SingleCard
    End Enum

    ''' <summary>Texts the grid shows on its own; see GridEX.BuiltInTexts.</summary>
    Public Enum GridEXBuiltInText
        FilterRowInfoText
    End Enum

End Namespace
