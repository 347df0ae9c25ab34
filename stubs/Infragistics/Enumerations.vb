' Stand-in for the Infragistics controls (no registry serves them): the enumerations whose values the suite names.

Namespace Infragistics.UltraChart.Shared.Styles

    Public Enum AxisLabelLayoutBehaviors
        Auto
    End Enum

    Public Enum AxisTickStyle
        Smart
    End Enum

    Public Enum ChartType
        ColumnChart3D
        GroupVerticalBarChart
        SplineChart
    End Enum

    Public Enum ColorModels
        CustomSkin
    End Enum

    Public Enum GradientStyle
        DiagonalRight
    End Enum

    Public Enum LegendLocation
        Bottom
    End Enum

    Public Enum LineDrawStyle
        Dot
        Solid
    End Enum

    Public Enum PaintElementType
        Gradient
        None
    End Enum

    Public Enum TextOrientation
        Custom
        Horizontal
        VerticalLeftFacing
    End Enum

End Namespace

Namespace Infragistics.Win

    Public Enum Alpha
        [Default]
        Opaque
        Transparent
        UseAlphaLevel
    End Enum

    Public Enum AlphaBlendMode
        Disabled
    End Enum

    Public Enum ButtonDisplayStyle
        Always
        Never
        OnCellActivate
        OnCellActivation
        OnFocus
        OnMouseEnter
        OnMouseEnterElseWhenRowActive
        OnRowActivate
    End Enum

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum DropDownStyle
        DropDown
        DropDownList
    End Enum

    Public Enum EditCheckStyle
        Switch
    End Enum

    Public Enum EmbeddableElementDisplayStyle
        [Default]
        Office2003
        OfficeXP
        Standard
    End Enum

    Public Enum GradientAlignment
        Element
    End Enum

    Public Enum GradientStyle
        DiagonalRight
        Elliptical
        ForwardDiagonal
        GlassBottom
        GlassTop37
        GlassTop50
        Horizontal
        HorizontalBump
        HorizontalWithThemeBackground
        None
        Rectangular
        Vertical
        VerticalBump
        VerticalReflective
    End Enum

    Public Enum HAlign
        [Default]
        Center
        Left
        Right
    End Enum

    Public Enum HeaderStyle
        Standard
        WindowsXPCommand
        XPThemed
    End Enum

    Public Enum ImageBackgroundStyle
        Centered
    End Enum

    Public Enum ScaleImage
        Always
        Never
        OnlyWhenNeeded
    End Enum

    Public Enum SpinButtonDisplayStyle
        OnLeft
        OnRight
    End Enum

    Public Enum TextPlacement
        BelowImage
    End Enum

    Public Enum TextTrimming
        [Default]
        EllipsisCharacter
        EllipsisPath
        EllipsisWord
        Word
    End Enum

    Public Enum ToolTipDisplayStyle
        BalloonTip
        Office2007
        Standard
    End Enum

    Public Enum ToolTipImage
        [Default]
        [Error]
        Exclamation
        Info
        None
    End Enum

    Public Enum ToolTipTextStyle
        [Default]
        Formatted
        Raw
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        Dotted
        Etched
        InsetSoft
        None
        Raised
        RaisedSoft
        Rounded1
        Rounded4
        Solid
    End Enum

    Public Enum UIElementButtonStyle
        Borderless
        Borland
        Button3D
        ButtonSoft
        Flat
        FlatBorderless
        Hand3D
        Office2003QuickAccessToolbarButton
        Office2003ToolbarButton
        Office2007RibbonButton
        OutlookGroup
        VistaButton
        VisualStudio2005Button
        WindowsVista
        WindowsVistaButton
        WindowsXPCommandButton
        WindowsXPToolbarButton
    End Enum

    Public Enum VAlign
        [Default]
        Bottom
        Middle
        Top
    End Enum

    Public Enum ValueListSortStyle
        Ascending
        AscendingByValue
        None
    End Enum

End Namespace

Namespace Infragistics.Win.Misc

    Public Enum GroupBoxBorderStyle
        Custom1
        Etched
        Rounded
        RoundedSoftThin
    End Enum

    Public Enum GroupBoxHeaderPosition
        [Default]
        TopInsideBorder
        TopOnBorder
    End Enum

    Public Enum GroupBoxViewStyle
        Office2003
    End Enum

