' Builds a WinForms TreeView from XML read from a file or a string. Both entry points load an
' XmlDocument and pass it to LoadTreeDOM, which has AddNode recursively turn each element into a
' TreeNode under a temporary root and then adds that root's children to the tree. Element
' attributes supply each node's text, Name, Tag, colors and expansion state.
Imports System.Windows.Forms
Imports System.XML

Public Module Tree

    Private Const Xml_Attribute_Name As String = "description"
    Private Const Xml_Attribute_Tag As String = "tag"
    Private Const Xml_Attribute_Expand As String = "expand"
    Private Const Xml_Attribute_Cmd As String = "cmd"
    Private Const Xml_Attribute_ForeColor As String = "foreColor"
    Private Const Xml_Attribute_BackColor As String = "backColor"

    ''' <summary>
    ''' Existing nodes are not cleared here, so a loaded tree is appended after them.
    ''' </summary>
    Public Sub LoadTreeFile(ByRef Tree As TreeView, ByVal FileName As String)
        Dim dom As New Xml.XmlDocument
        ' With no resolver, loading does not fetch external DTDs or entities.
        dom.XmlResolver = Nothing
        dom.Load(FileName)
        LoadTreeDOM(Tree, dom)
    End Sub

    Public Sub LoadTreeXMLText(ByRef Tree As TreeView, ByVal XMLText As String)
        ' Null or empty text returns before clearing, so the current nodes stay.
        If String.IsNullOrEmpty(XMLText) Then Return
        Tree.Nodes.Clear()
        Dim dom As New Xml.XmlDocument
        dom.XmlResolver = Nothing
        dom.LoadXml(XMLText)
        LoadTreeDOM(Tree, dom)
    End Sub

    Private Sub LoadTreeDOM(ByRef tree As TreeView, ByVal dom As Xml.XmlDocument)

        ' The root element must carry both description and expand attributes; if either is
        ' missing, Attributes returns Nothing and reading Value throws.
        Dim RootName As String = dom.DocumentElement.Attributes(Xml_Attribute_Name).Value.Trim
        Dim NewNode As New TreeNode(RootName)
        ' AddNode puts exactly one child, the document element's node, under the temporary root,
        ' so that node and its subtree become the tree's top level.
        AddNode(dom.DocumentElement, NewNode)
        For Each N As TreeNode In NewNode.Nodes
            tree.Nodes.Add(N)
        Next

        If dom.DocumentElement.Attributes(Xml_Attribute_Expand).Value.Trim = "True" Then
            NewNode.Expand()
        Else
            NewNode.Collapse()
        End If

    End Sub

    Private Sub AddNode(ByRef _XmlNode As Xml.XmlNode, ByRef _TreeNode As TreeNode)
        Dim NewTreeNode As New TreeNode
        NewTreeNode.Text = ReadXMLAttribute(_XmlNode, Xml_Attribute_Name)
        NewTreeNode.Name = ReadXMLAttribute(_XmlNode, Xml_Attribute_Cmd)
        NewTreeNode.Tag = ReadXMLAttribute(_XmlNode, Xml_Attribute_Tag)

        ' An unparseable color makes FromHtml throw; the empty handler keeps the node with
        ' whatever colors were set before the failure.
        Try
            Dim foreColor As String = ReadXMLAttribute(_XmlNode, Xml_Attribute_ForeColor)
            If Not String.IsNullOrEmpty(foreColor) Then
                NewTreeNode.ForeColor = System.Drawing.ColorTranslator.FromHtml(foreColor)
            End If

            Dim backColor As String = ReadXMLAttribute(_XmlNode, Xml_Attribute_BackColor)
            If Not String.IsNullOrEmpty(backColor) Then
                NewTreeNode.BackColor = System.Drawing.ColorTranslator.FromHtml(backColor)
            End If

        Catch ex As Exception

        End Try

        _TreeNode.Nodes.Add(NewTreeNode)

        If _XmlNode.HasChildNodes Then
            For Each N As Xml.XmlNode In _XmlNode.ChildNodes
                If N.NodeType = Xml.XmlNodeType.Element Then AddNode(N, NewTreeNode)
            Next

            ' A missing expand attribute or "False" collapses the node; any other value, such as
            ' "yes", expands it. Nodes with no children skip this step.
            If ReadXMLAttribute(_XmlNode, Xml_Attribute_Expand) = "False" Or ReadXMLAttribute(_XmlNode, Xml_Attribute_Expand) = String.Empty Then
                NewTreeNode.Collapse()
            Else
                NewTreeNode.Expand()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the trimmed value, or an empty string for a null node, a node without attributes or
    ''' an absent attribute.
    ''' </summary>
    Private Function ReadXMLAttribute(ByVal XNode As Xml.XmlNode, ByVal attr As String) As String
        If XNode Is Nothing Then Return String.Empty
        If XNode.Attributes Is Nothing Then Return String.Empty
        If String.IsNullOrEmpty(attr) Then Return String.Empty
        Try
            If XNode.Attributes(attr) Is Nothing Then Return String.Empty
            Return XNode.Attributes(attr).Value.Trim
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

End Module
