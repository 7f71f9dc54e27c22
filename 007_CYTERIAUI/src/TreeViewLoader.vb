' Fills a TreeView with the selection fields for a root code, grouping them by tree code. doLoad
' is the only entry point. It makes a loader and fetches the field list, then relabels and filters
' that list in DecorateSelectionList. It then builds nodes recursively with insert under a
' temporary ROOT node before moving them onto the tree. Each node's Tag holds its field, and the
' tree's Tag records the root code afterwards.
#Region " Imports "

Imports System.Windows.Forms
Imports velvatix.Helper

#End Region ' Imports

Public Class TreeViewLoader
    Private WithEvents _tree As TreeView = Nothing
    Private _rootCode As String = String.Empty

    ''' <summary>
    ''' Private, so instances exist only inside doLoad.
    ''' </summary>
    Private Sub New(ByRef atree As TreeView, ByVal RootCode As String)
        _tree = atree
        _rootCode = RootCode
    End Sub

    Private Sub loadtreeview()
        'the problem is when calling DECORATE method, the rootCode is not passed
        Try
            _tree.Nodes.Clear()
        Catch ex As Exception
            'ignore
        End Try
        Dim fieldlist As List(Of velvatix.BO.SQLBuilder.Field) _
            = velvatix.BO.SQLBuilder.SelectionList.GetSelectionList(_rootCode)

        fieldlist = DecorateSelectionList(fieldlist)
        ' An empty list leaves the tree cleared, with no nodes.
        If fieldlist.Count = 0 Then
            Exit Sub
        End If

        Dim treenode, paretnode As TreeNode
        ' Nodes are built under a detached ROOT node so insert can check existing keys the same
        ' way at the top level.
        paretnode = New TreeNode
        paretnode.Text = "ROOT"
        paretnode.Name = "ROOT"
        For Each nd As velvatix.BO.SQLBuilder.Field In fieldlist
            treenode = New TreeNode()
            treenode.Name = nd.MyCode
            treenode.Text = nd.Description
            treenode.Tag = nd   'the description may change
            ' insert starts from the field's MyChild() rather than from the field itself.
            insert(nd.MyChild(), paretnode)
        Next
        For Each tn As TreeNode In paretnode.Nodes
            _tree.Nodes.Add(tn)
        Next
    End Sub

    Private Function DecorateSelectionList(ByVal list As List(Of velvatix.BO.SQLBuilder.Field)) As List(Of velvatix.BO.SQLBuilder.Field)
        'for NOD info list
        Dim result As List(Of velvatix.BO.SQLBuilder.Field) = list
        Dim tobeRemoved As System.ComponentModel.BindingList(Of velvatix.BO.SQLBuilder.Field) = New System.ComponentModel.BindingList(Of velvatix.BO.SQLBuilder.Field)
        Dim analcode, analInvoke As String
        analcode = String.Empty
        analInvoke = String.Empty
        For Each F As velvatix.BO.SQLBuilder.Field In list
            ' The pattern takes a listed letter plus a digit that follows ANAL_, ANAL, Anal or a
            ' non-alphanumeric character; for example, Code "ANAL_T3" gives analcode "T3". No
            ' match gives an empty string.
            analcode = System.Text.RegularExpressions.Regex.Match(F.Code, "(?<=ANAL_)[A,T,M,I,C,Q,F,S][0-9]" _
                                       & "|(?<=ANAL)[A,T,M,I,C,Q,F,S][0-9]" _
                                       & "|(?<=[^A-Za-z0-9])[A,T,M,I,C,Q,F,S][0-9]" _
                                       & "|(?<=Anal)[A,T,M,I,C,Q,F,S][0-9]").ToString
            analInvoke = System.Text.RegularExpressions.Regex.Match(F.MyCode, "(?<=ANAL_)[A,T,M,I,C,Q,F,S][0-9]" _
                                       & "|(?<=ANAL)[A,T,M,I,C,Q,F,S][0-9]" _
                                       & "|(?<=[^A-Za-z0-9])[A,T,M,I,C,Q,F,S][0-9]" _
                                       & "|(?<=Anal)[A,T,M,I,C,Q,F,S][0-9]").ToString

            ' A field with such a code gets the NDInfoList description when analInvoke is known,
            ' and is queued for removal when analcode is unknown; any other field takes a resource
            ' string keyed by MyCode.
            If Not String.IsNullOrEmpty(analcode) Then
                If BO.LA.NDInfoList.ContainsCode(analInvoke) Then
                    F.DecorateDescriptn(CYTERIA.BO.LA.NDInfoList.GetDescription(analcode))
                End If
                If Not BO.LA.NDInfoList.ContainsCode(analcode) Then tobeRemoved.Add(F)
            Else
                'decorate by infoCode
                F.DecorateDescriptn(velvatix.Helper.SatResourceProxy.ResStr(F.MyCode))
            End If
        Next
        'remove all the ND fields
        For Each btr As velvatix.BO.SQLBuilder.Field In tobeRemoved
            ' Removal happens after the loop because removing items inside a For Each over the
            ' same list would break its enumeration.
            result.Remove(btr)
        Next
        Return result
    End Function

    Private Sub insert(ByVal _field As velvatix.BO.SQLBuilder.Field, _
                       ByVal _treeNode As TreeNode)
        ' A field with a child becomes a group node named by TreeCode.Root. An existing group with
        ' that key is reused, so fields sharing a root merge under one node.
        If _field.HasChild Then
            'insert only when the treenode node doesn't exist before
            If _treeNode.Nodes.ContainsKey(_field.TreeCode.Root) Then
                'the node already exist
                insert(_field.MyChild(), _treeNode.Nodes(_field.TreeCode.Root))
            Else
                Dim tn As New TreeNode()
                tn.Name = _field.TreeCode.Root
                tn.Text = _field.Description
                tn.Tag = _field
                _treeNode.Nodes.Add(tn)
                insert(_field.MyChild(), tn)
            End If
        Else
            ' Leaves are named by MyCode and are added without any duplicate check.
            Dim tn As New TreeNode()
            tn.Name = _field.MyCode
            tn.Text = _field.Description
            tn.Tag = _field 'make the field properties available through tag
            _treeNode.Nodes.Add(tn)
        End If
    End Sub

    Public Shared Sub doLoad(ByRef tree As TreeView, ByVal rootCode As String)
        If tree Is Nothing Then Exit Sub
        '-----------------------------------------
        Dim structload As New TreeViewLoader(tree, rootCode)
        structload.loadtreeview()
        ' The root code is stored on the tree's Tag even when no nodes were added.
        tree.Tag = rootCode
        '-----------------------------------------
    End Sub


End Class
