Imports System.ComponentModel
Imports Janus.Windows.GridEX

''' <summary>
''' Adapter that lets a PropertyGrid edit a chosen set of GridEX settings. It keeps no state of its
''' own: each getter reads the grid and each setter writes to it, so the editor always shows the
''' grid's current values and a change appears on screen straight away.
''' </summary>
Public Class GridProxy


    ''' <summary>
    ''' Must not be Nothing. Every property uses it without a check, so the property grid's first
    ''' read would throw.
    ''' </summary>
    Private _gridEx1 As Janus.Windows.GridEX.GridEX
    ''' <summary>
    ''' ByRef is only read here, so the caller's variable is never reassigned.
    ''' </summary>
    Public Sub New(ByRef gridex1 As Janus.Windows.GridEX.GridEX)
        ' Only the reference is stored, so this proxy and the caller work on one and the same grid
        ' object. The proxy cannot be pointed at another grid later, so a new GridProxy is needed
        ' for each grid to be edited.
        _gridEx1 = gridex1
    End Sub
#Region "Themes"

    ''' <summary>
    ''' Category decides which group this entry appears under in the editor. Description is the text
    ''' the editor shows in its help pane for the selected row.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue(0)> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Filter Behaviour")> _
    <Category("Themes")> _
    Public Property ThemedAreas() As Janus.Windows.GridEX.ThemedArea
        Get
            ' Read from the grid on each call rather than cached, so a change made to the grid
            ' elsewhere appears the next time the editor reads it.
            Return _gridEx1.ThemedAreas
        End Get
        Set(ByVal value As Janus.Windows.GridEX.ThemedArea)
            ' Written straight to the grid. There is no pending copy to apply or discard when the
            ' dialog closes.
            _gridEx1.ThemedAreas = value
        End Set
    End Property


    ''' <summary>
    ''' Follows the same read-through and write-through pattern as ThemedAreas. Because the type is
    ''' an enum, the property grid offers a drop-down of GroupRowVisualStyle members rather than a
    ''' free text box.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue(0)> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Group Row Visual Styles")> _
    <Category("Themes")> _
    Public Property GroupRowVisualStyle() As Janus.Windows.GridEX.GroupRowVisualStyle
        Get
            ' Returns whatever the grid holds at this moment, including values set through the
            ' grid's own API outside this editor.
            Return _gridEx1.GroupRowVisualStyle
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GroupRowVisualStyle)
            ' Any value the enum can carry is passed on as given; it is left to the grid's setter
            ' to accept or reject it.
            _gridEx1.GroupRowVisualStyle = value
        End Set
    End Property


    ''' <summary>
    ''' Shares the Themes category with the two entries above, so the editor lists all three
    ''' together when it groups by category.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue(0)> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description(" Visual Styles")> _
    <Category("Themes")> _
    Public Property VisualStyle() As Janus.Windows.GridEX.VisualStyle
        Get
            Return _gridEx1.VisualStyle
        End Get
        Set(ByVal value As Janus.Windows.GridEX.VisualStyle)
            ' As with the other theme entries, the new style reaches the grid while the editor is
            ' still open, with nothing held back for a later Apply step.
            _gridEx1.VisualStyle = value
        End Set
    End Property

#End Region

