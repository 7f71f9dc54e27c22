' Stand-in for the Krypton Toolkit: palettes and the manager that chooses the global one.
' A palette gives the few colours the stand-in controls draw with; changing the global palette
' repaints every open form.
Imports System.ComponentModel
Imports System.Reflection

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>
    ''' Krypton's IPalette has many more members, covering every kind of setting. This one has only
    ''' four colour lookups and the colour table that the stub controls call.
    ''' </summary>
    Public Interface IPalette
        ReadOnly Property ColorTable As ProfessionalColorTable
        Function GetBackColor1(style As PaletteBackStyle, state As PaletteState) As Color
        Function GetBackColor2(style As PaletteBackStyle, state As PaletteState) As Color
        Function GetBorderColor1(style As PaletteBorderStyle, state As PaletteState) As Color
        Function GetContentShortTextColor1(style As PaletteContentStyle, state As PaletteState) As Color
    End Interface

    ''' <summary>A control that takes its colours from the global palette.</summary>
    Friend Interface IPaletteUser
        Sub ApplyPalette()
    End Interface

    ''' <summary>A palette made of a panel, header, text, border and highlight colour.</summary>
    Friend Class SchemePalette
        Implements IPalette
        Friend Panel, Header, Text, Border, Highlight As Color

        Friend Sub New(panel As Color, header As Color, text As Color, border As Color, highlight As Color)
            Me.Panel = panel : Me.Header = header
            Me.Text = text : Me.Border = border : Me.Highlight = highlight
        End Sub

        Friend Shared Function IsHeader(style As PaletteBackStyle) As Boolean
            Select Case style
                Case PaletteBackStyle.HeaderForm, PaletteBackStyle.HeaderSecondary, PaletteBackStyle.GridHeadingSheet, PaletteBackStyle.ButtonForm
                    Return True
            End Select
            Return False
        End Function

        Public ReadOnly Property ColorTable As ProfessionalColorTable Implements IPalette.ColorTable
            Get
                Return New PaletteColorTable(Highlight)
            End Get
        End Property

        Public Function GetBackColor1(style As PaletteBackStyle, state As PaletteState) As Color Implements IPalette.GetBackColor1
            If state = PaletteState.Disabled Then Return SystemColors.ControlLight
            Return If(IsHeader(style), Header, Panel)
        End Function

        Public Function GetBackColor2(style As PaletteBackStyle, state As PaletteState) As Color Implements IPalette.GetBackColor2
            If state = PaletteState.Disabled Then Return SystemColors.Control
            Return If(state = PaletteState.Normal, Header, Highlight)
        End Function

        Public Function GetBorderColor1(style As PaletteBorderStyle, state As PaletteState) As Color Implements IPalette.GetBorderColor1
            Return Border
        End Function

        Public Function GetContentShortTextColor1(style As PaletteContentStyle, state As PaletteState) As Color Implements IPalette.GetContentShortTextColor1
            Return If(state = PaletteState.Disabled, SystemColors.GrayText, Text)
        End Function
    End Class

    Friend Class PaletteColorTable
        Inherits ProfessionalColorTable
        Private ReadOnly _highlight As Color
        Friend Sub New(highlight As Color)
            _highlight = highlight
        End Sub
        Public Overrides ReadOnly Property ButtonSelectedHighlight As Color
            Get
                Return _highlight
            End Get
        End Property
    End Class

    ''' <summary>Chooses the global palette: a built-in scheme or a KryptonPalette.</summary>
    Public Class KryptonManager
        Inherits Component

        Private Shared _mode As PaletteModeManager = PaletteModeManager.Office2007Blue
        Private Shared _palette As IPalette

        Friend Shared ReadOnly SystemScheme As New SchemePalette(SystemColors.Control, SystemColors.ControlDark, SystemColors.ControlText, SystemColors.ControlDarkDark, SystemColors.Highlight)

        Private Shared ReadOnly Schemes As New Dictionary(Of PaletteModeManager, IPalette) From {
            {PaletteModeManager.ProfessionalSystem, SystemScheme},
            {PaletteModeManager.ProfessionalOffice2003, New SchemePalette(Color.FromArgb(227, 239, 255), Color.FromArgb(158, 190, 245), Color.Black, Color.FromArgb(0, 45, 150), Color.FromArgb(255, 238, 194))},
            {PaletteModeManager.Office2007Blue, New SchemePalette(Color.FromArgb(207, 221, 238), Color.FromArgb(170, 200, 238), Color.Black, Color.FromArgb(101, 147, 207), Color.FromArgb(255, 215, 120))},
            {PaletteModeManager.Office2007Silver, New SchemePalette(Color.FromArgb(221, 224, 229), Color.FromArgb(187, 192, 200), Color.Black, Color.FromArgb(154, 158, 164), Color.FromArgb(255, 215, 120))},
            {PaletteModeManager.Office2007Black, New SchemePalette(Color.FromArgb(200, 200, 200), Color.FromArgb(70, 70, 70), Color.Black, Color.FromArgb(40, 40, 40), Color.FromArgb(255, 200, 90))},
            {PaletteModeManager.SparkleBlue, New SchemePalette(Color.FromArgb(233, 239, 247), Color.FromArgb(42, 84, 153), Color.Black, Color.FromArgb(28, 54, 99), Color.FromArgb(120, 170, 240))},
            {PaletteModeManager.SparkleOrange, New SchemePalette(Color.FromArgb(247, 240, 230), Color.FromArgb(214, 120, 38), Color.Black, Color.FromArgb(140, 70, 20), Color.FromArgb(255, 190, 110))},
            {PaletteModeManager.SparklePurple, New SchemePalette(Color.FromArgb(241, 235, 247), Color.FromArgb(116, 72, 160), Color.Black, Color.FromArgb(70, 40, 100), Color.FromArgb(190, 150, 235))}}

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property GlobalPaletteMode As PaletteModeManager
            Get
                Return _mode
            End Get
            Set(value As PaletteModeManager)
                _mode = value
                ApplyToOpenForms()
            End Set
        End Property

        Public Property GlobalPalette As IPalette
            Get
                Return _palette
            End Get
            Set(value As IPalette)
                _palette = value
                ApplyToOpenForms()
            End Set
        End Property

        ''' <summary>The palette of the global mode; the custom palette when that mode is chosen.</summary>
        Public Shared ReadOnly Property CurrentGlobalPalette As IPalette
            Get
                If _mode = PaletteModeManager.Custom Then Return If(_palette, SystemScheme)
                Return Schemes(_mode)
            End Get
        End Property

        ''' <summary>
        ''' Krypton raises the static GlobalPaletteChanged event when the global palette changes.
        ''' This stub has no such event; instead it walks every open form, calls ApplyPalette on
        ''' each IPaletteUser control, and repaints.
        ''' </summary>
        Friend Shared Sub ApplyToOpenForms()
            For Each f As Form In Application.OpenForms
                Apply(f)
                f.Invalidate(True)
            Next
        End Sub

        Private Shared Sub Apply(c As Control)
            Dim user = TryCast(c, IPaletteUser)
            If user IsNot Nothing Then user.ApplyPalette()
            For Each child As Control In c.Controls
                Apply(child)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' A palette of its own settings. It draws with a few of them (ribbon group area, tab and group
    ''' border colours) where they are set, and with the system colours elsewhere. Import reads a
    ''' skin file whose elements and attributes name these settings.
    ''' </summary>
    Public Class KryptonPalette
        Inherits Component
        Implements IPalette

        ''' <summary>
        ''' Unlike Krypton, which draws from every setting over a chosen base palette, this stub
        ''' uses only five ribbon colours (see Scheme). It takes system colours for any of them left
        ''' empty, and stores the other settings without using them.
        ''' </summary>
        Private _ribbon As New PaletteRibbon
        Private _dragDrop As New PaletteDragDrop
        Private _gridStyles As New PaletteGridStyles

        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Ribbon As PaletteRibbon
            Get
                Return _ribbon
            End Get
        End Property

        Public ReadOnly Property DragDrop As PaletteDragDrop
            Get
                Return _dragDrop
            End Get
        End Property

        Public ReadOnly Property GridStyles As PaletteGridStyles
            Get
                Return _gridStyles
            End Get
        End Property

        Public Sub ResetToDefaults(silent As Boolean)
            _ribbon = New PaletteRibbon
            _dragDrop = New PaletteDragDrop
            _gridStyles = New PaletteGridStyles
        End Sub

        ''' <summary>Reads the settings that the file names; a file that is no XML throws.</summary>
        Public Sub Import(filename As String)
            Dim root = XElement.Load(filename)
            ImportInto(Me, root)
            KryptonManager.ApplyToOpenForms()
        End Sub

        Private Shared Sub ImportInto(target As Object, element As XElement)
            For Each a In element.Attributes
                Dim p = target.GetType().GetProperty(a.Name.LocalName, BindingFlags.Public Or BindingFlags.Instance)
                If p IsNot Nothing AndAlso p.CanWrite Then
                    p.SetValue(target, TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(a.Value), Nothing)
                End If
            Next
            For Each child In element.Elements
                Dim p = target.GetType().GetProperty(child.Name.LocalName, BindingFlags.Public Or BindingFlags.Instance)
                If p IsNot Nothing AndAlso Not p.PropertyType.IsValueType AndAlso p.PropertyType IsNot GetType(String) Then
                    ImportInto(p.GetValue(target, Nothing), child)
                End If
            Next
        End Sub

        Private ReadOnly Property Scheme As SchemePalette
            Get
                Dim s = KryptonManager.SystemScheme
                Dim tab = _ribbon.RibbonTab.StateCommon
                Return New SchemePalette(Pick(_ribbon.RibbonGroupArea.StateCommon.BackColor1, s.Panel), Pick(tab.BackColor1, s.Header), Pick(_ribbon.RibbonGroupLabelText.StateCommon.TextColor, s.Text),
                                         Pick(_ribbon.RibbonGroupNormalBorder.StateCommon.BackColor1, s.Border), Pick(_ribbon.RibbonTab.StateTracking.BackColor1, s.Highlight))
            End Get
        End Property

        Private Shared Function Pick(value As Color, fallback As Color) As Color
            Return If(value.IsEmpty, fallback, value)
        End Function

        Public ReadOnly Property ColorTable As ProfessionalColorTable Implements IPalette.ColorTable
            Get
                Return Scheme.ColorTable
            End Get
        End Property

        Public Function GetBackColor1(style As PaletteBackStyle, state As PaletteState) As Color Implements IPalette.GetBackColor1
            Return Scheme.GetBackColor1(style, state)
        End Function

        Public Function GetBackColor2(style As PaletteBackStyle, state As PaletteState) As Color Implements IPalette.GetBackColor2
            Return Scheme.GetBackColor2(style, state)
        End Function

        Public Function GetBorderColor1(style As PaletteBorderStyle, state As PaletteState) As Color Implements IPalette.GetBorderColor1
            Return Scheme.GetBorderColor1(style, state)
        End Function

        Public Function GetContentShortTextColor1(style As PaletteContentStyle, state As PaletteState) As Color Implements IPalette.GetContentShortTextColor1
            Return Scheme.GetContentShortTextColor1(style, state)
        End Function
    End Class

    Public Class PaletteDragDrop
        Public Property DropDockActive As Color
        Public Property DropDockBack As Color
        Public Property DropDockBorder As Color
        Public Property DropDockInactive As Color
        Public Property SolidBack As Color
        Public Property SolidBorder As Color
    End Class

    Public Class PaletteGridStyles
        Public ReadOnly Property GridCommon As New PaletteGridStyle
        Public ReadOnly Property GridCustom1 As New PaletteGridStyle
        Public ReadOnly Property GridList As New PaletteGridStyle
        Public ReadOnly Property GridSheet As New PaletteGridStyle
    End Class

    Public Class PaletteGridStyle
        Public ReadOnly Property StateCommon As New PaletteGridState
    End Class

    Public Class PaletteRibbonColors
        Public Property BackColor1 As Color
        Public Property BackColor2 As Color
        Public Property BackColor3 As Color
        Public Property BackColor4 As Color
        Public Property BackColor5 As Color
        Public Property TextColor As Color
    End Class

    Public Class PaletteRibbonStates
        Public ReadOnly Property StateCommon As New PaletteRibbonColors
        Public ReadOnly Property StateNormal As New PaletteRibbonColors
        Public ReadOnly Property StateTracking As New PaletteRibbonColors
        Public ReadOnly Property StatePressed As New PaletteRibbonColors
        Public ReadOnly Property StateDisabled As New PaletteRibbonColors
        Public ReadOnly Property StateActive As New PaletteRibbonColors
        Public ReadOnly Property StateInactive As New PaletteRibbonColors
        Public ReadOnly Property StateCheckedNormal As New PaletteRibbonColors
        Public ReadOnly Property StateCheckedTracking As New PaletteRibbonColors
        Public ReadOnly Property StateContextNormal As New PaletteRibbonColors
        Public ReadOnly Property StateContextTracking As New PaletteRibbonColors
        Public ReadOnly Property StateContextCheckedNormal As New PaletteRibbonColors
        Public ReadOnly Property StateContextCheckedTracking As New PaletteRibbonColors
        Public ReadOnly Property OverrideFocus As New PaletteRibbonColors
    End Class

    Public Class PaletteRibbonGeneral
        Public Property DisabledDark As Color
        Public Property DisabledLight As Color
        Public Property GroupDialogDark As Color
        Public Property GroupDialogLight As Color
        Public Property GroupSeparatorDark As Color
        Public Property GroupSeparatorLight As Color
        Public Property MinimizeBarDarkColor As Color
        Public Property MinimizeBarLightColor As Color
        Public Property QATButtonDarkColor As Color
        Public Property QATButtonLightColor As Color
        Public Property TabSeparatorColor As Color
        Public Property TabSeparatorContextColor As Color
    End Class

    Public Class PaletteRibbon
        Public ReadOnly Property RibbonAppButton As New PaletteRibbonStates
        Public ReadOnly Property RibbonAppMenuDocs As New PaletteRibbonColors
        Public ReadOnly Property RibbonAppMenuDocsEntry As New PaletteRibbonColors
        Public ReadOnly Property RibbonAppMenuDocsTitle As New PaletteRibbonColors
        Public ReadOnly Property RibbonAppMenuInner As New PaletteRibbonColors
        Public ReadOnly Property RibbonAppMenuOuter As New PaletteRibbonColors
        Public ReadOnly Property RibbonGalleryBack As New PaletteRibbonColors
        Public ReadOnly Property RibbonGalleryBorder As New PaletteRibbonColors
        Public ReadOnly Property RibbonGeneral As New PaletteRibbonGeneral
        Public ReadOnly Property RibbonGroupArea As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupButtonText As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupCheckBoxText As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupCollapsedBack As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupCollapsedBorder As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupCollapsedFrameBack As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupCollapsedFrameBorder As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupCollapsedText As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupLabelText As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupNormalBorder As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupNormalTitle As New PaletteRibbonStates
        Public ReadOnly Property RibbonGroupRadioButtonText As New PaletteRibbonStates
        Public ReadOnly Property RibbonQATFullbar As New PaletteRibbonColors
        Public ReadOnly Property RibbonQATMinibar As New PaletteRibbonStates
        Public ReadOnly Property RibbonQATOverflow As New PaletteRibbonColors
        Public ReadOnly Property RibbonTab As New PaletteRibbonStates
    End Class

End Namespace
