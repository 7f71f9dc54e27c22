' Extension methods switch WinForms, Krypton and Janus GridEX data-entry controls between an
' editable look and a read-only look, and walk whole control trees to apply those looks. Per-type
' SetToReadOnly and SetToEditable overloads set tab stops, read-only or enabled flags and colours.
' ToEditMode and ReadOnlyMode recurse through forms, navigator pages, tab pages and containers,
' casting each child so the overload for its type runs. KeyEntryMode and DataEntryMode choose by
' container name, handing containers whose name contains "key" to ToEditMode or ReadOnlyMode
' respectively. MyKryptonTextBoxes gathers a tree's KryptonTextBoxes through the private Scan
' walk, and no state is kept between calls.
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Navigator
Imports System.Runtime.CompilerServices
Imports Janus.Windows.GridEX

Public Module ControlExtensions

#Region "Utility Data Entry Control Methods"
    ''' <summary>
    ''' Both the wrapper and its inner TextBox become read-only and leave the tab order.
    ''' AlwaysActive keeps the control drawn in its active state, so the cleared active border and
    ''' light grey background are what mark it as not editable.
    ''' </summary>
    <Extension()> _
    Public Sub SetToReadOnly(ByVal ctrl As KryptonTextBox)
        With ctrl
            .TextBox.[ReadOnly] = True
            .TextBox.TabStop = False
            .[ReadOnly] = True
            .TabStop = False
            .AlwaysActive = True
            ' Nothing assigns an empty Color, which leaves the active border colour to the
            ' inherited palette value.
            .StateActive.Border.Color1 = Nothing
            .StateCommon.Back.Color1 = Color.LightGray
        End With
    End Sub
    ''' <summary>
    ''' Reverses SetToReadOnly on the inner TextBox and shows an orange-red border while the box is
    ''' active. Enabled is forced on so that a box disabled elsewhere becomes usable again.
    ''' </summary>
    <Extension()> _
    Public Sub SetToEditable(ByVal ctrl As KryptonTextBox)
        With ctrl
            .TextBox.ReadOnly = False
            .TextBox.TabStop = True
            .TabStop = True
            .StateActive.Border.Color1 = Color.OrangeRed
            .StateCommon.Back.Color1 = Nothing
            .AlwaysActive = False
            .Enabled = True
        End With
    End Sub
    ''' <summary>
    ''' Only widens the common border to 2; whether the box can be edited is left unchanged.
    ''' </summary>
    <Extension()> _
    Public Sub SetToKeyBox(ByVal ctrl As KryptonTextBox)
        With ctrl
            .StateCommon.Border.Width = 2
        End With
    End Sub
    ''' <summary>
    ''' Only the inner ComboBox is disabled, so the wrapper itself stays enabled; SetToEditable
    ''' re-enables it and clears the grey background.
    ''' </summary>
    <Extension()> _
    Public Sub SetToReadOnly(ByVal ctrl As KryptonComboBox)
        With ctrl
            .TabStop = False
            .ComboBox.Enabled = False
            .StateCommon.ComboBox.Back.Color1 = Color.LightGray
        End With
    End Sub
    <Extension()> _
    Public Sub SetToEditable(ByVal ctrl As KryptonComboBox)
        With ctrl
            .TabStop = True
            .ComboBox.Enabled = True
            .StateActive.ComboBox.Border.Color1 = Color.OrangeRed
            .StateCommon.ComboBox.Back.Color1 = Nothing
            .AlwaysActive = False
        End With
    End Sub
    <Extension()> _
    Public Sub SetToReadOnly(ByVal ctrl As TextBox)
        With ctrl
            .TabStop = False
            .ReadOnly = True
        End With
    End Sub
    ''' <summary>
    ''' Also forces Enabled on, which SetToReadOnly never turns off.
    ''' </summary>
    <Extension()> _
    Public Sub SetToEditable(ByVal ctrl As TextBox)
        With ctrl
            .TabStop = True
            .ReadOnly = False
            .Enabled = True
        End With
    End Sub
    ''' <summary>
    ''' Blocks cell edits as well as the new-row line and row deletion.
    ''' </summary>
    <Extension()> _
    Public Sub SetToReadOnly(ByVal ctrl As DataGridView)
        With ctrl
            .ReadOnly = True
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
        End With
    End Sub
    <Extension()> _
    Public Sub SetToEditable(ByVal ctrl As DataGridView)
        With ctrl
            .ReadOnly = False
            .AllowUserToAddRows = True
            .AllowUserToDeleteRows = True

        End With
    End Sub
    ''' <summary>
    ''' Janus flags take InheritableBoolean values rather than Boolean.
    ''' </summary>
    <Extension()> _
    Public Sub SetToReadOnly(ByVal ctrl As GridEX)
        With ctrl
            .AllowAddNew = InheritableBoolean.False
            .AllowEdit = InheritableBoolean.False
            .AllowDelete = InheritableBoolean.False
        End With
    End Sub
    <Extension()> _
    Public Sub SetToEditable(ByVal ctrl As GridEX)
        With ctrl
            .AllowEdit = InheritableBoolean.True
            .AllowDelete = InheritableBoolean.True
        End With
    End Sub
    ''' <summary>
    ''' Fallback for controls without a closer overload. Labels stay enabled so their text is not
    ''' drawn greyed, and any other control is disabled, which in WinForms also disables its
    ''' children.
    ''' </summary>
    <Extension()> _
    Public Sub SetToReadOnly(ByVal ctrl As Control)
        With ctrl
            .TabStop = False
            If TypeOf ctrl Is KryptonLabel OrElse TypeOf ctrl Is System.Windows.Forms.Label Then
            Else
                .Enabled = False
            End If

        End With
    End Sub
    <Extension()> _
    Public Sub SetToEditable(ByVal ctrl As Control)
        With ctrl
            .TabStop = True
            .Enabled = True
        End With
    End Sub