#Region "Format Styles"

    ''' <summary>
    ''' The format-style entries have getters only, so the editor cannot replace the grid's style
    ''' objects. Any editing goes through whatever members the returned object exposes to the
    ''' property grid.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Row Format Style")> _
    <Category("Format Styles")> _
    Public ReadOnly Property RowFormatStyle() As Janus.Windows.GridEX.GridEXFormatStyle
        Get
            ' The grid is read on each call rather than once at construction, so if the grid's
            ' style object is replaced elsewhere, the next read shows the new one.
            Return _gridEx1.RowFormatStyle
        End Get
    End Property

    ''' <summary>
    ''' Has the same getter-only shape as RowFormatStyle, so the editor cannot assign a different
    ''' style object for alternating rows through this entry.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("AlternatingRowFormatStyle Format Style")> _
    <Category("Format Styles")> _
    Public ReadOnly Property AlternatingRowFormatStyle() As Janus.Windows.GridEX.GridEXFormatStyle
        Get
            Return _gridEx1.AlternatingRowFormatStyle
        End Get
    End Property

    ''' <summary>
    ''' Another getter-only style entry. Only members of the returned object can be changed from the
    ''' editor.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("RowWithErrorsFormatStyle Format Style")> _
    <Category("Format Styles")> _
    Public ReadOnly Property RowWithErrorsFormatStyle() As Janus.Windows.GridEX.GridEXFormatStyle
        Get
            Return _gridEx1.RowWithErrorsFormatStyle
        End Get
    End Property

    ''' <summary>
    ''' Getter-only like the rest of this region; the group row style object itself always stays the
    ''' grid's own.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("GroupRowFormatStyle Format Style")> _
    <Category("Format Styles")> _
    Public ReadOnly Property GroupRowFormatStyle() As Janus.Windows.GridEX.GridEXFormatStyle
        Get
            Return _gridEx1.GroupRowFormatStyle
        End Get
    End Property

    ''' <summary>
    ''' The Category attribute places this entry beside the other style objects under Format Styles.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("GroupRowFormatStyle Format Style")> _
    <Category("Format Styles")> _
    Public ReadOnly Property TableHeaderFormatStyle() As Janus.Windows.GridEX.GridEXFormatStyle
        Get
            Return _gridEx1.TableHeaderFormatStyle
        End Get
    End Property

    ''' <summary>
    ''' Getter-only, so the total row's style object can be inspected and edited through its members
    ''' but not replaced.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("TotalRowFormatStyle")> _
    <Category("Format Styles")> _
   Public ReadOnly Property TotalRowFormatStyle() As Janus.Windows.GridEX.GridEXFormatStyle
        Get
            Return _gridEx1.TotalRowFormatStyle
        End Get
    End Property

    ''' <summary>
    ''' Exposes the grid's style for selected rows in the same read-only-reference way as the other
    ''' entries in this region.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("SelectedFormatStyle")> _
    <Category("Format Styles")> _
      Public ReadOnly Property SelectedFormatStyle() As Janus.Windows.GridEX.GridEXFormatStyle
        Get
            Return _gridEx1.SelectedFormatStyle
        End Get
    End Property

    ''' <summary>
    ''' The last style entry. Like the others, it reads the grid on every call and holds no
    ''' reference of its own.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("HeaderFormatStyle")> _
    <Category("Format Styles")> _
      Public ReadOnly Property HeaderFormatStyle() As Janus.Windows.GridEX.GridEXFormatStyle
        Get
            Return _gridEx1.HeaderFormatStyle
        End Get
    End Property
#End Region

