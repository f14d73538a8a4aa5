' Stand-in for Microsoft Outlook's object model (Outlook is a host program, not rebuilt here).
' The items come from an XML mailbox file named by the environment variable OUTLOOK_MAILBOX:
'   <mailbox>
'     <mail sender="..." subject="..." />
'     <contact name="..." company="..." mobile="..." email="..." />
'     <note subject="...">body</note>
'   </mailbox>
' Only the members the program calls.
Imports System.Xml

Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlDefaultFolders
        olFolderInbox = 6
        olFolderContacts = 10
        olFolderNotes = 12
    End Enum

    Public Class ApplicationClass
        Public Function GetNamespace(ByVal type As String) As [NameSpace]
            Return New [NameSpace]
        End Function
    End Class

    Public Class [NameSpace]
        Public Function GetDefaultFolder(ByVal folder As OlDefaultFolders) As MAPIFolder
            Dim doc As New XmlDocument
            doc.Load(Environment.GetEnvironmentVariable("OUTLOOK_MAILBOX"))
            Dim result As New MAPIFolder
            For Each node As XmlElement In doc.DocumentElement.ChildNodes.OfType(Of XmlElement)()
                If node.Name = "mail" AndAlso folder = OlDefaultFolders.olFolderInbox Then
                    result.Items.List.Add(New MailItem With {.SenderName = node.GetAttribute("sender"), .Subject = node.GetAttribute("subject")})
                ElseIf node.Name = "contact" AndAlso folder = OlDefaultFolders.olFolderContacts Then
                    result.Items.List.Add(New ContactItem With {.FullName = node.GetAttribute("name"), .CompanyName = node.GetAttribute("company"), .MobileTelephoneNumber = node.GetAttribute("mobile"), .Email1Address = node.GetAttribute("email")})
                ElseIf node.Name = "note" AndAlso folder = OlDefaultFolders.olFolderNotes Then
                    result.Items.List.Add(New NoteItem With {.Subject = node.GetAttribute("subject"), .Body = node.InnerText})
                End If
            Next
            Return result
        End Function
    End Class

    Public Class MAPIFolder
        Public ReadOnly Items As New Items
    End Class

    Public Class Items
        Friend ReadOnly List As New List(Of Object)
        Private position As Integer

        Public ReadOnly Property Count() As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function GetFirst() As Object
            position = 0
            Return GetNext()
        End Function

        ''' <summary>Nothing past the last item.</summary>
        Public Function GetNext() As Object
            position += 1
            Return If(position <= List.Count, List(position - 1), Nothing)
        End Function

        ''' <summary>The first item matching a filter of the form [Property]="value".</summary>
        Public Function Find(ByVal filter As String) As Object
            ' Only a single condition of the form [Name]="value" is parsed, with doubled quotes in
            ' the value undone, and it is matched by exact string equality on that property;
            ' Outlook's Find also accepts other comparison operators and conditions joined with
            ' And or Or, which this stub does not read.
            Dim name As String = filter.Substring(1, filter.IndexOf("]") - 1)
            Dim value As String = filter.Substring(filter.IndexOf("""") + 1)
            value = value.Substring(0, value.Length - 1).Replace("""""", """")
            For Each item As Object In List
                If CStr(CallByName(item, name, CallType.Get)) = value Then Return item
            Next
            Return Nothing
        End Function
    End Class

    Public Class MailItem
        Public Property SenderName As String
        Public Property Subject As String
    End Class

    Public Class ContactItem
        Public Property FullName As String
        Public Property CompanyName As String
        Public Property MobileTelephoneNumber As String
        Public Property Email1Address As String
    End Class

    Public Class NoteItem
        Public Property Subject As String
        Public Property Body As String
    End Class

End Namespace