End Namespace

Namespace Infragistics.Win.Misc.CommonControls

    Public Enum AnimationType
        CircleRadar = 150
        CounterSpin = 161
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinEditors

    Public Enum NumericType
        [Integer]
        [Double]
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinEditors.UltraWinCalc

    Public Enum CalculatorDropDownStyle
        CalculatorWithEditCtrl
        Dialog
        Square
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinGrid

    Public Enum Activation
        [AllowEdit]
        ActivateOnly
        Disabled
        NoEdit
    End Enum

    Public Enum AllowColMoving
        NotAllowed
    End Enum

    Public Enum AllowColSizing
        [Default]
        Free
        None
        Synchronized
    End Enum

    Public Enum AllowColSwapping
        NotAllowed
    End Enum

    Public Enum AutoFitStyle
        [Default]
        ExtendLastColumn
        None
        ResizeAllColumns
    End Enum

    Public Enum BandOrigin
        RowCellArea
    End Enum

    ' The grid's ButtonDisplayStyle stands in a module: a file that imports both Infragistics.Win and
    ' Infragistics.Win.UltraWinGrid then finds Infragistics.Win.ButtonDisplayStyle for the plain name, whose
    ' values are the same, instead of two types of one name.
    Public Module ButtonDisplayStyleGrille
        Public Enum ButtonDisplayStyle
            Always
            Never
            OnCellActivate
            OnCellActivation
            OnFocus
            OnMouseEnter
            OnMouseEnterElseWhenRowActive
            OnRowActivate
        End Enum
    End Module

    Public Enum CellClickAction
        [Default]
        CellSelect
        Edit
        EditAndSelectText
        RowSelect
    End Enum

    Public Enum CellDisplayStyle
        FullEditorDisplay
        PlainText
    End Enum

    Public Enum ColumnStyle
        [Default]
        [Button]
        Color
        Currency
        CurrencyNonNegative
        CurrencyPositive
        [Date]
        DateTime
        [Double]
        DoubleNonNegative
        DoubleNonNegativeWithSpin
        DoublePositive
        DropDown
        DropDownCalendar
        DropDownList
        DropDownValidate
        Edit
        EditButton
        FormattedText
        [Integer]
        IntegerNonNegative
        IntegerNonNegativeWithSpin
        IntegerPositive
        IntegerWithSpin
        [Long]
        MaskedEdit
        Numeric
        SpinButtons
        TextBox
        TimeWithSpin
    End Enum

    Public Enum FilterComparisionOperator
        Equals
        GreaterThan
        GreaterThanOrEqualTo
        LessThan
        LessThanOrEqualTo
        NotEquals
    End Enum

    Public Enum FilterLogicalOperator
        [And]
        [Or]
    End Enum

    Public Enum FixedRowStyle
        Bottom
        [Default]
    End Enum

    Public Enum HeaderClickAction
        [Default]
        [Select]
        SortMulti
        SortSingle
    End Enum

    Public Enum Nullable
        Automatic
        [Nothing]
        Null
    End Enum

    Public Enum PerformAutoSizeType
        VisibleRows
    End Enum

    Public Enum RowConnectorStyle
        Solid
    End Enum

    Public Enum RowFilterMode
        AllRowsInBand
    End Enum

    Public Enum RowLayoutSizing
        [Default]
        None
    End Enum

    Public Enum RowSizing
        AutoFree
        [Default]
        Fixed
    End Enum

    Public Enum ScrollBounds
        ScrollToFill
    End Enum

    Public Enum ScrollStyle
        Immediate
    End Enum

    Public Enum Scrollbars
        Automatic
        Both
        [Default]
        Vertical
        VerticalAutoHorizontal
    End Enum

    Public Enum SelectType
        [Default]
        Extended
        None
        [Single]
        SingleAutoDrag
    End Enum

    Public Enum ShowExpansionIndicator
        Always
        [Default]
        Never
    End Enum

    Public Enum SortIndicator
        [None]
        Ascending
        Descending
        Disabled
    End Enum

    Public Enum SupportDataErrorInfo
        RowsAndCells
    End Enum

    Public Enum TabNavigation
        [Default]
        NextCell
        NextControl
    End Enum

    Public Enum UltraComboAction
        Dropdown
    End Enum

    Public Enum UltraComboStyle
        DropDown
        DropDownList
    End Enum

    Public Enum UltraGridAction
        EnterEditMode
        ExitEditMode
        ToggleRowExpand
    End Enum

    Public Enum UpdateMode
        OnCellChange
        OnCellChangeOrLostFocus
        OnRowChange
        OnRowChangeOrLostFocus
        OnUpdate
    End Enum

    Public Enum ViewStyleBand
        OutlookGroupBy
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinMaskedEdit

    Public Enum EditAsType
        Currency
        CurrencyPositive
        IPAddress
        Int16
        [Integer]
        NoCaseTranslation
        NumericNonNegative
        [Single]
        [String]
        [Text]
        Time
        TypedValue
        UnsignedShort
            [Decimal]
        [DateTime]
    End Enum

    Public Enum MaskMode
        IncludeBoth
        IncludeLiterals
        Raw
    End Enum

    Public Enum MaskedEditTabNavigation
        NextControl
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinSchedule

    Public Enum ViewStyle
        Office2003
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinScrollBar

    Public Enum ScrollMode
        Immediate
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinStatusBar

    Public Enum KeyState
        CapsLock
        Insert
    End Enum

    Public Enum MarqueeStyle
        Continuous
    End Enum

    Public Enum PanelSizingMode
        Automatic
        Spring
    End Enum

    Public Enum PanelStyle
        [Button]
        KeyState
        Marquee
        Progress
        ProgressBar
        [Text]
        Time
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinTabControl

    Public Enum UltraTabControlAction
        ActivateNextTab
        ActivateNextTabOrGroup
        ActivatePrevTabOrGroup
        ActivatePreviousTab
        GoToNextTab
        GoToPreviousTab
        KeyboardGoToNextTab
        KeyboardGoToPreviousTab
        MoveFirstTab
        MoveLastTab
        Move_Tab_First
        Move_Tab_Last
        Move_Tab_Left
        Move_Tab_Right
        SelectFirstScrollableTab
        SelectFirstTab
        SelectLastScrollableTab
        SelectLastTab
        ShowNextPageOfScrollRegion
        ShowPreviousPageOfScrollRegion
        SwapTabs
        TabDragging
        TabDraggingImmediate
        TabRemoving
            [SelectNextVisibleTab]
        [SelectPreviousVisibleTab]
        [SelectNextTab]
        [SelectPreviousTab]
        [NextTab]
        [PreviousTab]
        [TabClose]
        [TabClickSelect]
        [TabClickDrag]
        [ScrollLeft]
        [ScrollRight]
        [MoveLeft]
        [MoveRight]
        [LeftRightKey]
        [CtrlTab]
        [ActiveTabDrag]
    End Enum

    Public Enum UltraTabControlStyle
        Office2007Ribbon
        OutlookGroup
        PropertyPage
        VisualStudio2005
        VisualStudio2005Toolbox
    End Enum

    Public Enum ViewStyle
        Office2003
        Office2007
        Standard
        VisualStudio
        VisualStudio2005
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinTabs

    Public Enum TabLayoutStyle
        MultiRowAutoSize
        MultiRowTabsPerRow
        ScrollingHasButtons
        SingleRowFixed
        SingleRowSizeToFit
    End Enum

    Public Enum TabOrientation
        BottomLeft
    End Enum

    Public Enum TabScrollButtons
        None
            [Default]
    End Enum

End Namespace

Namespace Infragistics.Win.UltraWinToolbars

    Public Enum DockedPosition
        Bottom
        Left
        Right
        Top
    End Enum

    Public Enum DropDownArrowStyle
        None
    End Enum

    Public Enum MdiWindowListCommandDisplayStyle
        Hidden
    End Enum

    Public Enum RuntimeCustomizationOptions
        None
    End Enum

    Public Enum ToolDisplayStyle
        ImageAndText
        ImageOnlyOnToolbars
    End Enum

    Public Enum ToolbarStyle
        Office2003
    End Enum

End Namespace