#Region "Appearance"

    ''' <summary>
    ''' The Appearance values pass through to the grid unchanged. Any validation is left to the
    ''' grid's own setters.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue(False)> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("AlternatingColors")> _
    <Category("Appearance")> _
    Public Property AlternatingColors() As Boolean
        Get
            ' Read live from the grid, so toggling the setting elsewhere is reflected the next
            ' time the editor refreshes.
            Return _gridEx1.AlternatingColors
        End Get
        Set(ByVal value As Boolean)
            ' A Boolean setting, so the editor offers True and False and passes the chosen one
            ' straight to the grid.
            _gridEx1.AlternatingColors = value
        End Set
    End Property

    ''' <summary>
    ''' The System.Drawing.Color type makes the property grid use its standard colour picker for
    ''' this entry.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("GridLineColor")> _
        <Category("Appearance")> _
   Public Property GridLineColor() As System.Drawing.Color
        Get
            ' Returns the grid's current line colour each time, so nothing here can drift out of
            ' step with the grid.
            Return _gridEx1.GridLineColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _gridEx1.GridLineColor = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same colour picker as GridLineColor, with the value written to the grid, not stored
    ''' here.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Back-Ground Color")> _
        <Category("Appearance")> _
     Public Property BackColor() As System.Drawing.Color
        Get
            ' Reads the grid's BackColor, not a colour kept by the proxy.
            Return _gridEx1.BackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' This is the grid's back colour, not the dialog's; GridProxy derives only from
            ' Object.
            _gridEx1.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' An enum entry, so the editor lists the NewRowPosition members and writes the chosen one to
    ''' the grid.
    ''' </summary>
    <Browsable(True)> _
       <[ReadOnly](False)> _
       <DefaultValue("")> _
       <Bindable(False)> _
       <DesignOnly(False)> _
       <Description("New Row Position")> _
       <Category("Appearance")> _
     Public Property NewRowPosition() As Janus.Windows.GridEX.NewRowPosition
        Get
            Return _gridEx1.NewRowPosition
        End Get
        Set(ByVal value As Janus.Windows.GridEX.NewRowPosition)
            ' The new position applies to the grid immediately, as with every setter in this
            ' class.
            _gridEx1.NewRowPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Boolean with DefaultValue(False). The property grid compares the current value with this
    ''' default, so it shows True in bold.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue(False)> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Show Empty Rows")> _
        <Category("Appearance")> _
  Public Property EmptyRows() As Boolean
        Get
            Return _gridEx1.EmptyRows
        End Get
        Set(ByVal value As Boolean)
            ' The value goes straight to the grid; no other entry in this class is changed along
            ' with it.
            _gridEx1.EmptyRows = value
        End Set
    End Property


    ''' <summary>
    ''' HideSelection is an enum, not a Boolean, so the editor lists that enum's members even though
    ''' the description reads like a yes-or-no question.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Selected item will be display when Grid has no focus ?")> _
        <Category("Appearance")> _
   Public Property HideSelection() As Janus.Windows.GridEX.HideSelection
        Get
            Return _gridEx1.HideSelection
        End Get
        Set(ByVal value As Janus.Windows.GridEX.HideSelection)
            ' The choice takes effect on the grid at once. Its effect is only visible when the
            ' grid loses focus, as the description text suggests.
            _gridEx1.HideSelection = value
        End Set
    End Property


    ''' <summary>
    ''' The Font type gives this entry the property grid's font dialog and expandable sub-entries.
    ''' The resulting Font object is handed to the setter below.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Grid Font")> _
        <Category("Appearance")> _
    Public Overloads Property Font() As System.Drawing.Font
        Get
            ' Returns the grid's Font object, so the editor always starts from the font the grid
            ' is actually using.
            Return _gridEx1.Font
        End Get
        Set(ByVal value As System.Drawing.Font)
            ' The font picked in the editor goes to the grid as given, and Nothing is not filtered
            ' out here.
            _gridEx1.Font = value
        End Set
    End Property


    ''' <summary>
    ''' An enum entry, edited through a drop-down of GridLines members.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Show GridLines")> _
        <Category("Appearance")> _
    Public Property GridLines() As Janus.Windows.GridEX.GridLines
        Get
            Return _gridEx1.GridLines
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridLines)
            ' Written through to the grid. Together with GridLineStyle and GridLineColor, this
            ' fixes how lines are drawn, and each of the three is set on its own.
            _gridEx1.GridLines = value
        End Set
    End Property


    ''' <summary>
    ''' The BorderStyle type here is the GridEX one, not the Windows Forms enum of the same name, so
    ''' the editor lists GridEX's members.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Border Style")> _
        <Category("Appearance")> _
   Public Property BorderStyle() As Janus.Windows.GridEX.BorderStyle
        Get
            Return _gridEx1.BorderStyle
        End Get
        Set(ByVal value As Janus.Windows.GridEX.BorderStyle)
            ' The new border applies to the grid straight away.
            _gridEx1.BorderStyle = value
        End Set
    End Property


    ''' <summary>
    ''' An enum entry, chosen from the FocusStyle members offered by the editor.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Focus Style")> _
        <Category("Appearance")> _
    Public Property FocusStyle() As Janus.Windows.GridEX.FocusStyle
        Get
            Return _gridEx1.FocusStyle
        End Get
        Set(ByVal value As Janus.Windows.GridEX.FocusStyle)
            _gridEx1.FocusStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Sits next to GridLines and GridLineColor in Appearance. This entry picks the line style,
    ''' while those entries pick visibility and colour.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("GridLines Style")> _
        <Category("Appearance")> _
    Public Property GridLineStyle() As Janus.Windows.GridEX.GridLineStyle
        Get
            Return _gridEx1.GridLineStyle
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GridLineStyle)
            ' Passed to the grid unchanged; which lines are shown still depends on the GridLines
            ' entry.
            _gridEx1.GridLineStyle = value
        End Set
    End Property


    ''' <summary>
    ''' Switches the grid's layout at once. The Card View and Table View entries stay editable
    ''' whichever view is active, because their setters do not check View.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Table/Card/Single Card ?")> _
        <Category("Appearance")> _
    Public Property View() As Janus.Windows.GridEX.View
        Get
            ' Reads the active view from the grid, so the editor reflects a view switch made
            ' anywhere else.
            Return _gridEx1.View
        End Get
        Set(ByVal value As Janus.Windows.GridEX.View)
            ' Assigning here re-lays out the grid at once. No card or table setting in this class
            ' is changed along with it.
            _gridEx1.View = value
        End Set
    End Property

#End Region

#Region "Behaviour"

    ''' <summary>
    ''' These settings change how the grid responds to the user from the moment they are set, even
    ''' while this dialog is still open.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Filter Behaviour")> _
        <Category("Behaviour")> _
    Public Property FilterMode() As Janus.Windows.GridEX.FilterMode
        Get
            ' Read from the grid each time the editor refreshes this row.
            Return _gridEx1.FilterMode
        End Get
        Set(ByVal value As Janus.Windows.GridEX.FilterMode)
            ' The grid starts filtering in the new mode as soon as this runs.
            _gridEx1.FilterMode = value
        End Set
    End Property

    ''' <summary>
    ''' An enum entry, chosen from the SelectionMode members offered by the editor.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("Select a cell or a row ?")> _
        <Category("Behaviour")> _
    Public Property SelectionMode() As Janus.Windows.GridEX.SelectionMode
        Get
            Return _gridEx1.SelectionMode
        End Get
        Set(ByVal value As Janus.Windows.GridEX.SelectionMode)
            ' Written straight to the grid, so the next click in the grid already follows the new
            ' mode.
            _gridEx1.SelectionMode = value
        End Set
    End Property


    ''' <summary>
    ''' An enum entry controlling the Enter key. Like the other Behaviour settings, it acts as soon
    ''' as it is set.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Enter Behaviour")> _
    <Category("Behaviour")> _
Public Property EnterKeyBehavior() As Janus.Windows.GridEX.EnterKeyBehavior
        Get
            Return _gridEx1.EnterKeyBehavior
        End Get
        Set(ByVal value As Janus.Windows.GridEX.EnterKeyBehavior)
            ' Goes to the grid unchanged; no other key setting is adjusted with it.
            _gridEx1.EnterKeyBehavior = value
        End Set
    End Property

    ''' <summary>
    ''' A companion to EnterKeyBehavior for the Tab key. It is set independently of that entry.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Tab Key Behaviour")> _
    <Category("Behaviour")> _
  Public Property TabKeyBehavior() As Janus.Windows.GridEX.TabKeyBehavior
        Get
            Return _gridEx1.TabKeyBehavior
        End Get
        Set(ByVal value As Janus.Windows.GridEX.TabKeyBehavior)
            ' The new Tab handling applies at once to the grid the proxy wraps.
            _gridEx1.TabKeyBehavior = value
        End Set
    End Property

    ''' <summary>
    ''' InheritableBoolean rather than Boolean, so the editor lists that enum's members instead of
    ''' True and False.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Group Column will be hidden ?")> _
    <Category("Behaviour")> _
  Public Property HideColumnsWhenGrouped() As Janus.Windows.GridEX.InheritableBoolean
        Get
            Return _gridEx1.HideColumnsWhenGrouped
        End Get
        Set(ByVal value As Janus.Windows.GridEX.InheritableBoolean)
            ' The chosen enum member is passed to the grid as given, with no mapping to True or
            ' False here.
            _gridEx1.HideColumnsWhenGrouped = value
        End Set
    End Property


    ''' <summary>
    ''' Boolean with DefaultValue(False), so the editor shows True in bold and False in normal
    ''' weight.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue(False)> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Show record navigator ?")> _
    <Category("Behaviour")> _
Public Property RecordNavigator() As Boolean
        Get
            Return _gridEx1.RecordNavigator
        End Get
        Set(ByVal value As Boolean)
            ' The grid's navigator setting is updated immediately.
            _gridEx1.RecordNavigator = value
        End Set
    End Property
#End Region

#Region "Card View"

    ''' <summary>
    ''' Written to the grid whatever its current View.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue(False)> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Expandable Cards")> _
    <Category("Card View")> _
    Public Property ExpandableCards() As Boolean
        Get
            ' Read from the grid each time, even while a table view is active.
            Return _gridEx1.ExpandableCards
        End Get
        Set(ByVal value As Boolean)
            _gridEx1.ExpandableCards = value
        End Set
    End Property

    ''' <summary>
    ''' Card View entry with DefaultValue(False). Like ExpandableCards, it is not checked against
    ''' View.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue(False)> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Border")> _
    <Category("Card View")> _
