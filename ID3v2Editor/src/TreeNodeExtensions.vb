''' <summary>
''' TreeNode extension methods used by the main window.
''' </summary>
Module TreeNodeExtensions

    ''' <summary>
    ''' The top node of the tree that holds the node: the node itself when it has no parent.
    ''' </summary>
    <Extension()> Public Function RootNode(ByVal _TreeNode As TreeNode) As TreeNode
        Dim _RootNode As TreeNode = _TreeNode
        While _RootNode.Parent IsNot Nothing
            _RootNode = _RootNode.Parent
        End While
        Return _RootNode
    End Function

End Module
