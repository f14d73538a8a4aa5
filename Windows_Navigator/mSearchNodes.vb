Imports System.Windows.Forms.TreeView
Imports System.IO
Imports System.Drawing
Module mSearchNodes

    'Functions.
    Public Function ftnSearchNodes(ByVal stCommand As String, _
                               ByVal tnTreeNode As System.Windows.Forms.TreeNode, _
                               ByVal stPathToSearchFor As String, _
                               Optional ByVal stPathToAdd As String = "") As Boolean

        'Variables
        Dim shCurrentNode As Short
        Dim obCurrentNode As System.Windows.Forms.TreeNode
        Dim shAttributes As Integer
        'Array.
        Dim stCurrentNode() As String

        'Add a final slash to the UNC path.
        If Microsoft.VisualBasic.Strings.Right(stPathToSearchFor, 1) <> Trim("\") Then
            stPathToSearchFor = stPathToSearchFor & "\"
        End If

        'Go through all the child nodes of the tree node.
        For Each obCurrentNode In tnTreeNode.Nodes

            'Compare the path of the current node with the path searched for.
            If LCase(stPathToSearchFor) = ftnGetUNCExplorerPath(LCase(obCurrentNode.FullPath)) Then
                'Take the action depending of the command requested.
                Select Case stCommand
                    Case "EXPAND_NODE"
                        'Expand node.
                        obCurrentNode.Expand()
                        Exit For
                    Case "COLLAPSE_NODE"
                        'Collapse node.
                        obCurrentNode.Collapse()
                        Exit For
                    Case "MEDIA_INSERTED"

                        'Create the node.
                        With obCurrentNode
                            'Get the list of directories.
                            stCurrentNode = Directory.GetDirectories(stPathToSearchFor, "*.*")
                            ' An empty folder gives UBound -1, so the loop does not run.
                            For shCurrentNode = LBound(stCurrentNode) To UBound(stCurrentNode)

                                'Add to the UNC path.
                                .Nodes.Add(ftnCDInserted(stCurrentNode(shCurrentNode)))

                                'Get the current attributes of the node targeted.
                                shAttributes = GetFileAttributes(stCurrentNode(shCurrentNode))
                                If (shAttributes And FILE_ATTRIBUTE_DIRECTORY) = 0 Then
                                    ' Indexing by shCurrentNode assumes the node had no children
                                    ' before this loop.
                                    .Nodes(shCurrentNode).ForeColor = Color.LightSteelBlue
                                    .Nodes(shCurrentNode).ImageIndex = 8
                                    .Nodes(shCurrentNode).SelectedImageIndex = 10
                                Else
                                    'Get the index.
                                    .Nodes(shCurrentNode).ImageIndex = 7
                                    .Nodes(shCurrentNode).SelectedImageIndex = 9
                                End If
                            Next shCurrentNode
                            'Collapse the node.
                            .Collapse()
                        End With 'With obCurrentNode
                        Exit For
                    Case "MEDIA_REMOVED"
                        'Remove all the sub nodes of the current node.
                        With obCurrentNode
                            Dim obChildNode As System.Windows.Forms.TreeNode
                            For Each obChildNode In .Nodes
                                .FirstNode.Remove()
                            Next obChildNode
                        End With
                        Exit For
                    Case "DELETE_FOLDER"
                        'Delete BEFORE collapsing AND refreshing the node.
                        obCurrentNode.Remove()
                        ftnSearchNodes = True
                        Exit For
                    Case "CREATE_FOLDER"
                        'Add BEFORE collapsing AND refreshing the node.
                        If obCurrentNode.IsVisible Then
                            'Add to the UNC path.
                            obCurrentNode.Nodes.Add(stPathToAdd)
                            ftnSearchNodes = True
                            Exit For
                        End If 'If obCurrentNode.IsVisible Then
                    Case "RENAME_FOLDER"
                        'Rename BEFORE collapsing AND refreshing the node.
                        obCurrentNode.Text = stPathToAdd
                        ftnSearchNodes = True
                        Exit For
                End Select
            End If 'If LCase(stPathToSearchFor) = ftnGetUNCExplorerPath(LCase(obCurrentNode.FullPath)) Then

            'Call the recursive function to continue through the nodes.
            If ftnSearchNodes(stCommand, obCurrentNode, stPathToSearchFor, stPathToAdd) Then Return True
        Next obCurrentNode

    End Function
End Module
