' QueryLink sits beside a text box and lets the user pick a code from a selection dialog, then
' shows the description of the chosen code in a label. On Load it places itself at the right edge
' of the linked text box, picks an icon, and, if no source code was set, derives one from the text
' box name. Clicking the link or pressing F5 sends "Query" through RouteCommand, which writes the
' chosen value into the text box. The TextChanged that follows sends "Amend", which finds the
' description in LinkSource if one was assigned, or else in the list found for the source code.
' LinkSourceCodes supplies the designer dropdown for LinkSourceCode.
Imports ComponentFactory.Krypton.Toolkit
Imports CYTERIA.BO
Imports System.ComponentModel
Imports velvatix.Helper
Public Class QueryLink

#Region " DESIGN "
    ''' <summary>
    ''' Auto-implemented; RouteCommand reads its backing field _prompt directly as the dialog prompt
    ''' when a query opens.
    ''' </summary>
    <Bindable(False), _
    Category("Query Link Setup"), _
    Description("Prompt String of the dialog"), _
    Browsable(True), _
    DesignOnly(False), _
    [ReadOnly](False)> Public Property Prompt() As String = String.Empty

    ''' <summary>
    ''' Declared WithEvents so that the KeyDown, TextChanged and VisibleChanged handlers below
    ''' follow whichever text box is assigned; assigning another box moves those handlers to it.
    ''' </summary>
    Private WithEvents _linkTextBox As TextBox = Nothing
    <Bindable(False), _
    Browsable(True), _
    DesignOnly(False), _
    Description("Select the text box this query link attached to"), _
    Category("Query Link Setup"), _
    [ReadOnly](False)> Public Property LinkTextBox() As TextBox
        Get
            Return _linkTextBox
        End Get
        Set(ByVal value As TextBox)
            _linkTextBox = value
        End Set
    End Property

    ''' <summary>
    ''' The converter limits designer choices to the LinkSourceCodes list.
    ''' </summary>
    <TypeConverter(GetType(CYTERIA.UI.LinkSourceCodes)), _
    Browsable(True), _
    DesignOnly(False), _
    [ReadOnly](False), _
    Bindable(False), _
    Category("Query Link Setup"), _
    Description("T0-T9,A0-A9,...,CA,ND,AR,IR,NA,JD,CN,SN")> Public Property LinkSourceCode() As String
        Get
            Return _linkSourceCode

        End Get
        Set(ByVal value As String)
            ' Null, empty and unchanged values are ignored, so once a code is set this property
            ' can never clear it back to empty.
            If _linkSourceCode <> value And (Not String.IsNullOrEmpty(value)) Then
                _linkSourceCode = value
            End If
        End Set
    End Property

    Private WithEvents _linkLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel = Nothing
    <Bindable(False), _
    Browsable(True), _
    Category("Query Link Setup"), _
    DesignOnly(False), _
    Description("Krypton Link Label"), _
    [ReadOnly](False)> Public Property LinkLabel() As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Get
            Return _linkLabel
        End Get
        Set(ByVal value As ComponentFactory.Krypton.Toolkit.KryptonLabel)
            _linkLabel = value
        End Set
    End Property
    Private _descriptionLabel As ComponentFactory.Krypton.Toolkit.KryptonLabel = Nothing
    <Bindable(False), _
    Browsable(True), _
    Category("Query Link Setup"), _
    DesignOnly(False), _
    Description("The description of selected item will be shown in this label"), _
    [ReadOnly](False)> Public Property DescriptionLabel() As ComponentFactory.Krypton.Toolkit.KryptonLabel
        Get
            Return _descriptionLabel
        End Get
        Set(ByVal value As ComponentFactory.Krypton.Toolkit.KryptonLabel)
            _descriptionLabel = value
        End Set
    End Property


    ''' <summary>
    ''' When set, this list takes precedence over _linkSourceCode both for the dialog and for
    ''' description lookups.
    ''' </summary>
    Private _linkSource As IEnumerable = Nothing
    <Bindable(False), _
        Category("Query Link Setup"), _
        Browsable(False), _
        DesignOnly(False), _
        Description("Set this at runtime only. The list of the dialog"), _
        [ReadOnly](True)> Public Property LinkSource() As IEnumerable
        Get
            Return _linkSource
        End Get
        Set(ByVal value As IEnumerable)
            _linkSource = value
        End Set
    End Property
    ''' <summary>
    ''' Empty until set in the designer or filled on Load from the text box name.
    ''' </summary>
    Private _linkSourceCode As String = String.Empty
    Private _thelist As Object
