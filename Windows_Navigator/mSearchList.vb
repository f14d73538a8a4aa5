' Applies one edit to a list view. It walks the items and, at the first whose text equals the
' searched path ignoring case, deletes it, renames it to stPathToAdd, or appends a new item with
' image 7. No item matching, or a command other than the three, leaves the list unchanged.
Imports System.Windows.Forms.ListView

Module mSearchList

    'Functions.
    Public Function ftnSearchList(ByVal stCommand As String, _
                                    ByVal obFileList As System.Windows.Forms.ListView, _
                                    ByVal stPathToSearchFor As String, _
                                    Optional ByVal stPathToAdd As String = "")

        'Variables
        Dim shCurrSubItem As Short

        With obFileList
            'Loop through the list view items.
            For shCurrSubItem = 0 To .Items.Count - 1
                If LCase(.Items(shCurrSubItem).Text) = LCase(stPathToSearchFor) Then
                    Select Case stCommand

                        Case "DELETE_OBJECT"
                            'Delete the list view item.
                            .Items(shCurrSubItem).Remove()
                            ' Leaving at once is needed: the loop bound was fixed at the old
                            ' count, so going on after a removal would index past the end.
                            Exit For

                        Case "CREATE_OBJECT"
                            'Create the list view item.
                            Dim obAddedListItem As System.Windows.Forms.ListViewItem
                            obAddedListItem = .Items.Add(stPathToAdd, 7)
                            Exit For

                        Case "RENAME_OBJECT"
                            'Rename the list view item.
                            .Items(shCurrSubItem).Text = stPathToAdd
                            Exit For
                    End Select
                End If
            Next shCurrSubItem
        End With 'With obFileList
    End Function
End Module