Public Property CardBorders() As Boolean
        Get
            Return _gridEx1.CardBorders
        End Get
        Set(ByVal value As Boolean)
            ' Written to the grid whether or not it is currently showing cards.
            _gridEx1.CardBorders = value
        End Set
    End Property

    ''' <summary>
    ''' Boolean entry, listed under the Card View category with the other card settings.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue(False)> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Header")> _
    <Category("Card View")> _
Public Property CardHeaders() As Boolean
        Get
            Return _gridEx1.CardHeaders
        End Get
        Set(ByVal value As Boolean)
            ' Goes straight to the grid's CardHeaders, whatever the current View.
            _gridEx1.CardHeaders = value
        End Set
    End Property

    ''' <summary>
    ''' Boolean entry listed under Card View, with False as its default for bold display.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue(False)> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Emty Fields ?")> _
    <Category("Card View")> _
Public Property ShowEmptyFields() As Boolean
        Get
            Return _gridEx1.ShowEmptyFields
        End Get
        Set(ByVal value As Boolean)
            ' Passed to the grid unchanged.
            _gridEx1.ShowEmptyFields = value
        End Set
    End Property


    ''' <summary>
    ''' No range check here: zero, negative or very large widths go to the grid unchanged. If the
    ''' grid's setter throws, the property grid reports the value as invalid.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("Header")> _
    <Category("Card View")> _
Public Property CardWidth() As Integer
        Get
            Return _gridEx1.CardWidth
        End Get
        Set(ByVal value As Integer)
            ' For example, typing -5 passes -5 here. Text that is not a whole number fails in the
            ' property grid's Integer conversion, so this setter never runs for it.
            _gridEx1.CardWidth = value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through as CardWidth: the Integer is not clamped.
    ''' </summary>
    <Browsable(True)> _