#End Region

#Region " SHARED "
    ''' <summary>
    ''' Shared cache: the image is fetched once on first access and then reused by every instance.
    ''' </summary>
    Private Shared _lookupImg As System.Drawing.Image = Nothing
    Private ReadOnly Property LookUpImg() As System.Drawing.Image
        Get
            If _lookupImg Is Nothing Then
                _lookupImg = SatResourceProxy.ResImg("miniLookup")
            End If
            Return _lookupImg
        End Get
    End Property

    Private Shared _calendarImg As System.Drawing.Image = Nothing
    Private ReadOnly Property CalendarImg() As System.Drawing.Image
        Get
            If _calendarImg Is Nothing Then
                _calendarImg = SatResourceProxy.ResImg("miniCalendar")
            End If
            Return _calendarImg
        End Get
    End Property
#End Region

#Region " UI Command "
    ''' <summary>
    ''' Nothing runs in design mode, and any exception is logged rather than rethrown. Help, Select,
    ''' Complete, Escape and any other command, such as "Document", fall through without action.
    ''' </summary>
    Protected Overridable Sub RouteCommand(ByVal cmd As String)
        If Me.DesignMode Then
            Return
        End If
        Try
            Select Case cmd
                Case "Help"
                Case "Select"
                Case "Amend"
                    'Update Description
                    If Not DescriptionLabel Is Nothing Then
                        Dim code As String = _linkTextBox.Text
                        ' Stays as the placeholder when no item matches, so an unknown or empty
                        ' code shows "...".
                        Dim desc As String = "..."
                        If _linkSource Is Nothing Then
                            'Find in database
                            For Each item As IInfo In LinkSources.DetectInfoListBySourceCode(_linkSourceCode)
                                ' Only trailing spaces are trimmed and the match is
                                ' case-sensitive: "AB " matches code "AB", but " AB" and "ab" do
                                ' not.
                                If item.Code.Equals(code.TrimEnd) Then
                                    desc = item.Description
                                    Exit For
                                End If
                            Next
                        Else
                            ' Only the first element is checked; if the list is empty or that
                            ' element is not IInfo, the search is skipped and the placeholder
                            ' remains.
                            If CType(_linkSource, IList).Count > 0 AndAlso TypeOf CType(_linkSource, IList)(0) Is IInfo Then
                                'find in the list
                                For Each item As IInfo In _linkSource
                                    If item.Code.Equals(code.TrimEnd) Then
                                        desc = item.Description
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                        DescriptionLabel.Values.Text = StrUtilities.Nz(desc, "...")
                    End If
                Case "Complete"
                Case "Escape"
                Case "Query"
                    ' A read-only or disabled box cannot be queried, so the dialog cannot change a
                    ' value the user is not allowed to edit.
                    If LinkTextBox Is Nothing Then Exit Sub
                    If _linkTextBox.ReadOnly OrElse _linkTextBox.Enabled = False Then
                        Exit Sub
                    End If
                    If Not _linkSource Is Nothing Then
                        ' Assigning Text raises TextChanged, which sends "Amend", so the
                        ' description refreshes right after a selection.
                        Me._linkTextBox.Text = ValueSelector.SelectValue(_linkSource, _prompt, Me.LinkTextBox.Text)
                    Else
                        Me._linkTextBox.Text = ValueSelector.SelectValue(_linkSourceCode, _prompt, Me._linkTextBox.Text)
                    End If
                    ' Focus returns to the text box after the dialog so typing can resume there.
                    Me._linkTextBox.Focus()
                Case Else
                    'other command
            End Select
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    Private Sub LinkClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles Link.LinkClicked
        RouteCommand("Query")
    End Sub

    Private Sub _linkTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _linkTextBox.KeyDown
        ' F5 queries, F1 sends "Help" and F2 sends "Document"; both of the latter currently do
        ' nothing in RouteCommand.
        If e.KeyCode = Keys.F5 Then
            RouteCommand("Query")
        ElseIf e.KeyCode = Keys.F1 Then
            RouteCommand("Help")
        ElseIf e.KeyCode = Keys.F2 Then
            RouteCommand("Document")
        End If
    End Sub
#End Region

#Region "Event"
    Private Sub _linkTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _linkTextBox.TextChanged
        RouteCommand("Amend")
    End Sub
    ''' <summary>
    ''' Keeps the whole group in step with the text box: hiding the box hides this control and both
    ''' labels too.
    ''' </summary>
    Private Sub _linkTextBox_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _linkTextBox.VisibleChanged
        If Me.DesignMode Then Exit Sub
        Me.Visible = Me._linkTextBox.Visible
        If Not Me._linkLabel Is Nothing Then Me._linkLabel.Visible = Me._linkTextBox.Visible
        If Not Me._descriptionLabel Is Nothing Then Me._descriptionLabel.Visible = Me._linkTextBox.Visible
    End Sub
    ''' <summary>
    ''' Looks up the source code in NDInfoList; when found, li supplies the caption for the link
    ''' label. When not found, the text box, both labels and this control are all hidden.
    ''' </summary>
    Public Sub UpdateLabel()
        Dim li As BO.LA.NDInfo = Nothing
        If BO.LA.NDInfoList.ContainsCode(Me._linkSourceCode, li) Then
            If Not Me._linkLabel Is Nothing Then
                _linkLabel.Values.Text = li.Description
                ' Only a KryptonLinkLabel has a link behaviour; a plain KryptonLabel just gets the
                ' text.
                If TypeOf (_linkLabel) Is KryptonLinkLabel Then
                    DirectCast(_linkLabel, KryptonLinkLabel).LinkBehavior = KryptonLinkBehavior.HoverUnderline
                End If
            End If
        Else
            If Not _descriptionLabel Is Nothing Then Me._descriptionLabel.Visible = False
            If Not _linkLabel Is Nothing Then Me._linkLabel.Visible = False
            If Not _linkTextBox Is Nothing Then Me._linkTextBox.Visible = False
            Me.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Runs only at run time and only when a text box is linked.
    ''' </summary>
    Private Sub QueryLink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.DesignMode Then Exit Sub
        If Me.LinkTextBox Is Nothing Then Exit Sub
        LinkTextBox.Tag = String.Empty
        Me.TabStop = False
        Link.TabStop = False
        ' A 22 by 22 button placed flush right of the box at the same top: a box at (100, 40) with
        ' width 150 puts this control at (250, 40).
        Size = New System.Drawing.Size(22, 22)
        Me.Location = New System.Drawing.Point(Me.LinkTextBox.Location.X + Me.LinkTextBox.Width, Me.LinkTextBox.Location.Y)
        Link.Values.Text = String.Empty
        If Not Me._descriptionLabel Is Nothing Then
            ' Mnemonics are off so an ampersand in a description or caption is shown as is rather
            ' than read as an access key.
            Me._descriptionLabel.UseMnemonic = False
            Me._descriptionLabel.Text = "..."
        End If
        If Not _linkLabel Is Nothing Then Me._linkLabel.UseMnemonic = False

        Try
            ' Strips "KryptonTextBox" or "TextBox" with any trailing digits from the name;
            ' "CustomerKryptonTextBox1" gives the key "Customer".
            Dim key As String = System.Text.RegularExpressions.Regex.Replace(Me.LinkTextBox.Name, "KryptonTextBox[0-9]*|TextBox[0-9]*", String.Empty)
            If Not LinkSource Is Nothing Then
                'if linksource assigned, use it
                Link.Values.Image = LookUpImg()
            Else
                ' A code set in the designer wins; the name-derived code is used only when none
                ' was set.
                If String.IsNullOrEmpty(_linkSourceCode) Then
                    Dim codeFromKey As String = LinkSources.GetSourceCodeByKey(key)
                    If Not String.IsNullOrEmpty(codeFromKey) Then
                        _linkSourceCode = codeFromKey
                    End If
                End If
                ' "Period" gets the calendar icon; every other code, including an empty one, gets
                ' the lookup icon.
                If Me._linkSourceCode = "Period" Then
                    Link.Values.Image = Me.CalendarImg()
                Else
                    Link.Values.Image = Me.LookUpImg()
                End If

                ' A capital letter followed by one digit, such as "T3", triggers UpdateLabel,
                ' which may hide the whole group if the code is not in NDInfoList; "JPL" or
                ' "Period" do not.
                If _linkSourceCode.MatchesRegExp("^[A-Z][0-9]$", False) Then
                    UpdateLabel()
                ElseIf Not String.IsNullOrEmpty(_linkSourceCode) Then
                End If

            End If

        Catch ex As Exception
            ' The control name is logged first so the exception that follows can be traced to this
            ' instance.
            TextLogger.Log("Loading Query Link {0} failed", Me.Name)
            TextLogger.Log(ex)
        End Try
    End Sub


