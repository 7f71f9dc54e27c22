' Stand-in for the Krypton Toolkit: button specs and the controls that show them on a heading
' strip (KryptonHeaderGroup, KryptonHeader, the caption strip of KryptonForm).
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace ComponentFactory.Krypton.Toolkit

    ''' <summary>A button drawn on a heading strip; Click is raised when it is pressed.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public MustInherit Class ButtonSpec
        Inherits Component

        Private _text As String = ""
        Private _extraText As String = ""
        Private _image As Image
        Private _visible As Boolean = True
        Private _enabled As Boolean = True
        Friend Owner As Control
        Friend Checked As Boolean
        Friend Bounds As Rectangle

        Public Event Click As EventHandler

        Public Property Text As String
            Get
                Return _text
            End Get
            Set(value As String)
                _text = If(value, "")
                Owner?.Invalidate()
            End Set
        End Property

        Public Property ExtraText As String
            Get
                Return _extraText
            End Get
            Set(value As String)
                _extraText = If(value, "")
                Owner?.Invalidate()
            End Set
        End Property

        Public Property Image As Image
            Get
                Return _image
            End Get
            Set(value As Image)
                _image = value
                Owner?.Invalidate()
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Owner?.Invalidate()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return _enabled
            End Get
            Set(value As Boolean)
                _enabled = value
                Owner?.Invalidate()
            End Set
        End Property

        Public Property ToolTipImage As Image
        Public Property UniqueName As String
        Public Property Type As PaletteButtonSpecStyle
        Public Property Style As PaletteButtonStyle
        Public Property Edge As PaletteRelativeEdgeAlign
        Public Property Orientation As PaletteButtonOrientation

        Public Sub PerformClick()
            RaiseEvent Click(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Text and extra text, or a glyph for the button type when there is neither text nor image.</summary>
        Friend ReadOnly Property Caption As String
            Get
                Dim s = (_text & " " & _extraText).Trim()
                If s <> "" OrElse _image IsNot Nothing Then Return s
                Select Case Type
                    Case PaletteButtonSpecStyle.Close : Return "×"
                    Case PaletteButtonSpecStyle.Context : Return "▾"
                    Case PaletteButtonSpecStyle.Next : Return "›"
                    Case PaletteButtonSpecStyle.Previous : Return "‹"
                    Case PaletteButtonSpecStyle.ArrowLeft : Return "«"
                    Case PaletteButtonSpecStyle.ArrowRight : Return "»"
                End Select
                Return ""
            End Get
        End Property
    End Class

    Public Class ButtonSpecAny
        Inherits ButtonSpec
    End Class

    Public Class ButtonSpecHeaderGroup
        Inherits ButtonSpecAny
    End Class

    ''' <summary>The button specs of a control; those added are drawn on its strip.</summary>
    Public Class ButtonSpecCollection(Of T As ButtonSpec)
        Inherits Collection(Of T)
        Private ReadOnly _owner As Control

        Friend Sub New(owner As Control)
            _owner = owner
        End Sub

        Public Sub AddRange(specs As T())
            For Each spec In specs
                Add(spec)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            item.Owner = _owner
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            _owner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            _owner.Invalidate()
        End Sub
    End Class

    ''' <summary>
    ''' A strip with an image, a heading and a description at the left, button specs after them
    ''' (Near) and at the right (Far). Checked specs and a checked strip are drawn highlighted.
    ''' </summary>
    <ToolboxItem(False)>
    Friend Class HeaderStrip
        Inherits Control

        Friend ReadOnly Values As HeaderValues
        Friend Near As IEnumerable(Of ButtonSpec) = New List(Of ButtonSpec)
        Friend Far As IEnumerable(Of ButtonSpec) = New List(Of ButtonSpec)
        Friend Checked As Boolean
        Friend ImageOnly As Boolean
        Friend BodyClick As Action
        Private _hot As ButtonSpec
        Private _bold As Font

        Friend Sub New(values As HeaderValues)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.Selectable, False)
            TabStop = False
            Me.Values = values
            values.Changed = AddressOf Invalidate
            Dock = DockStyle.Top
            Height = Math.Max(26, Font.Height + 12)
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            _bold = Nothing
        End Sub

        Private Function SpecWidth(spec As ButtonSpec) As Integer
            Dim w = 8
            If spec.Image IsNot Nothing Then w += 16
            If spec.Caption <> "" Then w += TextRenderer.MeasureText(spec.Caption, Font).Width + If(spec.Image IsNot Nothing, 2, 0)
            Return w
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            If Width <= 0 OrElse Height <= 0 Then Return
            Dim palette = KryptonManager.CurrentGlobalPalette
            Dim back = palette.GetBackColor1(PaletteBackStyle.HeaderForm, PaletteState.Normal)
            If Checked Then back = palette.ColorTable.ButtonSelectedHighlight
            Dim fore = If(back.GetBrightness() < 0.5F, Color.White, Color.Black)
            Dim g = e.Graphics
            Using b As New LinearGradientBrush(ClientRectangle, ControlPaint.Light(back), back, LinearGradientMode.Vertical)
                g.FillRectangle(b, ClientRectangle)
            End Using
            Using pen As New Pen(palette.GetBorderColor1(PaletteBorderStyle.GroupToolItemRibbonNC, PaletteState.Normal))
                g.DrawLine(pen, 0, Height - 1, Width, Height - 1)
            End Using
            If _bold Is Nothing Then _bold = New Font(Font, FontStyle.Bold)

            Dim right = Width - 2
            For Each spec In Far.Reverse()
                If Not spec.Visible Then Continue For
                Dim w = SpecWidth(spec)
                spec.Bounds = New Rectangle(right - w, 2, w, Height - 5)
                right -= w + 2
            Next

            Dim x = 4
            If Values.Image IsNot Nothing Then
                Dim side = Math.Min(Height - 6, Math.Max(Values.Image.Height, 16))
                Dim w = Values.Image.Width * side \ Math.Max(1, Values.Image.Height)
                If ImageOnly Then x = Math.Max(2, (Width - w) \ 2)
                g.DrawImage(Values.Image, New Rectangle(x, (Height - side) \ 2, w, side))
                x += w + 4
            End If
            If Not ImageOnly Then
                Dim flags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
                If Values.Heading <> "" Then
                    Dim r As New Rectangle(x, 0, Math.Max(0, right - x), Height)
                    TextRenderer.DrawText(g, Values.Heading, _bold, r, fore, flags)
                    x += TextRenderer.MeasureText(Values.Heading, _bold).Width + 4
                End If
                If Values.Description <> "" AndAlso x < right Then
                    TextRenderer.DrawText(g, Values.Description, Font, New Rectangle(x, 0, right - x, Height), fore, flags)
                    x += TextRenderer.MeasureText(Values.Description, Font).Width + 4
                End If
            End If
            For Each spec In Near
                If Not spec.Visible Then Continue For
                Dim w = SpecWidth(spec)
                spec.Bounds = New Rectangle(x, 2, w, Height - 5)
                x += w + 2
            Next

            For Each spec In Near.Concat(Far)
                If spec.Visible Then DrawSpec(g, spec, fore, palette)
            Next
        End Sub

        Private Sub DrawSpec(g As Graphics, spec As ButtonSpec, fore As Color, palette As IPalette)
            Dim r = spec.Bounds
            If spec.Checked OrElse (spec Is _hot AndAlso spec.Enabled) Then
                Using b As New SolidBrush(If(spec.Checked, palette.GetBackColor1(PaletteBackStyle.PanelClient, PaletteState.Normal), palette.ColorTable.ButtonSelectedHighlight))
                    g.FillRectangle(b, r)
                End Using
                Using pen As New Pen(palette.GetBorderColor1(PaletteBorderStyle.GroupToolItemRibbonNC, PaletteState.Normal))
                    g.DrawRectangle(pen, r)
                End Using
            End If
            Dim x = r.X + 4
            If spec.Image IsNot Nothing Then
                If spec.Enabled Then
                    g.DrawImage(spec.Image, New Rectangle(x, r.Y + (r.Height - 16) \ 2, 16, 16))
                Else
                    ControlPaint.DrawImageDisabled(g, New Bitmap(spec.Image, 16, 16), x, r.Y + (r.Height - 16) \ 2, Color.Transparent)
                End If
                x += 18
            End If
            Dim textColor = If(spec.Enabled, If(spec.Checked, Color.Black, fore), SystemColors.GrayText)
            TextRenderer.DrawText(g, spec.Caption, Font, New Rectangle(x, r.Y, r.Right - x, r.Height), textColor,
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix)
        End Sub

        Private Function HitTest(p As Point) As ButtonSpec
            Return Near.Concat(Far).FirstOrDefault(Function(s) s.Visible AndAlso s.Bounds.Contains(p))
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim hot = HitTest(e.Location)
            If hot IsNot _hot Then
                _hot = hot
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            _hot = Nothing
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim spec = HitTest(e.Location)
            If spec Is Nothing Then
                BodyClick?.Invoke()
            ElseIf spec.Enabled Then
                spec.PerformClick()
            End If
        End Sub
    End Class

    ''' <summary>A heading strip with its own button specs.</summary>
    Public Class KryptonHeader
        Inherits Control

        Private ReadOnly _strip As HeaderStrip

        Public Sub New()
            Values = New HeaderValues()
            _strip = New HeaderStrip(Values) With {.Dock = DockStyle.Fill}
            ButtonSpecs = New ButtonSpecCollection(Of ButtonSpecAny)(_strip)
            _strip.Far = ButtonSpecs
            Controls.Add(_strip)
            Size = New Size(200, _strip.Height)
        End Sub

        Public ReadOnly Property Values As HeaderValues
        Public ReadOnly Property ButtonSpecs As ButtonSpecCollection(Of ButtonSpecAny)
    End Class

    ''' <summary>A group with a heading strip above its Panel and a second one below it.</summary>
    Public Class KryptonHeaderGroup
        Inherits VisualControlContainment

        Private ReadOnly _primary As HeaderStrip
        Private ReadOnly _secondary As HeaderStrip

        Public Sub New()
            Padding = New Padding(1)
            Panel = New KryptonPanel() With {.Dock = DockStyle.Fill}
            ValuesPrimary = New HeaderValues()
            ValuesSecondary = New HeaderValues()
            _primary = New HeaderStrip(ValuesPrimary)
            _secondary = New HeaderStrip(ValuesSecondary) With {.Dock = DockStyle.Bottom}
            ButtonSpecs = New ButtonSpecCollection(Of ButtonSpecHeaderGroup)(_primary)
            _primary.Far = ButtonSpecs
            AddHandler _primary.MouseDoubleClick, Sub(sender, e) OnMouseDoubleClick(e)
            Controls.Add(Panel)
            Controls.Add(_primary)
            Controls.Add(_secondary)
        End Sub

        Public ReadOnly Property Panel As KryptonPanel
        Public ReadOnly Property ValuesPrimary As HeaderValues
        Public ReadOnly Property ValuesSecondary As HeaderValues
        Public ReadOnly Property ButtonSpecs As ButtonSpecCollection(Of ButtonSpecHeaderGroup)
        Public ReadOnly Property StateCommon As New PaletteHeaderGroupState
        Public Property HeaderStylePrimary As HeaderStyle
        Public Property HeaderStyleSecondary As HeaderStyle
        Public Property GroupBackStyle As PaletteBackStyle
        Public Property GroupBorderStyle As PaletteBorderStyle
        Public Property AutoCollapseArrow As Boolean
        Public Property AllowButtonSpecToolTips As Boolean
        Public Property PaletteMode As PaletteMode
        Public Property CollapseTarget As HeaderGroupCollapsedTarget

        <DefaultValue(True)>
        Public Property HeaderVisibleSecondary As Boolean
            Get
                Return _secondary.Visible
            End Get
            Set(value As Boolean)
                _secondary.Visible = value
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using pen As New Pen(KryptonManager.CurrentGlobalPalette.GetBorderColor1(GroupBorderStyle, PaletteState.Normal))
                e.Graphics.DrawRectangle(pen, 0, 0, Width - 1, Height - 1)
            End Using
        End Sub
    End Class

End Namespace