#End Region

#Region "Utility Full Page Entry routines"
    ''' <summary>
    ''' Labels only leave the tab order. Data controls become editable unless their direct parent's
    ''' name contains the lowercase text "readonly". The check is case-sensitive and looks one level
    ''' up only. A box in "pnlreadonlyTotals" goes read-only, while one in "pnlReadOnly", or in a
    ''' panel nested inside a readonly panel, becomes editable.
    ''' </summary>
    <Extension()> _
    Public Sub ToEditMode(ByVal topControl As Control)

        If topControl Is Nothing Then Return
        ' Enabling before the type test means each container is enabled before its children are
        ' visited, since a disabled parent would keep its children unusable.
        topControl.Enabled = True

        If TypeOf topControl Is Form OrElse TypeOf topControl Is KryptonForm Then

            topControl.TabStop = True
            For Each obja As Object In topControl.Controls
                ToEditMode(DirectCast(obja, Control))
            Next
        ElseIf TypeOf topControl Is KryptonNavigator Then
            'For Rich Pages Only
            topControl.TabStop = True
            For Each Page As KryptonPage In DirectCast(topControl, KryptonNavigator).Pages
                ToEditMode(Page)

            Next
        ElseIf TypeOf topControl Is TabControl Then
            topControl.TabStop = True
            ' A TabPage is a Panel, so each page takes the container branch below and recurses
            ' into its own controls.
            For Each Page As Object In DirectCast(topControl, TabControl).TabPages
                ToEditMode(DirectCast(Page, TabPage))
            Next
        ElseIf TypeOf topControl Is KryptonLinkLabel Then
            DirectCast(topControl, KryptonLinkLabel).TabStop = False

        ElseIf TypeOf topControl Is KryptonLabel Then
            DirectCast(topControl, KryptonLabel).TabStop = False

        ElseIf TypeOf topControl Is KryptonTextBox Then
            If topControl.Parent IsNot Nothing AndAlso topControl.Parent.Name.Contains("readonly") Then
                ' Extension methods bind to the static type, so the DirectCast is what selects the
                ' KryptonTextBox overload; without it the Control overload would run.
                DirectCast(topControl, KryptonTextBox).SetToReadOnly()
            Else
                DirectCast(topControl, KryptonTextBox).SetToEditable()
            End If

        ElseIf TypeOf topControl Is TextBox Then
            If topControl.Parent IsNot Nothing AndAlso topControl.Parent.Name.Contains("readonly") Then
                DirectCast(topControl, TextBox).SetToReadOnly()
            Else
                DirectCast(topControl, TextBox).SetToEditable()
            End If
        ElseIf TypeOf topControl Is KryptonComboBox Then
            If topControl.Parent IsNot Nothing AndAlso topControl.Parent.Name.Contains("readonly") Then
                DirectCast(topControl, KryptonComboBox).SetToReadOnly()
            Else
                DirectCast(topControl, KryptonComboBox).SetToEditable()
            End If
        ElseIf TypeOf topControl Is DataGridView Then
            If topControl.Parent IsNot Nothing AndAlso topControl.Parent.Name.Contains("readonly") Then
                DirectCast(topControl, DataGridView).SetToReadOnly()
            Else
                DirectCast(topControl, DataGridView).SetToEditable()
            End If

        ElseIf TypeOf topControl Is GridEX Then
            If topControl.Parent IsNot Nothing AndAlso topControl.Parent.Name.Contains("readonly") Then
                DirectCast(topControl, GridEX).SetToReadOnly()
            Else
                DirectCast(topControl, GridEX).SetToEditable()
            End If

        ElseIf TypeOf topControl Is Panel OrElse TypeOf topControl Is VisualControlContainment OrElse _
                TypeOf topControl Is ContainerControl OrElse TypeOf topControl Is TabControl OrElse _
                TypeOf topControl Is Splitter OrElse TypeOf topControl Is GroupBox Then

            ' The container itself leaves the tab order, and each child is then handled by its own
            ' type.
            topControl.TabStop = False
            For Each obja As Object In topControl.Controls
                ToEditMode(DirectCast(obja, Control))
            Next
        Else
            ' Controls such as checkboxes or buttons get the Control overloads under the same
            ' parent-name rule.
            If topControl.Parent IsNot Nothing AndAlso topControl.Parent.Name.Contains("readonly") Then
                topControl.SetToReadOnly()
            Else
                topControl.SetToEditable()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Sets all data entry controls under the given control to read-only
    ''' </summary>
    ''' <param name="topControl">Form, container or control to set read-only</param>
    <Extension()> _
    Public Sub ReadOnlyMode(ByVal topControl As Control)
        ' Unlike ToEditMode, no parent name is checked and Enabled is never switched on, so every
        ' data control under topControl ends up read-only. TabStop is cleared first, and only
        ' forms, navigators and tab controls get it back.
        If topControl Is Nothing Then Return
        topControl.TabStop = False
        If TypeOf topControl Is Form OrElse TypeOf topControl Is KryptonForm Then
            topControl.TabStop = True
            For Each obja As Object In topControl.Controls
                ReadOnlyMode(DirectCast(obja, Control))
            Next
        ElseIf TypeOf topControl Is KryptonNavigator Then
            'For Rich Pages Only
            topControl.TabStop = True
            For Each Page As KryptonPage In DirectCast(topControl, KryptonNavigator).Pages
                ReadOnlyMode(Page)
            Next
        ElseIf TypeOf topControl Is TabControl Then
            topControl.TabStop = True
            For Each Page As Object In DirectCast(topControl, TabControl).TabPages
                ReadOnlyMode(DirectCast(Page, TabPage))
            Next


        Else

            If TypeOf topControl Is KryptonTextBox Then
                DirectCast(topControl, KryptonTextBox).SetToReadOnly()
            ElseIf TypeOf topControl Is TextBox Then
                DirectCast(topControl, TextBox).SetToReadOnly()
            ElseIf TypeOf topControl Is KryptonComboBox Then
                DirectCast(topControl, KryptonComboBox).SetToReadOnly()
            ElseIf TypeOf topControl Is DataGridView Then
                DirectCast(topControl, DataGridView).SetToReadOnly()
            ElseIf TypeOf topControl Is GridEX Then
                DirectCast(topControl, GridEX).SetToReadOnly()

            ElseIf TypeOf topControl Is Panel OrElse TypeOf topControl Is VisualControlContainment OrElse _
                TypeOf topControl Is ContainerControl OrElse TypeOf topControl Is TabControl OrElse _
                TypeOf topControl Is Splitter OrElse TypeOf topControl Is GroupBox Then

                topControl.TabStop = False
                For Each obja As Object In topControl.Controls
                    ReadOnlyMode(DirectCast(obja, Control))
                Next

            Else
                ' Labels reach here, stay enabled and lose their tab stop; other leaf controls
                ' such as buttons are disabled.
                topControl.SetToReadOnly()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Puts the containers whose name contains "key" into edit mode, so key entry boxes can be filled in
    ''' </summary>
    ''' <param name="topControl">Form or container to scan</param>
    <Extension()> _
    Public Sub KeyEntryMode(ByVal topControl As Control)

        ' Only navigators and containers are examined, so controls outside a "key" container keep
        ' whatever earlier calls set. The search stops at the first container whose name contains
        ' "key" (case-sensitive), and that whole subtree goes through ToEditMode, where a
        ' "readonly" parent still wins. Example: on a form with panels "keyArea" and "details",
        ' the boxes in keyArea become editable and nothing under details changes.
        If TypeOf topControl Is KryptonNavigator Then
            'For Rich Pages Only
            For Each Page As KryptonPage In DirectCast(topControl, KryptonNavigator).Pages
                KeyEntryMode(Page)
            Next
        ElseIf TypeOf topControl Is Panel OrElse TypeOf topControl Is VisualControlContainment OrElse _
               TypeOf topControl Is ContainerControl OrElse TypeOf topControl Is TabControl OrElse _
               TypeOf topControl Is Splitter OrElse TypeOf topControl Is GroupBox Then

            If topControl.Name.Contains("key") Then
                topControl.Enabled = True
                topControl.ToEditMode()
            Else
                For Each obja As Object In topControl.Controls
                    KeyEntryMode(DirectCast(obja, Control))
                Next
            End If
        End If
    End Sub
    ''' <summary>
    ''' Counterpart of KeyEntryMode: a container named with "key" goes read-only and grids are
    ''' edited without descending. Any other control goes to ToEditMode. There is no Extension
    ''' attribute, so it is called as DataEntryMode(control). A Form is a ContainerControl, so
    ''' passing a form recurses into its children rather than using ToEditMode's form branch.
    ''' </summary>
    Public Sub DataEntryMode(ByVal topControl As Control)
        If TypeOf topControl Is GridEX OrElse TypeOf topControl Is DataGridView Then
            topControl.ToEditMode()
        ElseIf TypeOf topControl Is Panel OrElse TypeOf topControl Is VisualControlContainment OrElse _
                TypeOf topControl Is ContainerControl OrElse TypeOf topControl Is TabControl OrElse _
                TypeOf topControl Is Splitter OrElse TypeOf topControl Is GroupBox Then

            If topControl.Name.Contains("key") Then
                topControl.ReadOnlyMode()
            Else
                For Each obja As Control In topControl.Controls
                    DataEntryMode(obja)
                Next
            End If
        Else
            ' Leaf controls arrive here one at a time, so ToEditMode's readonly-parent rule
            ' decides each of them.
            topControl.ToEditMode()
        End If

    End Sub
