''' <summary>
''' Tree node contract with root and child checks, children as a list of T, and display and tooltip
''' text.
''' </summary>
Public Interface ITreeNode(Of T)
    ReadOnly Property IsRoot() As Boolean
    ReadOnly Property HasChildren() As Boolean
    Function MyChildren() As Generic.List(Of T)
    ReadOnly Property Text() As String
    ReadOnly Property ToolTips() As String
End Interface