<[ReadOnly](False)> _
<DefaultValue("")> _
<Bindable(False)> _
<DesignOnly(False)> _
<Description("Card Spacing")> _
<Category("Card View")> _
Public Property CardSpacing() As Integer
        Get
            ' Returns the grid's current spacing as an Integer. Nothing in the proxy keeps its own
            ' copy.
            Return _gridEx1.CardSpacing
        End Get
        Set(ByVal value As Integer)
            ' For example, entering 0 sends 0 to the grid, and any rejection comes from the grid's
            ' own setter.
            _gridEx1.CardSpacing = value
        End Set
    End Property

#End Region

#Region "Table View"

    ''' <summary>
    ''' Table layout settings, written whatever the current View.
    ''' </summary>
    <Browsable(True)> _
<[ReadOnly](False)> _
<DefaultValue(False)> _
<Bindable(False)> _
<DesignOnly(False)> _
<Description("ColumnAutoResize")> _
<Category("Table View")> _
Public Property ColumnAutoResize() As Boolean
        Get
            ' Read from the grid on each refresh of this row.
            Return _gridEx1.ColumnAutoResize
        End Get
        Set(ByVal value As Boolean)
            _gridEx1.ColumnAutoResize = value
        End Set
    End Property

    ''' <summary>
    ''' DefaultValue(True), unlike the other Booleans here. The editor shows this entry in normal
    ''' weight while it is True and in bold once it is False.
    ''' </summary>
    <Browsable(True)> _
<[ReadOnly](False)> _
<DefaultValue(True)> _
<Bindable(False)> _
<DesignOnly(False)> _
<Description("GroupByBoxVisible")> _
<Category("Table View")> _
Public Property GroupByBoxVisible() As Boolean
        Get
            Return _gridEx1.GroupByBoxVisible
        End Get
        Set(ByVal value As Boolean)
            ' Shows or hides the group-by box immediately, whatever the current View.
            _gridEx1.GroupByBoxVisible = value
        End Set
    End Property

    ''' <summary>
    ''' InheritableBoolean entry, so the editor lists that enum's members rather than True and
    ''' False.
    ''' </summary>
    <Browsable(True)> _
<[ReadOnly](False)> _
<DefaultValue("")> _
<Bindable(False)> _
<DesignOnly(False)> _
<Description("ExpandableGroups")> _
<Category("Table View")> _
Public Property ExpandableGroups() As Janus.Windows.GridEX.InheritableBoolean
        Get
            Return _gridEx1.ExpandableGroups
        End Get
        Set(ByVal value As Janus.Windows.GridEX.InheritableBoolean)
            ' Passed to the grid as chosen.
            _gridEx1.ExpandableGroups = value
        End Set
    End Property

    ''' <summary>
    ''' An enum entry, chosen from the GroupMode members offered by the editor.
    ''' </summary>
    <Browsable(True)> _
