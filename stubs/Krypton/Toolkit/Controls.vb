' Stand-in for the Krypton Toolkit: the controls, each built on the Windows Forms control of its
' kind, with the Krypton members the program sets. Colours come from the global palette.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>A container whose background is the palette's colour for its back style.</summary>
    Public MustInherit Class VisualControlContainment
        Inherits Panel
        Implements ISupportInitialize, IPaletteUser

        ''' <summary>
        ''' ApplyPalette copies colours from KryptonManager's global palette into the Windows Forms
        ''' colour properties. Constructors call it, and KryptonPanel calls it again when its back
        ''' style changes. Krypton's own controls take their colours from the palette as they draw,
        ''' but here a later palette change reaches a control only if ApplyPalette runs again.
        ''' </summary>
        Protected Sub New()
            ApplyPalette()
        End Sub

        Protected Overridable ReadOnly Property BackStyle As PaletteBackStyle
            Get
                Return PaletteBackStyle.PanelClient
            End Get
        End Property

        Friend Sub ApplyPalette() Implements IPaletteUser.ApplyPalette
            BackColor = KryptonManager.CurrentGlobalPalette.GetBackColor1(BackStyle, PaletteState.Normal)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class KryptonPanel
        Inherits VisualControlContainment

        Private _panelBackStyle As PaletteBackStyle = PaletteBackStyle.PanelClient

        Public Property PanelBackStyle As PaletteBackStyle
            Get
                Return _panelBackStyle
            End Get
            Set(value As PaletteBackStyle)
                _panelBackStyle = value
                ApplyPalette()
            End Set
        End Property

        Protected Overrides ReadOnly Property BackStyle As PaletteBackStyle
            Get
                Return _panelBackStyle
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A label drawn by itself: image, text and extra text in a row. It is no Label, so that code
    ''' telling Krypton labels from Windows Forms labels keeps doing so.
    ''' </summary>
    Public Class KryptonLabel
        Inherits Control
        Implements IPaletteUser

        Private _labelStyle As LabelStyle
        Private _useMnemonic As Boolean = True

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
            Values = New ContentValues(Me) With {.Changed = AddressOf AdjustSize}
            StateCommon = New PaletteContent(Me)
            StateCommon.ShortText.Changed = AddressOf AdjustSize
            MyBase.AutoSize = True
            ApplyPalette()
        End Sub

        Public ReadOnly Property Values As ContentValues
        Public ReadOnly Property StateCommon As PaletteContent
        Public Property Target As Control
        Public Property PaletteMode As PaletteMode

        <DefaultValue(True)>
        Public Property UseMnemonic As Boolean
            Get
                Return _useMnemonic
            End Get
            Set(value As Boolean)
                _useMnemonic = value
                Invalidate()
            End Set
        End Property

        <Browsable(True), DefaultValue(True)>
        Public Overrides Property AutoSize As Boolean
            Get
                Return MyBase.AutoSize
            End Get
            Set(value As Boolean)
                MyBase.AutoSize = value
                AdjustSize()
            End Set
        End Property

        ''' <summary>Normal, bold, italic or title font.</summary>
        Public Property LabelStyle As LabelStyle
            Get
                Return _labelStyle
            End Get
            Set(value As LabelStyle)
                _labelStyle = value
                Dim f = DefaultFont
                Select Case value
                    Case LabelStyle.BoldControl, LabelStyle.BoldPanel : Font = New Font(f, FontStyle.Bold)
                    Case LabelStyle.ItalicControl, LabelStyle.ItalicPanel : Font = New Font(f, FontStyle.Italic)
                    Case LabelStyle.TitleControl, LabelStyle.TitlePanel : Font = New Font(f.FontFamily, f.Size * 1.5F, FontStyle.Bold)
                    Case LabelStyle.AlternateBold8 : Font = New Font(f.FontFamily, 8.0F, FontStyle.Bold)
                    Case Else : ResetFont()
                End Select
            End Set
        End Property

        Friend Overridable Sub ApplyPalette() Implements IPaletteUser.ApplyPalette
            ForeColor = KryptonManager.CurrentGlobalPalette.GetContentShortTextColor1(PaletteContentStyle.LabelNormalControl, PaletteState.Normal)
        End Sub

        Protected Overridable ReadOnly Property PaintFont As Font
            Get
                Return Font
            End Get
        End Property

        Private ReadOnly Property Flags As TextFormatFlags
            Get
                Dim f = If(StateCommon.ShortText.MultiLine = InheritBool.True, TextFormatFlags.WordBreak,
                           TextFormatFlags.SingleLine Or TextFormatFlags.VerticalCenter)
                Return If(_useMnemonic, f, f Or TextFormatFlags.NoPrefix)
            End Get
        End Property

        Private Sub AdjustSize()
            If AutoSize Then Size = PreferredSize
            Invalidate()
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            AdjustSize()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            AdjustSize()
        End Sub

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            Dim w = Padding.Horizontal + 4
            Dim h = 0
            If Values.Image IsNot Nothing Then
                w += Values.Image.Width + 2
                h = Values.Image.Height
            End If
            Dim t = TextRenderer.MeasureText(If(Text = "", " ", Text), PaintFont, New Size(Integer.MaxValue, Integer.MaxValue), Flags)
            w += t.Width
            h = Math.Max(h, t.Height)
            If Values.ExtraText <> "" Then w += TextRenderer.MeasureText(Values.ExtraText, Font).Width + 2
            Return New Size(w, h + Padding.Vertical + 4)
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim r As New Rectangle(Padding.Left + 1, Padding.Top + 1, Width - Padding.Horizontal - 2, Height - Padding.Vertical - 2)
            Dim x = r.X
            Dim img = Values.Image
            If img IsNot Nothing Then
                Dim y = r.Y + (r.Height - img.Height) \ 2
                If Enabled Then e.Graphics.DrawImage(img, x, y, img.Width, img.Height) Else ControlPaint.DrawImageDisabled(e.Graphics, img, x, y, BackColor)
                x += img.Width + 2
            End If
            Dim color = If(Enabled, ForeColor, SystemColors.GrayText)
            TextRenderer.DrawText(e.Graphics, Text, PaintFont, New Rectangle(x, r.Y, Math.Max(0, r.Right - x), r.Height), color, Flags)
            If Values.ExtraText <> "" Then
                x += TextRenderer.MeasureText(Text, PaintFont, New Size(Integer.MaxValue, Integer.MaxValue), Flags).Width + 2
                TextRenderer.DrawText(e.Graphics, Values.ExtraText, Font, New Rectangle(x, r.Y, Math.Max(0, r.Right - x), r.Height), color, Flags)
            End If
        End Sub
    End Class

    ''' <summary>A label that looks like a link and raises LinkClicked when clicked.</summary>
    Public Class KryptonLinkLabel
        Inherits KryptonLabel

        Private _hover As Boolean
        Private _underline As Font

        Public Event LinkClicked As EventHandler

        Public Sub New()
            Cursor = Cursors.Hand
        End Sub

        Public Property LinkBehavior As KryptonLinkBehavior

        ''' <summary>
        ''' The link colour is a fixed blue in this stub, whatever the palette holds. Krypton takes
        ''' link colours from its palette states.
        ''' </summary>
        Friend Overrides Sub ApplyPalette()
            ForeColor = Color.FromArgb(0, 70, 200)
        End Sub

        Protected Overrides ReadOnly Property PaintFont As Font
            Get
                If LinkBehavior = KryptonLinkBehavior.HoverUnderline AndAlso Not _hover Then Return Font
                If _underline Is Nothing OrElse Not _underline.FontFamily.Equals(Font.FontFamily) OrElse _underline.Size <> Font.Size Then
                    _underline = New Font(Font, Font.Style Or FontStyle.Underline)
                End If
                Return _underline
            End Get
        End Property

        Protected Overrides Sub OnMouseEnter(e As EventArgs)
            MyBase.OnMouseEnter(e)
            _hover = True
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            _hover = False
            Invalidate()
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            RaiseEvent LinkClicked(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>
    ''' Derives from the Windows Forms Button here, unlike Krypton's KryptonButton, which is drawn
    ''' by Krypton and is not a Button. Code that tests for Button or ButtonBase therefore matches
    ''' this class only in this stub.
    ''' </summary>
    Public Class KryptonButton
        Inherits Button

        Public Sub New()
            Values = New ButtonValues(Me)
            Values.Changed = Sub() ShowImage(Me, Values.Image)
        End Sub

        Public ReadOnly Property Values As ButtonValues
        Public Property ButtonStyle As ButtonStyle
        Public Property PaletteMode As PaletteMode

        Friend Shared Sub ShowImage(button As ButtonBase, image As Image)
            button.Image = image
            button.TextImageRelation = TextImageRelation.ImageBeforeText
        End Sub

        ' As on Windows, a press is no click once the focus has left the button before the release
        ' (an Enter handler that moves the focus on); Mono's button still clicks.
        Private _pressLost As Boolean

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            _pressLost = Not Focused
            MyBase.OnMouseUp(e)
            _pressLost = False
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            If Not _pressLost Then MyBase.OnClick(e)
        End Sub
    End Class

    ''' <summary>
    ''' Adds nothing to KryptonButton in this stub, so it has no Checked state. Krypton's check
    ''' button keeps one and toggles it on click.
    ''' </summary>
    Public Class KryptonCheckButton
        Inherits KryptonButton
    End Class

    ''' <summary>
    ''' Derives from the Windows Forms CheckBox here, whereas Krypton's KryptonCheckBox is a
    ''' Krypton-drawn control and not a CheckBox.
    ''' </summary>
    Public Class KryptonCheckBox
        Inherits CheckBox

        Public Sub New()
            Values = New ContentValues(Me)
            Values.Changed = Sub() KryptonButton.ShowImage(Me, Values.Image)
        End Sub

        Public ReadOnly Property Values As ContentValues
    End Class

    Public Class KryptonRadioButton
        Inherits RadioButton

        Public Sub New()
            Values = New ContentValues(Me)
            Values.Changed = Sub() KryptonButton.ShowImage(Me, Values.Image)
        End Sub

        Public ReadOnly Property Values As ContentValues
    End Class

    Public Class KryptonTextBox
        Inherits TextBox

        Public Sub New()
            StateCommon = New PaletteTriple(Me)
            StateActive = New PaletteTriple(Nothing)
        End Sub

        ''' <summary>The text box itself: this stand-in has no inner control.</summary>
        Public ReadOnly Property TextBox As TextBox
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property StateCommon As PaletteTriple
        Public ReadOnly Property StateActive As PaletteTriple
        Public Property AlwaysActive As Boolean
    End Class

    Public Class KryptonRichTextBox
        Inherits RichTextBox

        Public Sub New()
            StateCommon = New PaletteTriple(Me)
        End Sub

        Public ReadOnly Property StateCommon As PaletteTriple
    End Class

    Public Class KryptonComboBox
        Inherits ComboBox

        Public Sub New()
            StateCommon = New PaletteComboBoxState(Me)
            StateActive = New PaletteComboBoxState(Nothing)
        End Sub

        ''' <summary>The combo box itself: this stand-in has no inner control.</summary>
        Public ReadOnly Property ComboBox As ComboBox
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property StateCommon As PaletteComboBoxState
        Public ReadOnly Property StateActive As PaletteComboBoxState
        Public Property AlwaysActive As Boolean
    End Class

    Public Class KryptonListBox
        Inherits ListBox
    End Class

    ''' <summary>A thin edge, filled from its StateCommon colours or the palette's border colour.</summary>
    Public Class KryptonBorderEdge
        Inherits Control

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
        End Sub

        Public ReadOnly Property StateCommon As New PaletteBack(Nothing)
        Public Property BorderStyle As PaletteBorderStyle
        Public Property PaletteMode As PaletteMode

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If Width <= 0 OrElse Height <= 0 Then Return
            Dim c1 = StateCommon.Color1
            If c1.IsEmpty Then c1 = KryptonManager.CurrentGlobalPalette.GetBorderColor1(BorderStyle, PaletteState.Normal)
            Dim c2 = If(StateCommon.Color2.IsEmpty, c1, StateCommon.Color2)
            Using b As New LinearGradientBrush(ClientRectangle, c1, c2, StateCommon.ColorAngle)
                e.Graphics.FillRectangle(b, ClientRectangle)
            End Using
        End Sub
    End Class

    Public Class KryptonDataGridView
        Inherits DataGridView
        Implements IPaletteUser

        Public Sub New()
            EnableHeadersVisualStyles = False
            ApplyPalette()
        End Sub

        Public ReadOnly Property GridStyles As New DataGridViewStyles
        Public ReadOnly Property StateCommon As New PaletteGridState

        Public Property HideOuterBorders As Boolean
            Get
                Return BorderStyle = BorderStyle.None
            End Get
            Set(value As Boolean)
                BorderStyle = If(value, BorderStyle.None, BorderStyle.FixedSingle)
            End Set
        End Property

        Friend Sub ApplyPalette() Implements IPaletteUser.ApplyPalette
            Dim palette = KryptonManager.CurrentGlobalPalette
            BackgroundColor = palette.GetBackColor1(PaletteBackStyle.GridBackgroundSheet, PaletteState.Normal)
            Dim heading = palette.GetBackColor1(PaletteBackStyle.GridHeadingSheet, PaletteState.Normal)
            For Each style In {ColumnHeadersDefaultCellStyle, RowHeadersDefaultCellStyle}
                style.BackColor = heading
                style.ForeColor = If(heading.GetBrightness() < 0.5F, Color.White, Color.Black)
            Next
        End Sub
    End Class

    Public Class DataGridViewStyles
        Public Property Style As DataGridViewStyle
        Public Property StyleBackground As PaletteBackStyle
        Public Property StyleDataCells As GridStyle
        Public Property StyleRow As GridStyle
    End Class

    ''' <summary>The panels of a KryptonSplitContainer.</summary>
    Public Class KryptonSplitterPanel
        Inherits KryptonPanel
    End Class

    ''' <summary>A split container whose two panels are Krypton panels filling the split halves.</summary>
    Public Class KryptonSplitContainer
        Inherits SplitContainer
        Implements IPaletteUser

        Public Sub New()
            Panel1 = New KryptonSplitterPanel() With {.Dock = DockStyle.Fill}
            Panel2 = New KryptonSplitterPanel() With {.Dock = DockStyle.Fill}
            MyBase.Panel1.Controls.Add(Panel1)
            MyBase.Panel2.Controls.Add(Panel2)
            ApplyPalette()
        End Sub

        Public Shadows ReadOnly Property Panel1 As KryptonSplitterPanel
        Public Shadows ReadOnly Property Panel2 As KryptonSplitterPanel
        Public Property SeparatorStyle As SeparatorStyle
        Public Property ContainerBackStyle As PaletteBackStyle

        Friend Sub ApplyPalette() Implements IPaletteUser.ApplyPalette
            BackColor = KryptonManager.CurrentGlobalPalette.GetBackColor1(PaletteBackStyle.HeaderForm, PaletteState.Normal)
        End Sub
    End Class

    ''' <summary>
    ''' A form in the palette's colours. Its extra text and button specs are drawn on a strip along
    ''' the top of the form, which appears once either is set.
    ''' </summary>
    Public Class KryptonForm
        Inherits Form
        Implements IPaletteUser

        Private ReadOnly _caption As HeaderPainter
        Private _captionShown As Boolean

        Public Sub New()
            SetStyle(ControlStyles.ResizeRedraw, True)
            _caption = New HeaderPainter(Me, New HeaderValues())
            ButtonSpecs = New ButtonSpecCollection(Of ButtonSpecAny)(Me)
            _caption.Far = ButtonSpecs
            ApplyPalette()
        End Sub

        Public ReadOnly Property ButtonSpecs As ButtonSpecCollection(Of ButtonSpecAny)
        Public Property AllowButtonSpecToolTips As Boolean

        Public Property TextExtra As String
            Get
                Return _caption.Values.Heading
            End Get
            Set(value As String)
                _caption.Values.Heading = value
                ShowCaption()
            End Set
        End Property

        Private Sub ShowCaption()
            If Not _captionShown AndAlso (TextExtra <> "" OrElse ButtonSpecs.Count > 0) Then
                _captionShown = True
                Padding = New Padding(Padding.Left, Padding.Top + _caption.Height, Padding.Right, Padding.Bottom)
            End If
        End Sub

        Protected Overrides Sub OnLoad(e As EventArgs)
            ShowCaption()
            MyBase.OnLoad(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not _captionShown Then Return
            _caption.Bounds = New Rectangle(0, 0, ClientSize.Width, _caption.Height)
            _caption.Paint(e.Graphics)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            If _captionShown Then _caption.MouseMove(e.Location)
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If _captionShown AndAlso e.Button = MouseButtons.Left Then _caption.Click(e.Location)
        End Sub

        Friend Sub ApplyPalette() Implements IPaletteUser.ApplyPalette
            BackColor = KryptonManager.CurrentGlobalPalette.GetBackColor1(PaletteBackStyle.PanelClient, PaletteState.Normal)
        End Sub
    End Class

End Namespace
