' Attaches a small lookup button beside a text box so a user can pick a code from a tree and see
' its description. On load the button places itself at the right edge of LinkTextBox. Clicking it,
' or pressing F5 in that box, calls TreeSelector.SelectField with LinkSourceCode and writes the
' chosen code back. Each text change then uses LinkSourceCode and LinkSource to fill
' DescriptionLabel, and the text box's visibility is mirrored onto this control and both labels.
Option Explicit On

#Region " Imports "

Imports System.Windows.Forms
Imports System.ComponentModel
Imports CYTERIA.BO
Imports ComponentFactory.Krypton.Toolkit
#End Region ' Imports

 

Partial Public Class TreeLink


    Private _prompt As String = String.Empty

#Region " Control Declaration "

    Private WithEvents _linkTextBox As KryptonTextBox = Nothing
    Private WithEvents _linkLabel As KryptonLinkLabel = Nothing 'this is for query link
    Private _descriptionLabel As KryptonLabel = Nothing
    Private _linkSource As IBindingList = Nothing
    Private _linkSourceCode As String = String.Empty

#End Region ' Control Declaration 


#Region " Properties "

    <Category("Tree Link Setup"), _
    Description("Prompt String of the dialog"), _
    DesignOnly(False), _
    [ReadOnly](False), _
    Bindable(False), _
    Browsable(True)> _
    Public Property Prompt() As String
        Get
            Return _prompt
        End Get
        Set(ByVal value As String)
            _prompt = value
        End Set
    End Property


    <Category("Tree Link Setup"), _
    Bindable(False), _
    Browsable(True), _
    Description("Select the text box this query link attached to"), _
    DesignOnly(False), _
    [ReadOnly](False)> _
    Public Property LinkTextBox() As KryptonTextBox
        Get
            Return _linkTextBox
        End Get
        Set(ByVal value As KryptonTextBox)
            _linkTextBox = value
        End Set
    End Property


    <Category("Tree Link Setup"), _
    Description("T0-T9,A0-A9,...,CA,ND,AR,IR,NA,JD,CN,SN"), _
    DesignOnly(False), _
    [ReadOnly](False), _
    Bindable(False), _
    Browsable(True)> _
    Public Property LinkSourceCode() As String
        Get
            Return _linkSourceCode
        End Get
        Set(ByVal value As String)
            ' Null, empty or unchanged values are ignored, so once set the code can be replaced
            ' but never cleared.
            If _linkSourceCode <> value And Not String.IsNullOrEmpty(value) Then
                _linkSourceCode = value
            End If
        End Set
    End Property


    <Category("Tree Link Setup"), _
    Browsable(True), _
    Description("Krypton Link Label"), _
    DesignOnly(False), _
    Bindable(False), _
    [ReadOnly](False)> _
    Public Property LinkLabel() As KryptonLinkLabel
        Get
            Return _linkLabel
        End Get
        Set(ByVal value As KryptonLinkLabel)
            _linkLabel = value
        End Set
    End Property


    <Category("Tree Link Setup"), _
    Description("The description of selected item will be shown in this label"), _
    DesignOnly(False), _
    [ReadOnly](False), _
    Bindable(False), _
    Browsable(True)> _
    Public Property DescriptionLabel() As KryptonLabel
        Get
            Return _descriptionLabel
        End Get
        Set(ByVal value As KryptonLabel)
            _descriptionLabel = value
        End Set
    End Property


    <Category("Tree Link Setup"), _
    Description("Set this at runtime only. The list of the dialog"), _
    DesignOnly(False), _
    [ReadOnly](True), _
    Bindable(False), _
    Browsable(False)> _
    Public Property LinkSource() As IEnumerable
        Get
            Return _linkSource
        End Get
        Set(ByVal value As IEnumerable)
            ' DirectCast throws InvalidCastException for any non-null value that isn't an
            ' IBindingList; Nothing passes through.
            _linkSource = DirectCast(value, IBindingList)
        End Set
    End Property


#End Region ' Properties 

#Region " Event Handler "

    Private Sub LinkClicked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Link.LinkClicked

        If LinkTextBox Is Nothing Then Exit Sub

        ' A read-only or disabled box opens no selector, so a locked field can't be changed
        ' through the lookup.
        If _linkTextBox.ReadOnly Or Not _linkTextBox.Enabled Then Return
        'Select the field using the TreeSelector
        Dim result As velvatix.BO.SQLBuilder.Field = TreeSelector.SelectField(_linkSourceCode)
        ' A Nothing result leaves the text unchanged. Otherwise assigning Text raises the
        ' TextChanged handler below, which refreshes the description.
        If result IsNot Nothing Then
            _linkTextBox.Text = result.Code
        End If
        _linkTextBox.Focus()
    End Sub


    Private Sub _linkTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _linkTextBox.KeyDown
        If e.KeyCode = Keys.F5 Then
            ' F5 reuses the click path with Nothing arguments, so the same null, read-only and
            ' enabled checks apply.
            LinkClicked(Me, Nothing)
        End If
    End Sub


    Private Sub _linkTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _linkTextBox.TextChanged
        If Not DescriptionLabel Is Nothing Then
            ' Any exception from detection or the description call is swallowed, so typing never
            ' fails and the label keeps its previous text.
            Try
                BO.LinkSources.DetectLinkSource(_linkSourceCode, _linkSource, False)
                If _linkSource Is Nothing Then Exit Sub
                ' GetDescription is called by name on the source with the current text, and the
                ' result is shown as a string.
                DescriptionLabel.Values.Text = CStr(velvatix.Helper.velvatixMethodCaller.CallMethodIfImplemented(_linkSource, "GetDescription", _linkTextBox.Text))
            Catch ex As Exception
                'ignore
            End Try
        End If
    End Sub

    Private Sub _linkTextBox_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles _linkTextBox.VisibleChanged
        ' Hiding the text box hides the button and both labels too, keeping the group consistent.
        Me.Visible = _linkTextBox.Visible
        If Not _linkLabel Is Nothing Then _linkLabel.Visible = _linkTextBox.Visible
        If Not _descriptionLabel Is Nothing Then _descriptionLabel.Visible = _linkTextBox.Visible
    End Sub
#End Region ' Event Handler 

    Private Sub TreeLink_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.TabStop = False
        Link.TabStop = False
        Link.Values.Image = velvatix.Helper.SatResourceProxy.ResImg("miniLookup")

        ' Without a text box, only the tab stops and image are set, and the control keeps its
        ' designer size and place.
        If LinkTextBox Is Nothing Then Exit Sub
        Me.Size = New Size(22, 22)
        ' For example, a box at (100, 50) with width 120 puts the 22×22 button at (220, 50), flush
        ' against its right edge.
        Me.Location = New Point(_linkTextBox.Location.X + _linkTextBox.Width, _linkTextBox.Location.Y)
    End Sub


End Class