#End Region


End Class

''' <summary>
''' Gives the LinkSourceCode property a designer dropdown made of the fixed codes below.
''' </summary>
Public Class LinkSourceCodes
    Inherits StringConverter

    Private _ListCode() As String = {"CA", "NA", "BK", "ST", "SD", "CL", "SC", "CO", "CN", "DC", "CV", "DA", _
                                "OP", "OD", "OG", "DB", "BD", "JS", "JD", "JP", "JPL", "MD", "PD", "CD", "AR", "AD", "SR", _
                                "AA", "NC", "SN", "SQ", "IR", "ID", "IB", "LO", "SD", "RD", "PDX", "ALD", "ALS", "ALT", "ALR", "AFE", "ND", "NDT", "NDM", "NDA", "NDI", "NDC", "NDQ", _
                                "T0", "T1", "T2", "T3", "T4", "T5", "T6", "T7", "T8", "T9", _
                                "A0", "A1", "A2", "A3", "A4", "A5", "A6", "A7", "A8", "A9", _
                                "F0", "F1", "F2", "F3", "F4", "F5", "F6", "F7", "F8", "F9", _
                                "I0", "I1", "I2", "I3", "I4", "I5", "I6", "I7", "I8", "I9", _
                                "M0", "M1", "M2", "M3", "M4", "M5", "M6", "M7", "M8", "M9", _
                                "C0", "C1", "C2", "C3", "C4", "C5", "C6", "C7", "C8", "C9", _
                                "Q0", "Q1", "Q2", "Q3", "Q4", "Q5", "Q6", "Q7", "Q8", "Q9", _
                                "S0", "S1", "S2", "S3", "S4", "S5", "S6", "S7", "S8", "S9", "SHEMALIST", "Period", "SY"}
    ''' <summary>
    ''' Sorts a new copy on each call, so the array keeps its own order.
    ''' </summary>
    Public Overrides Function GetStandardValues(ByVal context As System.ComponentModel.ITypeDescriptorContext) As StandardValuesCollection
        Return New StandardValuesCollection(_ListCode.OrderBy(Function(code) code).ToArray)
    End Function
    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        ' Exclusive values make the property grid offer only this dropdown list, with no free text
        ' entry.
        Return True
    End Function
End Class
