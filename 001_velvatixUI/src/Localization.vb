' Walks a control tree and replaces the visible text, images and icons of menus, toolbars, labels,
' buttons, headers, forms, tab pages and grid columns with resources fetched through
' SatResourceProxy. Each element's name, usually with a type prefix stripped, is the lookup key.
' Localize is the entry point for controls and recurses depth-first through child controls. It
' hands tool strips, grids and UIPart panels to dedicated helpers, while menu and context strips
' go through the public LocalizeMenuStrip overloads. Text boxes only receive a font from the
' shared context, and their children are not visited.
Imports System.Windows.Forms
Imports ComponentFactory.Krypton.Toolkit
Imports ComponentFactory.Krypton.Navigator
Imports Janus.Windows.GridEX
Imports System.Text.RegularExpressions
Imports velvatix.Helper

''' <summary>
''' Localisation of form or user control elements
''' </summary>
''' <remarks></remarks>
Public Module Localization
    ' Prefix regular expression 'tab','txt','lb','mn','lnk','rad','btn'
    Private Const PrefixPattern As String = "^bts|^btn|^lb|^txt|^lnk|^mnu|^mn|^lab|^rad|^tab|^mod"

    ''' <summary>
    ''' Strips at most one leading prefix, case-sensitively, because every alternative is anchored
    ''' at the start of the string: "btnSave" becomes "Save", "mnuFile" becomes "File" because
    ''' "^mnu" is tried before "^mn", and "BtnSave" or "Save" are returned unchanged.
    ''' </summary>
    Private Function RemovePrefix(ByVal name As String) As String
        Return Regex.Replace(name, PrefixPattern, String.Empty)
    End Function

    ''' <summary>
    ''' Menu localization method
    ''' </summary>
    ''' <param name="strip"></param>
    ''' <remarks></remarks>
    Public Sub LocalizeMenuStrip(ByVal strip As MenuStrip)
        ' Only top-level items are handled here; submenus are reached through the recursion in
        ' LocalizeMenuItem.
        For Each itm As ToolStripItem In strip.Items
            LocalizeMenuItem(itm)
        Next
    End Sub

    Public Sub LocalizeMenuStrip(ByVal strip As ContextMenuStrip)
        For Each itm As ToolStripItem In strip.Items
            LocalizeMenuItem(itm)
        Next
    End Sub

    ''' <summary>
    ''' Method for menu item
    ''' </summary>
    ''' <param name="itm"></param>
    ''' <remarks></remarks>
    Private Sub LocalizeMenuItem(ByVal itm As ToolStripItem)
        ' Items whose AccessibleRole is None are skipped together with their whole drop-down
        ' subtree.
        If itm.AccessibleRole = AccessibleRole.None Then Exit Sub

        ' in case if we have a ToolStripButton or ToolStripMenuItem
        If TypeOf itm Is ToolStripButton Or TypeOf itm Is ToolStripMenuItem Then
            ' The text key is the full item name, while the image key has the prefix stripped. The
            ' image is only replaced when the item already has one, so items without icons stay
            ' text-only.
            itm.Text = SatResourceProxy.ResStr(itm.Name)
            If Not itm.Image Is Nothing Then
                itm.Image = SatResourceProxy.ResImg(RemovePrefix(itm.Name))
            End If
        End If

        ' in case if we have a ToolStripMenuItem
        If TypeOf itm Is ToolStripMenuItem Then
            If Not CType(itm, ToolStripMenuItem).DropDownItems Is Nothing Then
                ' Recurses so that nested submenus at any depth are localized by the same rules.
                For Each item As ToolStripItem In CType(itm, ToolStripMenuItem).DropDownItems
                    LocalizeMenuItem(item)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toolbar localization method
    ''' </summary>
    ''' <param name="strip"></param>
    ''' <remarks></remarks>
    Public Sub LocalizeToolStrip(ByVal strip As ToolStrip)
        For Each itm As ToolStripItem In strip.Items
            LocalizeToolItem(itm)
        Next
    End Sub

    Private Sub LocalizeToolItem(ByVal itm As ToolStripItem)
        ' Null items are ignored so a drop-down collection with gaps cannot stop the walk.
        If itm Is Nothing Then Exit Sub

        If TypeOf itm Is ToolStripButton Or TypeOf itm Is ToolStripMenuItem Then
            ' Unlike menu items, both the text key and the image key use the stripped name, and
            ' the image is always replaced; for example, "btnPrint" looks up "Print" for both.
            itm.Text = SatResourceProxy.ResStr(RemovePrefix(itm.Name))
            itm.Image = SatResourceProxy.ResImg(RemovePrefix(itm.Name))
        End If

        If TypeOf itm Is ToolStripDropDownButton Then
            ' Children of a drop-down button are localized with the same tool-item rules.
            If CType(itm, ToolStripDropDownButton).DropDownItems.Count > 0 Then
                For Each itm1 As ToolStripItem In CType(itm, ToolStripDropDownButton).DropDownItems
                    LocalizeToolItem(itm1)
                Next
            End If
        End If

    End Sub
    ''' <summary>
    ''' Localize Grid Ex
    ''' </summary>
    ''' <param name="GridEx1"></param>
    ''' <remarks></remarks>
    Private Sub LocalizeGridEx(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1.RootTable Is Nothing Then Exit Sub
        Dim s As String = String.Empty
        For Each _GridEXColumn As GridEXColumn In GridEx1.RootTable.Columns
            ' Columns whose key holds one of the listed letters followed by a digit, directly
            ' after "ANAL_", "ANAL", "Anal" or a non-alphanumeric character, keep their existing
            ' caption. For example, "ANAL_T1" and "Sales_A1" match and are skipped, while
            ' "txtName" gives no match, so its caption becomes ResStr("Name").
            s = Regex.Match(_GridEXColumn.Key, "(?<=ANAL_)[A,T,M,I,C,Q,F,D][0-9]|(?<=ANAL)[A,T,M,I,C,Q,F,D][0-9]|(?<=[^A-Za-z0-9])[A,T,M,I,C,Q,F,D][0-9]|(?<=Anal)[A,T,M,I,C,Q,F,D][0-9]").ToString
            If String.IsNullOrEmpty(s) Then
                _GridEXColumn.Caption = SatResourceProxy.ResStr(RemovePrefix(_GridEXColumn.Key))
            End If
        Next
        ' Each built-in grid text is used as its own lookup key, so its current value, not the
        ' enum member name, decides which resource replaces it.
        For Each item As Integer In [Enum].GetValues(GetType(Janus.Windows.GridEX.GridEXBuiltInText))
            GridEx1.BuiltInTexts.Item(CType(item, Janus.Windows.GridEX.GridEXBuiltInText)) = SatResourceProxy.ResStr(GridEx1.BuiltInTexts.Item(CType(item, Janus.Windows.GridEX.GridEXBuiltInText)))
        Next
    End Sub
    ''' <summary>
    ''' Localize kryprtonegrid
    ''' </summary>
    ''' <param name="KryptonDataGrid"></param>
    ''' <remarks></remarks>
    Private Sub LocalizeKryptonGrid(ByRef KryptonDataGrid As KryptonDataGridView)
        ' A grid without columns has nothing to relabel.
        If KryptonDataGrid.Columns.Count = 0 Then Exit Sub
        Dim s As String = String.Empty
        For Each _DataGridViewColumn As System.Windows.Forms.DataGridViewColumn In KryptonDataGrid.Columns
            ' Applies the same column filter as the GridEX helper, but to DataPropertyName, which
            ' is also the lookup key; only header texts change here.
            s = Regex.Match(_DataGridViewColumn.DataPropertyName, "(?<=ANAL_)[A,T,M,I,C,Q,F,D][0-9]|(?<=ANAL)[A,T,M,I,C,Q,F,D][0-9]|(?<=[^A-Za-z0-9])[A,T,M,I,C,Q,F,D][0-9]|(?<=Anal)[A,T,M,I,C,Q,F,D][0-9]").ToString
            If String.IsNullOrEmpty(s) Then
                _DataGridViewColumn.HeaderText = SatResourceProxy.ResStr(RemovePrefix(_DataGridViewColumn.DataPropertyName))
            End If
        Next
    End Sub
    ''' <summary>
    ''' Localize part
    ''' </summary>
    ''' <param name="_Part"></param>
    ''' <remarks></remarks>
    Private Sub LocalizeUIPart(ByRef _Part As System.Windows.Forms.Control)
        If _Part Is Nothing Then Exit Sub
        If Not TypeOf _Part Is UIPart Then Exit Sub
        Dim _ActualUIPart As UIPart = CType(_Part, UIPart)
        ' Only the part's panel is localized, and recursion into the part's children happens
        ' through that panel. MakeUpHeaders runs afterwards, once the panel's controls hold their
        ' localized values.
        Dim _PartPanel As Control = _ActualUIPart.Part.Panel
        Localize(_PartPanel)
        _ActualUIPart.MakeUpHeaders()
    End Sub
    ''' <summary>
    ''' Localization procedure for any user control
    ''' </summary>
    ''' <param name="ctr"></param>
    ''' <remarks></remarks>
    Public Sub Localize(ByRef ctr As System.Windows.Forms.Control)
        ' This branch ends after LocalizeUIPart and does not visit ctr.Controls directly.
        If TypeOf ctr Is UIPart Then
            Dim cpart As Control = CType(ctr, UIPart)
            LocalizeUIPart(cpart)
        Else
            ' common controls localization
            Try
                ' Text boxes and Krypton text boxes only get styling and exit here, so neither
                ' their text nor any of their child controls are localized.
                If TypeOf ctr Is TextBox Then
                    ctr.Font = Helper.Context.velvatixContext.Font_Textbox
                    Exit Sub
                End If
                If TypeOf ctr Is KryptonTextBox Then
                    Dim t As KryptonTextBox = CType(ctr, KryptonTextBox)
                    t.StateCommon.Content.Font = Helper.Context.velvatixContext.Font_Textbox
                    t.StateActive.Border.Color1 = Drawing.Color.OrangeRed
                    t.AlwaysActive = False
                    t = Nothing
                    Exit Sub
                End If
            Catch ex As Exception
            End Try

            ' Labels and tab pages use the unstripped name as the key, whereas the Krypton
            ' controls below strip the prefix first. So "lbTitle" is looked up as "lbTitle" on a
            ' Label but as "Title" on a KryptonLabel.
            If TypeOf ctr Is System.Windows.Forms.Label Then
                ctr.Text = SatResourceProxy.ResStr(ctr.Name)
            ElseIf TypeOf ctr Is ComponentFactory.Krypton.Toolkit.KryptonLabel Then
                Dim klbl As KryptonLabel = CType(ctr, KryptonLabel)
                ' Krypton labels and link labels are only translated when UseMnemonic is true;
                ' otherwise their existing text is kept.
                If klbl.UseMnemonic Then klbl.Values.Text = SatResourceProxy.ResStr(RemovePrefix(klbl.Name))
            ElseIf TypeOf ctr Is ComponentFactory.Krypton.Toolkit.KryptonLinkLabel Then
                Dim klnklbl As KryptonLinkLabel = CType(ctr, KryptonLinkLabel)
                If klnklbl.UseMnemonic Then klnklbl.Values.Text = SatResourceProxy.ResStr(RemovePrefix(klnklbl.Name))
            ElseIf TypeOf ctr Is ComponentFactory.Krypton.Toolkit.KryptonButton Then
                Dim kbtn As KryptonButton = CType(ctr, KryptonButton)
                kbtn.Text = SatResourceProxy.ResStr(RemovePrefix(kbtn.Name))
            ElseIf TypeOf ctr Is ComponentFactory.Krypton.Toolkit.KryptonHeaderGroup Then
                Dim khdrgrp As KryptonHeaderGroup = CType(ctr, KryptonHeaderGroup)
                khdrgrp.ValuesPrimary.Heading = SatResourceProxy.ResStr(RemovePrefix(khdrgrp.Name))
                khdrgrp.ValuesPrimary.Image = SatResourceProxy.ResImg(RemovePrefix(khdrgrp.Name))
            ElseIf TypeOf ctr Is ComponentFactory.Krypton.Toolkit.KryptonHeader Then
                Dim khdr As KryptonHeader = CType(ctr, KryptonHeader)
                khdr.Values.Heading = SatResourceProxy.ResStr(RemovePrefix(khdr.Name))
                khdr.Values.Image = SatResourceProxy.ResImg(RemovePrefix(khdr.Name))
            ElseIf TypeOf ctr Is ComponentFactory.Krypton.Toolkit.KryptonRadioButton Then
                Dim kbtn As KryptonRadioButton = CType(ctr, KryptonRadioButton)
                kbtn.Text = SatResourceProxy.ResStr(RemovePrefix(kbtn.Name))
            ElseIf TypeOf ctr Is ComponentFactory.Krypton.Toolkit.KryptonForm Then
                Dim kfrm As KryptonForm = CType(ctr, KryptonForm)
                kfrm.Text = SatResourceProxy.ResStr(RemovePrefix(kfrm.Name))
                kfrm.Icon = SatResourceProxy.ResIco(RemovePrefix(kfrm.Name))
            ElseIf TypeOf ctr Is ComponentFactory.Krypton.Navigator.KryptonPage Then
                Dim kpage As KryptonPage = CType(ctr, KryptonPage)
                kpage.Text = SatResourceProxy.ResStr(RemovePrefix(kpage.Name))
            ElseIf TypeOf ctr Is System.Windows.Forms.TabControl Then
                Dim tabCntrl As TabControl = CType(ctr, TabControl)
                For Each tpage As TabPage In tabCntrl.TabPages
                    tpage.Text = SatResourceProxy.ResStr(tpage.Name)
                Next
            ElseIf TypeOf ctr Is ToolStrip Then
                ' MenuStrip derives from ToolStrip, so a menu strip reached through this recursion
                ' is handled by LocalizeToolStrip, not LocalizeMenuStrip.
                LocalizeToolStrip(CType(ctr, ToolStrip))
            ElseIf TypeOf ctr Is Janus.Windows.GridEX.GridEX Then
                Dim ggrid As Janus.Windows.GridEX.GridEX = CType(ctr, Janus.Windows.GridEX.GridEX)
                LocalizeGridEx(ggrid)
            ElseIf TypeOf ctr Is ComponentFactory.Krypton.Toolkit.KryptonDataGridView Then
                Dim gKgrid As KryptonDataGridView = CType(ctr, KryptonDataGridView)
                LocalizeKryptonGrid(gKgrid)
            End If

            ' Every control that reaches this point, whether or not its type matched above, has
            ' its children localized depth-first. This is how controls inside panels, tab pages
            ' and forms are covered.
            If ctr.Controls.Count > 0 Then
                For Each contrl As Control In ctr.Controls
                    Localize(contrl)
                Next
            End If
        End If

    End Sub

End Module