#End Region

#Region "useful routines"
    ''' <summary>
    ''' Extension method to build a generic list of all TextBoxes
    ''' </summary>
    ''' <param name="pControl">Control whose children are scanned</param>
    ''' <returns>The KryptonTextBoxes found</returns>
    <System.Runtime.CompilerServices.Extension()> _
    Public Function MyKryptonTextBoxes(ByVal pControl As Control) As Generic.List(Of KryptonTextBox)
        ' A new list is built per call and filled depth-first in Controls order. The starting
        ' control is itself included when it is a KryptonTextBox, and Nothing yields an empty
        ' list.
        Dim Clist As New Generic.List(Of KryptonTextBox)
        Scan(pControl, Clist)
        Return Clist
    End Function
    Private Sub Scan(ByVal ctr As Control, ByRef list As Generic.List(Of KryptonTextBox))
        If ctr Is Nothing Then Exit Sub
        ' Matched boxes are not descended into, so the inner TextBox of a KryptonTextBox is never
        ' visited.
        If TypeOf ctr Is KryptonTextBox Then
            list.Add(DirectCast(ctr, KryptonTextBox))
        ElseIf TypeOf ctr Is KryptonLabel OrElse TypeOf ctr Is KryptonLinkLabel OrElse TypeOf ctr Is Label OrElse _
               TypeOf ctr Is KryptonListBox Then

        ElseIf TypeOf ctr Is GridEX OrElse TypeOf ctr Is KryptonDataGridView OrElse TypeOf ctr Is KryptonCheckBox _
           OrElse TypeOf ctr Is CheckBox OrElse TypeOf ctr Is KryptonHeader OrElse TypeOf ctr Is KryptonComboBox _
           OrElse TypeOf ctr Is CheckBox Then

            ' do not scan so deep
            Return

        Else
            ' Panels, forms, group boxes and other controls not matched above are searched through
            ' their children. Labels and list boxes fall through the empty branch and are neither
            ' added nor searched. Grids, checkboxes, headers and combo boxes return without being
            ' searched.
            If Not ctr.Controls Is Nothing Then
                For Each obj As Object In ctr.Controls
                    Scan(DirectCast(obj, Control), list)

                Next

            End If
        End If
    End Sub
#End Region

End Module
