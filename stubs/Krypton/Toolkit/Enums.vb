' Stand-in for the Krypton Toolkit: the style and palette enumerations that the program names.
' Most of them are looks that the controls keep; the names are those the callers use.
Namespace ComponentFactory.Krypton.Toolkit

    Public Enum PaletteModeManager
        ProfessionalSystem
        ProfessionalOffice2003
        Office2007Blue
        Office2007Silver
        Office2007Black
        SparkleBlue
        SparkleOrange
        SparklePurple
        Custom
    End Enum

    ''' <summary>
    ''' PaletteMode holds only Global here, while Krypton's enumeration also has Inherit, Custom and
    ''' one member per built-in palette.
    ''' </summary>
    Public Enum PaletteMode
        [Global]
    End Enum

    Public Enum PaletteState
        Normal
        Disabled
    End Enum

    Public Enum PaletteBackStyle
        PanelClient
        PanelAlternate
        PanelRibbon
        PanelSheet
        PanelStandalone
        PanelStandardList
        PanelHeaderGroup
        PanelSeparator
        PanelSeparatorLine
        Control
        ControlClient
        Control3D
        Control3DLowLight
        ControlGroupBox
        InputControlStandalone
        ButtonForm
        GridBackgroundList
        GridBackgroundSheet
        GridBackCustom3
        GridHeadingSheet
        GroupToolItemRibbonNC
        HeaderForm
        HeaderSecondary
    End Enum

    Public Enum PaletteBorderStyle
        GroupToolItemRibbonNC
    End Enum

    Public Enum PaletteContentStyle
        LabelNormalControl
    End Enum

    Public Enum PaletteColorStyle
        OneNote
        HalfCut
        SeparatorDotLight
    End Enum

    Public Enum PaletteRectangleAlign
        Control
    End Enum

    Public Enum PaletteRelativeAlign
        Near
    End Enum

    Public Enum PaletteRelativeEdgeAlign
        Inherit
        Far
    End Enum

    Public Enum PaletteImageStyle
        Inherit
    End Enum

    ''' <summary>
    ''' Krypton also defines None, All and the combined edges; this stub has only the four single
    ''' edges, so callers must Or them together.
    ''' </summary>
    <Flags()>
    Public Enum PaletteDrawBorders
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
    End Enum

    ''' <summary>
    ''' Krypton's InheritBool also has False; this stub offers only Inherit and True.
    ''' </summary>
    Public Enum InheritBool
        Inherit
        [True]
    End Enum

    Public Enum LabelStyle
        NormalControl
        BoldControl
        ItalicControl
        TitleControl
        NormalPanel
        BoldPanel
        ItalicPanel
        TitlePanel
        AlternateBold8
    End Enum

    Public Enum KryptonLinkBehavior
        AlwaysUnderline
        HoverUnderline
    End Enum

    Public Enum ButtonStyle
        Standalone
    End Enum

    Public Enum PaletteButtonStyle
        Standalone
        Gallery
    End Enum

    Public Enum PaletteButtonSpecStyle
        Generic
        Close
        Context
        [Next]
        Previous
        ArrowLeft
        ArrowRight
    End Enum

    Public Enum PaletteButtonOrientation
        Auto
    End Enum

    Public Enum HeaderStyle
        Secondary
        DockActive
    End Enum

    Public Enum HeaderGroupCollapsedTarget
        CollapsedToPrimary
    End Enum

    Public Enum SeparatorStyle
        HighProfile
    End Enum

    Public Enum VisualOrientation
        Top
        Bottom
        Right
    End Enum

    Public Enum ButtonOrientation
        FixedTop
    End Enum

    Public Enum TabBorderStyle
        SlantEqualFar
    End Enum

    Public Enum DataGridViewStyle
        Mixed
    End Enum

    Public Enum GridStyle
        Sheet
    End Enum

End Namespace
