' Stand-in for the Krypton Navigator: a control that shows one of its pages at a time, chosen
' from a tab bar or, in the Outlook modes, from a stack of page buttons under a heading. In
' OutlookMini only the page images are shown, and a page opens in a popup of its minimum size.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports ComponentFactory.Krypton.Toolkit

Namespace ComponentFactory.Krypton.Navigator

    ''' <summary>
    ''' Setters that change what is shown call LayoutNavigator, which reads the page list, the
    ''' selection and the mode, and rebuilds the tab strip and the Outlook button stack from them.
    ''' Several enums here have fewer members than Krypton's own, so values the library offers are
    ''' missing.
    ''' </summary>
    Public Enum NavigatorMode
        HeaderGroupTab
        BarCheckButtonGroupInside
        OutlookFull
        OutlookMini
        Panel
    End Enum

    ''' <summary>
    ''' Only None exists here. Krypton's CloseButtonAction also has actions that remove or hide the
    ''' page.
    ''' </summary>
    Public Enum CloseButtonAction
        None
    End Enum

    ''' <summary>
    ''' Krypton's ButtonDisplay also has ShowDisabled, which is missing here.
    ''' </summary>
    Public Enum ButtonDisplay
        Logic
        Hide
        ShowEnabled
    End Enum

    Public Enum ButtonDisplayLogic
        None
        Context
    End Enum

    Public Enum MapKryptonPageText
        TextTitle
        Text
    End Enum

    Public Enum BarItemSizing
        SameWidthAndHeight
    End Enum

    Public Class ButtonSpecNavigator
        Inherits ButtonSpec
    End Class

    ''' <summary>
    ''' Carries no data in this stub, and the constructor raises CloseAction with an empty instance.
    ''' Krypton's CloseActionEventArgs names the page and the action, so handlers here cannot tell
    ''' which page was closed.
    ''' </summary>
    Public Class CloseActionEventArgs
        Inherits EventArgs
    End Class

    Public Class NavigatorHeaderValues
        Inherits HeaderValues
        Public Property MapHeading As MapKryptonPageText
    End Class

    Public Class NavigatorHeader
        Public ReadOnly Property HeaderValuesPrimary As New NavigatorHeaderValues
        Public ReadOnly Property HeaderValuesSecondary As New NavigatorHeaderValues
    End Class

    Public Class NavigatorGroup
        Public Property GroupBackStyle As PaletteBackStyle
        Public Property GroupBorderStyle As PaletteBorderStyle
    End Class

    Public Class NavigatorBar
        Private ReadOnly _owner As KryptonNavigator
        Private _barOrientation As VisualOrientation
        Friend Sub New(owner As KryptonNavigator)
            _owner = owner
        End Sub
        Public Property BarOrientation As VisualOrientation
            Get
                Return _barOrientation
            End Get
            Set(value As VisualOrientation)
                _barOrientation = value
                _owner.LayoutNavigator()
            End Set
        End Property
        Public Property ItemOrientation As ButtonOrientation
        Public Property ItemSizing As BarItemSizing
        Public Property TabBorderStyle As TabBorderStyle
    End Class

    Public Class NavigatorButton
        Private ReadOnly _owner As KryptonNavigator
        Private _closeButtonDisplay As ButtonDisplay
        Private _buttonDisplayLogic As ButtonDisplayLogic = ButtonDisplayLogic.Context

        Friend Sub New(owner As KryptonNavigator, strip As Control)
            _owner = owner
            ButtonSpecs = New ButtonSpecCollection(Of ButtonSpecNavigator)(strip)
            For Each b In {CloseButton, ContextButton, NextButton, PreviousButton}
                b.Owner = strip
            Next
            CloseButton.Type = PaletteButtonSpecStyle.Close
            ContextButton.Type = PaletteButtonSpecStyle.Context
            NextButton.Type = PaletteButtonSpecStyle.Next
            PreviousButton.Type = PaletteButtonSpecStyle.Previous
        End Sub

        Public ReadOnly Property ButtonSpecs As ButtonSpecCollection(Of ButtonSpecNavigator)
        Public ReadOnly Property CloseButton As New ButtonSpecNavigator
        Public ReadOnly Property ContextButton As New ButtonSpecNavigator
        Public ReadOnly Property NextButton As New ButtonSpecNavigator
        Public ReadOnly Property PreviousButton As New ButtonSpecNavigator
        Public Property CloseButtonAction As CloseButtonAction

        ''' <summary>The close button shows with ShowEnabled; Logic leaves it out, as no close action removes pages.</summary>
        Public Property CloseButtonDisplay As ButtonDisplay
            Get
                Return _closeButtonDisplay
            End Get
            Set(value As ButtonDisplay)
                _closeButtonDisplay = value
                _owner.LayoutNavigator()
            End Set
        End Property

        ''' <summary>Context shows the button listing the pages on the tab bar; None hides it.</summary>
        Public Property ButtonDisplayLogic As ButtonDisplayLogic
            Get
                Return _buttonDisplayLogic
            End Get
            Set(value As ButtonDisplayLogic)
                _buttonDisplayLogic = value
                _owner.LayoutNavigator()
            End Set
        End Property
    End Class

    Public Class PaletteRibbonTab
        Public ReadOnly Property TabDraw As New PaletteRibbonColors
    End Class

    Public Class PaletteNavigatorState
        Public ReadOnly Property RibbonTab As New PaletteRibbonTab
    End Class

    ''' <summary>The pages of a navigator; adding, removing and clearing update what it shows.</summary>
    Public Class KryptonPageCollection
        Inherits Collection(Of KryptonPage)
        Private ReadOnly _owner As KryptonNavigator

        Friend Sub New(owner As KryptonNavigator)
            _owner = owner
        End Sub

        Public Sub AddRange(pages As KryptonPage())
            For Each page In pages
                Add(page)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As KryptonPage)
            MyBase.InsertItem(index, item)
            _owner.PageAdded(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim page = Me(index)
            MyBase.RemoveItem(index)
            _owner.PageRemoved(page, index)
        End Sub

        Protected Overrides Sub ClearItems()
            Dim pages = Me.ToList()
            MyBase.ClearItems()
            For Each page In pages
                _owner.PageRemoved(page, 0)
            Next
        End Sub
    End Class

    ''' <summary>A page of a navigator: a panel with the texts and images its button shows.</summary>
    Public Class KryptonPage
        Inherits VisualControlContainment

        Friend Navigator As KryptonNavigator
        Friend ReadOnly Tab As New ButtonSpecNavigator
        Private _visible As Boolean = True
        Private _imageSmall As Image

        Public Sub New()
            AddHandler Tab.Click, Sub() If Navigator IsNot Nothing Then Navigator.SelectedPage = Me
        End Sub

        Public Property TextTitle As String = ""
        Public Property UniqueName As String
        Public Property ToolTipTitle As String
        Public ReadOnly Property StateCommon As New PaletteNavigatorState
        Public ReadOnly Property StateDisabled As New PaletteNavigatorState
        Public ReadOnly Property StateNormal As New PaletteNavigatorState
        Public ReadOnly Property StatePressed As New PaletteNavigatorState
        Public ReadOnly Property StateSelected As New PaletteNavigatorState
        Public ReadOnly Property StateTracking As New PaletteNavigatorState
        Public ReadOnly Property OverrideFocus As New PaletteNavigatorState

        Public Property ImageSmall As Image
            Get
                Return _imageSmall
            End Get
            Set(value As Image)
                _imageSmall = value
                Navigator?.LayoutNavigator()
            End Set
        End Property

        ''' <summary>Whether the navigator offers the page; only the selected page is shown.</summary>
        Public Shadows Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                Navigator?.LayoutNavigator()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Navigator?.LayoutNavigator()
        End Sub
    End Class

    Public Class KryptonNavigator
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly _strip As New HeaderStrip(New HeaderValues())
        Private ReadOnly _stack As New System.Windows.Forms.Panel With {.Dock = DockStyle.Bottom}
        Private _mode As NavigatorMode
        Private _selected As KryptonPage
        Private _initializing As Boolean

        Public Event SelectedPageChanged As EventHandler
        Public Event CloseAction As EventHandler(Of CloseActionEventArgs)

        Public Sub New()
            Pages = New KryptonPageCollection(Me)
            Bar = New NavigatorBar(Me)
            Button = New NavigatorButton(Me, _strip)
            AddHandler Button.CloseButton.Click, Sub() RaiseEvent CloseAction(Me, New CloseActionEventArgs())
            AddHandler Button.ContextButton.Click, Sub() PerformContextAction()
            Controls.Add(Panel)
            Controls.Add(_strip)
            Controls.Add(_stack)
            Size = New Size(250, 150)
            LayoutNavigator()
        End Sub

        ''' <summary>Holds the pages, so a page's Parent.Parent is its navigator.</summary>
        Public ReadOnly Property Panel As New KryptonPanel With {.Dock = DockStyle.Fill}
        Public ReadOnly Property Pages As KryptonPageCollection
        Public ReadOnly Property Bar As NavigatorBar
        Public ReadOnly Property Button As NavigatorButton
        Public ReadOnly Property Header As New NavigatorHeader
        Public ReadOnly Property Group As New NavigatorGroup
        Public ReadOnly Property StateCommon As New PaletteNavigatorState
        Public ReadOnly Property StateDisabled As New PaletteNavigatorState
        Public ReadOnly Property StateNormal As New PaletteNavigatorState
        Public ReadOnly Property StatePressed As New PaletteNavigatorState
        Public ReadOnly Property StateSelected As New PaletteNavigatorState
        Public ReadOnly Property StateTracking As New PaletteNavigatorState
        Public ReadOnly Property OverrideFocus As New PaletteNavigatorState
        Public Property AllowTabFocus As Boolean
        Public Property AutoSizeMode As AutoSizeMode

        Public Property NavigatorMode As NavigatorMode
            Get
                Return _mode
            End Get
            Set(value As NavigatorMode)
                _mode = value
                LayoutNavigator()
            End Set
        End Property

        Public Property SelectedPage As KryptonPage
            Get
                Return _selected
            End Get
            Set(value As KryptonPage)
                If value Is _selected OrElse (value IsNot Nothing AndAlso Not Pages.Contains(value)) Then Return
                _selected = value
                LayoutNavigator()
                RaiseEvent SelectedPageChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property SelectedIndex As Integer
            Get
                Return Pages.IndexOf(_selected)
            End Get
            Set(value As Integer)
                SelectedPage = If(value >= 0 AndAlso value < Pages.Count, Pages(value), Nothing)
            End Set
        End Property

        Public Sub SelectNextPage(wrap As Boolean)
            StepPage(1, wrap)
        End Sub

        Public Sub SelectPreviousPage(wrap As Boolean)
            StepPage(-1, wrap)
        End Sub

        Private Sub StepPage(direction As Integer, wrap As Boolean)
            Dim offered = Pages.Where(Function(p) p.Visible).ToList()
            If offered.Count = 0 Then Return
            Dim i = offered.IndexOf(_selected) + direction
            If wrap Then i = (i + offered.Count) Mod offered.Count
            If i >= 0 AndAlso i < offered.Count Then SelectedPage = offered(i)
        End Sub

        ''' <summary>Shows the list of pages at the bar; choosing one selects it.</summary>
        Public Sub PerformContextAction()
            Dim menu As New ContextMenuStrip()
            For Each page In Pages.Where(Function(p) p.Visible)
                Dim item = menu.Items.Add(page.Text, page.ImageSmall, Sub() SelectedPage = page)
                DirectCast(item, ToolStripMenuItem).Checked = page Is _selected
            Next
            AddHandler menu.Closed, Sub() menu.BeginInvoke(New Action(AddressOf menu.Dispose))
            menu.Show(_strip, New Point(Math.Max(0, _strip.Width - menu.PreferredSize.Width), _strip.Height))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            _initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            _initializing = False
            LayoutNavigator()
        End Sub

        Friend Sub PageAdded(page As KryptonPage)
            page.Navigator = Me
            page.Dock = DockStyle.Fill
            Panel.Controls.Add(page)
            If _selected Is Nothing Then SelectedPage = page Else LayoutNavigator()
        End Sub

        Friend Sub PageRemoved(page As KryptonPage, index As Integer)
            page.Navigator = Nothing
            Panel.Controls.Remove(page)
            If page Is _selected Then
                SelectedPage = If(Pages.Count = 0, Nothing, Pages(Math.Min(index, Pages.Count - 1)))
            Else
                LayoutNavigator()
            End If
        End Sub

        Private ReadOnly Property Outlook As Boolean
            Get
                Return _mode = NavigatorMode.OutlookFull OrElse _mode = NavigatorMode.OutlookMini
            End Get
        End Property

        Public Overrides Function GetPreferredSize(proposedSize As Size) As Size
            If _mode = NavigatorMode.OutlookMini Then Return New Size(40, Height)
            Return MyBase.GetPreferredSize(proposedSize)
        End Function

        ''' <summary>Shows the selected page and rebuilds the bar and the Outlook page buttons.</summary>
        Friend Sub LayoutNavigator()
            If _initializing OrElse Button Is Nothing Then Return
            Dim mini = _mode = NavigatorMode.OutlookMini
            SuspendLayout()
            Dim heading = ""
            If Outlook AndAlso Not mini AndAlso _selected IsNot Nothing Then
                heading = If(Header.HeaderValuesPrimary.MapHeading = MapKryptonPageText.Text, _selected.Text, _selected.TextTitle)
            End If
            _strip.Painter.Values.Heading = heading
            _strip.Painter.Values.Image = If(heading <> "", _selected.ImageSmall, Nothing)
            _strip.Dock = If(Not Outlook AndAlso Bar.BarOrientation = VisualOrientation.Bottom, DockStyle.Bottom, DockStyle.Top)
            _strip.Visible = _mode <> NavigatorMode.Panel

            Dim tabs As New List(Of ButtonSpec)
            For Each page In Pages
                page.Tab.Text = page.Text
                page.Tab.Image = page.ImageSmall
                page.Tab.Checked = page Is _selected
                If Not Outlook AndAlso page.Visible Then tabs.Add(page.Tab)
                CType(page, Control).Visible = page Is _selected AndAlso page.Visible
            Next
            _strip.Painter.Near = tabs
            Dim far As New List(Of ButtonSpec)(Button.ButtonSpecs)
            If Not Outlook AndAlso Button.ButtonDisplayLogic = ButtonDisplayLogic.Context Then far.Add(Button.ContextButton)
            If Button.CloseButtonDisplay = ButtonDisplay.ShowEnabled Then far.Add(Button.CloseButton)
            _strip.Painter.Far = far
            _strip.Invalidate()

            Panel.Visible = Not mini
            _stack.Visible = Outlook
            _stack.Dock = If(mini, DockStyle.Fill, DockStyle.Bottom)
            Dim offered = If(Outlook, Pages.Where(Function(p) p.Visible).ToList(), New List(Of KryptonPage))
            Dim shown = _stack.Controls.Cast(Of Control).Reverse().Select(Function(c) DirectCast(c.Tag, KryptonPage)).ToList()
            If Not offered.SequenceEqual(shown) Then
                For Each c In _stack.Controls.Cast(Of Control).ToList()
                    c.Dispose()
                Next
                For Each page In offered.AsEnumerable().Reverse()
                    Dim strip As New HeaderStrip(New HeaderValues) With {.Tag = page}
                    strip.BodyClick = Sub() PageButtonClick(page, strip)
                    _stack.Controls.Add(strip)
                Next
            End If
            For Each strip In _stack.Controls.Cast(Of HeaderStrip)
                Dim page = DirectCast(strip.Tag, KryptonPage)
                strip.Painter.Values.Heading = page.Text
                strip.Painter.Values.Image = page.ImageSmall
                strip.Painter.Checked = page Is _selected
                strip.Painter.ImageOnly = mini
            Next
            If Outlook AndAlso Not mini Then _stack.Height = _stack.Controls.Cast(Of Control).Sum(Function(c) c.Height)
            If mini Then _stack.BringToFront() Else Panel.BringToFront()
            ResumeLayout()
        End Sub

        Private Sub PageButtonClick(page As KryptonPage, strip As Control)
            Dim beside = strip.PointToScreen(New Point(strip.Width, 0))
            SelectedPage = page
            If _mode = NavigatorMode.OutlookMini Then ShowPopup(page, beside)
        End Sub

        ''' <summary>Shows a page beside its button until the popup loses the focus.</summary>
        Private Sub ShowPopup(page As KryptonPage, location As Point)
            Dim popup As New Form With {.FormBorderStyle = FormBorderStyle.None, .ShowInTaskbar = False,
                .StartPosition = FormStartPosition.Manual, .Size = New Size(Math.Max(page.MinimumSize.Width, 200), Math.Max(page.MinimumSize.Height, 200)),
                .Location = location}
            popup.Controls.Add(page)
            CType(page, Control).Visible = True
            AddHandler popup.Deactivate, Sub() popup.Close()
            AddHandler popup.FormClosing, Sub()
                                              If Pages.Contains(page) Then Panel.Controls.Add(page)
                                              LayoutNavigator()
                                          End Sub
            popup.Show(FindForm())
        End Sub
    End Class

End Namespace
