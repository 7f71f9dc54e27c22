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

        Public Property ToolTipImage As Image
        ''' <summary>Each button is told apart by this name, unique until the designer names it.</summary>
        Public Property UniqueName As String = Guid.NewGuid().ToString("N")
        Public Property Type As PaletteButtonSpecStyle
        Public Property Style As PaletteButtonStyle
        ''' <summary>
        ''' Edge, Style and Orientation are only stored: both hosts here put every spec in the Far
        ''' list, so a Near edge does not move a spec to the near side as it does in Krypton.
        ''' </summary>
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
                ' Krypton draws a palette image for these button types; this stub shows a text
                ' character instead, and only when the spec has neither text nor image.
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
    ''' Draws a heading strip inside its host control: an image, a heading and a description at
    ''' the left, button specs after them (Near) and at the right (Far); checked specs and a
    ''' checked strip are highlighted. The host passes its paint and mouse events on. Hosts draw
    ''' their strips themselves, so that code walking their child controls meets none.
    ''' </summary>
    Friend Class HeaderPainter
        Friend ReadOnly Values As HeaderValues
        Friend Near As IEnumerable(Of ButtonSpec) = New List(Of ButtonSpec)
        Friend Far As IEnumerable(Of ButtonSpec) = New List(Of ButtonSpec)
        Friend Checked As Boolean
        Friend ImageOnly As Boolean
        Friend Bounds As Rectangle
        Private ReadOnly _host As Control
        Private _hot As ButtonSpec
        Private _bold As Font
        Private _boldOf As Font

        Friend Sub New(host As Control, values As HeaderValues)
            _host = host
            Me.Values = values
            values.Changed = Sub() host.Invalidate()
        End Sub

        Friend ReadOnly Property Height As Integer
            Get
                Return Math.Max(26, _host.Font.Height + 12)
            End Get
        End Property

        Private Function SpecWidth(spec As ButtonSpec) As Integer
            Dim w = 8
            If spec.Image IsNot Nothing Then w += 16
            If spec.Caption <> "" Then w += TextRenderer.MeasureText(spec.Caption, _host.Font).Width + If(spec.Image IsNot Nothing, 2, 0)
            Return w
        End Function

        Friend Sub Paint(g As Graphics)
            Dim r = Bounds
            If r.Width <= 0 OrElse r.Height <= 0 Then Return
            Dim font = _host.Font
            Dim palette = KryptonManager.CurrentGlobalPalette
            Dim back = palette.GetBackColor1(PaletteBackStyle.HeaderForm, PaletteState.Normal)
            If Checked Then back = palette.ColorTable.ButtonSelectedHighlight
            Dim fore = If(back.GetBrightness() < 0.5F, Color.White, Color.Black)
            Using b As New LinearGradientBrush(r, ControlPaint.Light(back), back, LinearGradientMode.Vertical)
                g.FillRectangle(b, r)
            End Using
            Using pen As New Pen(palette.GetBorderColor1(PaletteBorderStyle.GroupToolItemRibbonNC, PaletteState.Normal))
                g.DrawLine(pen, r.Left, r.Bottom - 1, r.Right, r.Bottom - 1)
            End Using
            If _boldOf IsNot font Then
                _bold = New Font(font, FontStyle.Bold)
                _boldOf = font
            End If

            Dim right = r.Right - 2
            For Each spec In Far.Reverse()
                If Not spec.Visible Then Continue For
                Dim w = SpecWidth(spec)
                spec.Bounds = New Rectangle(right - w, r.Y + 2, w, r.Height - 5)
                right -= w + 2
            Next

            Dim x = r.X + 4
            If Values.Image IsNot Nothing Then
                Dim side = Math.Min(r.Height - 6, Math.Max(Values.Image.Height, 16))
                Dim w = Values.Image.Width * side \ Math.Max(1, Values.Image.Height)
                If ImageOnly Then x = r.X + Math.Max(2, (r.Width - w) \ 2)
                g.DrawImage(Values.Image, New Rectangle(x, r.Y + (r.Height - side) \ 2, w, side))
                x += w + 4
            End If
            If Not ImageOnly OrElse Values.Image Is Nothing Then
                Dim flags = TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix
                If Values.Heading <> "" Then
                    TextRenderer.DrawText(g, Values.Heading, _bold, New Rectangle(x, r.Y, Math.Max(0, right - x), r.Height), fore, flags)
                    x += TextRenderer.MeasureText(Values.Heading, _bold).Width + 4
                End If
                If Values.Description <> "" AndAlso x < right Then
                    TextRenderer.DrawText(g, Values.Description, font, New Rectangle(x, r.Y, right - x, r.Height), fore, flags)
                    x += TextRenderer.MeasureText(Values.Description, font).Width + 4
                End If
            End If
            For Each spec In Near
                If Not spec.Visible Then Continue For
                Dim w = SpecWidth(spec)
                spec.Bounds = New Rectangle(x, r.Y + 2, w, r.Height - 5)
                x += w + 2
            Next

            For Each spec In Near.Concat(Far)
                If spec.Visible Then DrawSpec(g, spec, fore, palette)
            Next
        End Sub

        Private Sub DrawSpec(g As Graphics, spec As ButtonSpec, fore As Color, palette As IPalette)
            Dim r = spec.Bounds
            If spec.Checked OrElse spec Is _hot Then
                Using b As New SolidBrush(If(spec.Checked, palette.GetBackColor1(PaletteBackStyle.PanelClient, PaletteState.Normal), palette.ColorTable.ButtonSelectedHighlight))
                    g.FillRectangle(b, r)
                End Using
                Using pen As New Pen(palette.GetBorderColor1(PaletteBorderStyle.GroupToolItemRibbonNC, PaletteState.Normal))
                    g.DrawRectangle(pen, r)
                End Using
            End If
            Dim x = r.X + 4
            If spec.Image IsNot Nothing Then
                g.DrawImage(spec.Image, New Rectangle(x, r.Y + (r.Height - 16) \ 2, 16, 16))
                x += 18
            End If
            Dim textColor = If(spec.Checked, Color.Black, fore)
            TextRenderer.DrawText(g, spec.Caption, _host.Font, New Rectangle(x, r.Y, r.Right - x, r.Height), textColor,
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoPrefix)
        End Sub

        Friend Function HitTest(p As Point) As ButtonSpec
            Return Near.Concat(Far).FirstOrDefault(Function(s) s.Visible AndAlso s.Bounds.Contains(p))
        End Function

        Friend Sub MouseMove(p As Point)
            Dim hot = If(Bounds.Contains(p), HitTest(p), Nothing)
            If hot IsNot _hot Then
                _hot = hot
                _host.Invalidate(Bounds)
            End If
        End Sub

        ''' <summary>Clicks the button at the point; True when the point is on a button.</summary>
        Friend Function Click(p As Point) As Boolean
            If Not Bounds.Contains(p) Then Return False
            Dim spec = HitTest(p)
            If spec IsNot Nothing Then spec.PerformClick()
            Return spec IsNot Nothing
        End Function
    End Class

    ''' <summary>A control that is one heading strip; BodyClick runs on a click beside its buttons.</summary>
    <ToolboxItem(False)>
    Friend Class HeaderStrip
        Inherits Control

        Friend ReadOnly Painter As HeaderPainter
        Friend BodyClick As Action

        Friend Sub New(values As HeaderValues)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.Selectable Or ControlStyles.StandardDoubleClick, False)
            TabStop = False
            Painter = New HeaderPainter(Me, values)
            Dock = DockStyle.Top
            Height = Painter.Height
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Painter.Bounds = ClientRectangle
            Painter.Paint(e.Graphics)
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Painter.MouseMove(e.Location)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            Painter.MouseMove(New Point(-1, -1))
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button = MouseButtons.Left AndAlso Not Painter.Click(e.Location) Then BodyClick?.Invoke()
        End Sub
    End Class

    ''' <summary>A heading strip with its own button specs.</summary>
    Public Class KryptonHeader
        Inherits Control

        ''' <summary>
        ''' Krypton's KryptonHeader paints itself with no child controls; this one fills itself with
        ''' a docked HeaderStrip, so its Controls collection holds that one control.
        ''' </summary>
        Public Sub New()
            Values = New HeaderValues()
            Dim strip As New HeaderStrip(Values) With {.Dock = DockStyle.Fill}
            ButtonSpecs = New ButtonSpecCollection(Of ButtonSpecAny)(strip)
            strip.Painter.Far = ButtonSpecs
            Controls.Add(strip)
            Size = New Size(200, strip.Height)
        End Sub

        Public ReadOnly Property Values As HeaderValues
        Public ReadOnly Property ButtonSpecs As ButtonSpecCollection(Of ButtonSpecAny)
    End Class

    ''' <summary>
    ''' A group with a heading strip above its Panel and a second one below it, both drawn by the
    ''' group, whose only child control is the Panel.
    ''' </summary>
    Public Class KryptonHeaderGroup
        Inherits VisualControlContainment

        Private ReadOnly _primary As HeaderPainter
        Private ReadOnly _secondary As HeaderPainter
        Private _headerVisibleSecondary As Boolean = True

        Public Sub New()
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            Panel = New KryptonPanel() With {.Dock = DockStyle.Fill}
            ValuesPrimary = New HeaderValues()
            ValuesSecondary = New HeaderValues()
            _primary = New HeaderPainter(Me, ValuesPrimary)
            _secondary = New HeaderPainter(Me, ValuesSecondary)
            ButtonSpecs = New ButtonSpecCollection(Of ButtonSpecHeaderGroup)(Me)
            ' Specs appear only on the primary header, whereas Krypton's ButtonSpecHeaderGroup has
            ' a HeaderLocation that can place a spec on the secondary header, which this stub
            ' lacks.
            _primary.Far = ButtonSpecs
            SetPadding()
            Controls.Add(Panel)
        End Sub

        Public ReadOnly Property Panel As KryptonPanel
        Public ReadOnly Property ValuesPrimary As HeaderValues
        Public ReadOnly Property ValuesSecondary As HeaderValues
        Public ReadOnly Property ButtonSpecs As ButtonSpecCollection(Of ButtonSpecHeaderGroup)
        ''' <summary>
        ''' StateCommon, both header styles, GroupBackStyle, AutoCollapseArrow,
        ''' AllowButtonSpecToolTips, PaletteMode and CollapseTarget are only stored and change
        ''' nothing here. Krypton styles the group by them, shows button tooltips and, with
        ''' AutoCollapseArrow, adds an arrow that collapses the group. Only GroupBorderStyle is
        ''' read, for the outer border colour in OnPaint.
        ''' </summary>
        Public ReadOnly Property StateCommon As New PaletteHeaderGroupState
        Public Property HeaderStylePrimary As HeaderStyle
        Public Property HeaderStyleSecondary As HeaderStyle
        Public Property GroupBackStyle As PaletteBackStyle
        Public Property GroupBorderStyle As PaletteBorderStyle
        Public Property AutoCollapseArrow As Boolean
        Public Property AllowButtonSpecToolTips As Boolean
        Public Property PaletteMode As PaletteMode

        <DefaultValue(True)>
        Public Property HeaderVisibleSecondary As Boolean
            Get
                Return _headerVisibleSecondary
            End Get
            Set(value As Boolean)
                _headerVisibleSecondary = value
                SetPadding()
            End Set
        End Property

        Public Property CollapseTarget As HeaderGroupCollapsedTarget

        Private Sub SetPadding()
            Padding = New Padding(1, _primary.Height + 1, 1, If(_headerVisibleSecondary, _secondary.Height, 0) + 1)
            Invalidate()
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            SetPadding()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            _primary.Bounds = New Rectangle(1, 1, Width - 2, _primary.Height)
            _primary.Paint(e.Graphics)
            If _headerVisibleSecondary Then
                _secondary.Bounds = New Rectangle(1, Height - 1 - _secondary.Height, Width - 2, _secondary.Height)
                _secondary.Paint(e.Graphics)
            End If
            Using pen As New Pen(KryptonManager.CurrentGlobalPalette.GetBorderColor1(GroupBorderStyle, PaletteState.Normal))
                e.Graphics.DrawRectangle(pen, 0, 0, Width - 1, Height - 1)
            End Using
        End Sub

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            _primary.MouseMove(e.Location)
        End Sub

        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            MyBase.OnMouseLeave(e)
            _primary.MouseMove(New Point(-1, -1))
        End Sub

        Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
            MyBase.OnMouseClick(e)
            If e.Button = MouseButtons.Left Then _primary.Click(e.Location)
        End Sub

        ''' <summary>A second quick click on a button is a click; elsewhere it is a double click.</summary>
        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            If e.Button = MouseButtons.Left AndAlso _primary.Click(e.Location) Then Return
            MyBase.OnMouseDoubleClick(e)
        End Sub
    End Class

End Namespace
