''' <summary>
''' Builds a short text tag from a file attribute mask, testing the read-only, archive, system and
''' hidden bits in that order.
''' </summary>
Module mFiles

    'Functions.
    Public Function ftnAttributes(ByRef shAttribute As Short) As String

        'Variables
        Dim stAttributes As String

        If (shAttribute And FILE_ATTRIBUTES.FILE_ATTRIBUTE_READONLY) <> 0 Then
            stAttributes = "r"
        End If
        If (shAttribute And FILE_ATTRIBUTES.FILE_ATTRIBUTE_ARCHIVE) <> 0 Then
            stAttributes = stAttributes & ".a"
        End If
        If (shAttribute And FILE_ATTRIBUTES.FILE_ATTRIBUTE_SYSTEM) <> 0 Then
            stAttributes = stAttributes & ".s"
        End If
        If (shAttribute And FILE_ATTRIBUTES.FILE_ATTRIBUTE_HIDDEN) <> 0 Then
            stAttributes = stAttributes & ".h"
        End If

        ' Flag &H21 gives "r.a" and archive alone gives ".a"; with none of the four bits set,
        ' Nothing is returned.
        Return stAttributes

    End Function
End Module