<[ReadOnly](False)> _
<DefaultValue("")> _
<Bindable(False)> _
<DesignOnly(False)> _
<Description("GroupMode")> _
<Category("Table View")> _
Public Property GroupMode() As Janus.Windows.GridEX.GroupMode
        Get
            Return _gridEx1.GroupMode
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GroupMode)
            ' The grid's grouping mode changes at once, even while the editor is open.
            _gridEx1.GroupMode = value
        End Set
    End Property

    ''' <summary>
    ''' Enum entry for group totals, edited through a drop-down of GroupTotals members.
    ''' </summary>
    <Browsable(True)> _
<[ReadOnly](False)> _
<DefaultValue("")> _
<Bindable(False)> _
<DesignOnly(False)> _
<Description("GroupTotals")> _
<Category("Table View")> _
Public Property GroupTotals() As Janus.Windows.GridEX.GroupTotals
        Get
            Return _gridEx1.GroupTotals
        End Get
        Set(ByVal value As Janus.Windows.GridEX.GroupTotals)
            ' Written straight to the grid.
            _gridEx1.GroupTotals = value
        End Set
    End Property

    ''' <summary>
    ''' Same pass-through as CardWidth: the Integer is not clamped before it reaches the grid.
    ''' </summary>
    <Browsable(True)> _
<[ReadOnly](False)> _
<DefaultValue("")> _
<Bindable(False)> _
<DesignOnly(False)> _
<Description("GroupIndent")> _
<Category("Table View")> _
Public Property GroupIndent() As Integer
        Get
            ' Returns the grid's indent as an Integer, read on each call.
            Return _gridEx1.GroupIndent
        End Get
        Set(ByVal value As Integer)
            ' For example, entering 40 passes 40 to the grid.
            _gridEx1.GroupIndent = value
        End Set
    End Property


    ''' <summary>
    ''' InheritableBoolean entry, so the editor lists that enum's members rather than True and
    ''' False.
    ''' </summary>
    <Browsable(True)> _
    <[ReadOnly](False)> _
    <DefaultValue("")> _
    <Bindable(False)> _
    <DesignOnly(False)> _
    <Description("RowHeaders")> _
    <Category("Table View")> _
Public Property RowHeaders() As Janus.Windows.GridEX.InheritableBoolean
        Get
            Return _gridEx1.RowHeaders
        End Get
        Set(ByVal value As Janus.Windows.GridEX.InheritableBoolean)
            ' Goes to the grid unchanged.
            _gridEx1.RowHeaders = value
        End Set
    End Property

    ''' <summary>
    ''' InheritableBoolean entry like RowHeaders. It shares the Table View category with the other
    ''' layout settings.
    ''' </summary>
    <Browsable(True)> _
        <[ReadOnly](False)> _
        <DefaultValue("")> _
        <Bindable(False)> _
        <DesignOnly(False)> _
        <Description("TotalRow")> _
        <Category("Table View")> _
            Public Property TotalRow() As Janus.Windows.GridEX.InheritableBoolean
        Get
            Return _gridEx1.TotalRow
        End Get
        Set(ByVal value As Janus.Windows.GridEX.InheritableBoolean)
            ' Written through to the grid, as in every setter in this class.
            _gridEx1.TotalRow = value
        End Set
    End Property

#End Region

End Class
