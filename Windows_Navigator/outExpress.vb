' Fills three list views from the current Outlook profile's default Inbox, Contacts and Notes
' folders through Outlook automation over MAPI, and shows a note's body when its subject is
' clicked. Each reader creates its own Outlook application object, opens its folder and walks it
' with GetFirst and GetNext, bounded by the folder's Count. Note subjects put into ListView2 are
' later the search key for localizar_note. Errors inside each reader's loop are swallowed there,
' so a failure leaves that list partly filled.
Option Explicit On 

Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Web
Imports System.Net.Mail
Imports System.Windows.Forms
Imports System.Net.HttpWebRequest
Imports System.Math
Imports System.DirectoryServices
Imports System.Data.SqlClient
Partial Public Class outExpress
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The lists load in the order emails, contacts, notes. Creating Outlook or opening a folder
    ''' happens before each reader's own Try, so a failure there reaches this empty Catch and the
    ''' remaining lists stay empty.
    ''' </summary>
    Private Sub outExpress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call ver_emails()
            Call ver_contatos()
            Call ver_notes()
        Catch
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Adds one checked row per contact to ListView1: an empty first column with image 0, then full
    ''' name, company name, mobile number and first email address.
    ''' </summary>
    Function ver_contatos()
        Dim objApplication As New Outlook.ApplicationClass()
        Dim objNameSpace As Outlook.NameSpace
        objNameSpace = objApplication.GetNamespace("MAPI")
        Dim olFolder As Outlook.MAPIFolder
        olFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderContacts)
        Dim olItemContact As Outlook.ContactItem
        Dim olItems As Outlook.Items
        olItems = olFolder.Items
        Dim i As Integer
        Dim itmX As System.Windows.Forms.ListViewItem
        Try
            olItemContact = TryCast(olItems.GetFirst(), Outlook.ContactItem)
            ' GetFirst and GetNext walk the same items that Count counts. An item that isn't a
            ' ContactItem, such as a distribution list, is skipped.
            For i = 1 To olFolder.Items.Count
                If olItemContact IsNot Nothing Then
                    itmX = New ListViewItem("", 0)
                    itmX.Checked() = True
                    itmX.SubItems.Add(olItemContact.FullName)
                    itmX.SubItems.Add(olItemContact.CompanyName)
                    itmX.SubItems.Add(olItemContact.MobileTelephoneNumber)
                    itmX.SubItems.Add(olItemContact.Email1Address)
                    ListView1.Items.AddRange(New System.Windows.Forms.ListViewItem() {itmX})
                End If
                olItemContact = TryCast(olItems.GetNext(), Outlook.ContactItem)
            Next
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Adds each note's subject to ListView2 with image index 1.
    ''' </summary>
    Function ver_notes()
        Dim objApplication As New Outlook.ApplicationClass()
        Dim objNameSpace As Outlook.NameSpace
        objNameSpace = objApplication.GetNamespace("MAPI")
        Dim olFolder As Outlook.MAPIFolder
        olFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes)
        Dim olItemNote As Outlook.NoteItem
        Dim olItems As Outlook.Items
        olItems = olFolder.Items
        Dim i As Integer
        Try
            ' CType, unlike TryCast in the other readers, throws on an item that isn't a NoteItem,
            ' which ends the loop through the Catch and keeps only the notes added before it.
            olItemNote = CType(olItems.GetFirst(), Outlook.NoteItem)
            For i = 1 To olFolder.Items.Count
                ' The subject text stored here is exactly what ListView2_Click passes back to
                ' localizar_note, so the body lookup depends on it.
                ListView2.Items.Add(olItemNote.Subject, 1)
                olItemNote = CType(olItems.GetNext(), Outlook.NoteItem)
            Next
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Finds a note in the default Notes folder by exact subject and puts its body in txtBNotes.
    ''' </summary>
    Function localizar_note(ByVal str As String)
        Dim objApplication As New Outlook.ApplicationClass()
        Dim objNameSpace As Outlook.NameSpace
        objNameSpace = objApplication.GetNamespace("MAPI")
        Dim olFolder As Outlook.MAPIFolder
        olFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderNotes)
        Dim olItemNote As Outlook.NoteItem
        Dim olItems As Outlook.Items
        olItems = olFolder.Items
        Try
            ' Doubling each embedded quote keeps a subject containing quotes inside the filter
            ' string. Find returns only the first match, so notes sharing a subject always show
            ' the first one. With no match, reading Body throws, and the Catch clears the text.
            olItemNote = CType(olItems.Find("[Subject]=""" & Replace(str, """", """""") & """"), Outlook.NoteItem)
            txtBNotes.Text = olItemNote.Body
        Catch
            txtBNotes.Text = ""
        End Try

    End Function

    ''' <summary>
    ''' Adds one unchecked row per mail to ListView3: an empty first column with image 0, then
    ''' sender name and subject.
    ''' </summary>
    Function ver_emails()
        Dim objApplication As New Outlook.ApplicationClass()
        Dim objNameSpace As Outlook.NameSpace
        objNameSpace = objApplication.GetNamespace("MAPI")
        Dim olFolder As Outlook.MAPIFolder
        olFolder = objNameSpace.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)
        Dim olItemMail As Outlook.MailItem
        Dim olItems As Outlook.Items
        olItems = olFolder.Items
        Dim i As Integer
        Dim itmX As System.Windows.Forms.ListViewItem
        Try
            olItemMail = TryCast(olItems.GetFirst(), Outlook.MailItem)
            ' The same rule applies here: an inbox item that isn't a MailItem, such as a meeting
            ' request, is skipped.
            For i = 1 To olFolder.Items.Count
                If olItemMail IsNot Nothing Then
                    itmX = New ListViewItem("", 0)
                    itmX.SubItems.Add(olItemMail.SenderName)
                    itmX.SubItems.Add(olItemMail.Subject)
                    ListView3.Items.AddRange(New System.Windows.Forms.ListViewItem() {itmX})
                End If
                olItemMail = TryCast(olItems.GetNext(), Outlook.MailItem)
            Next
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Every item is scanned and localizar_note runs for each selected one. When more than one is
    ''' selected, each call overwrites txtBNotes, so the body of the last selected item in list
    ''' order is shown. With none selected, the text box keeps its current contents.
    ''' </summary>
    Private Sub ListView2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView2.Click
        Dim index As Integer
        For index = 0 To Me.ListView2.Items.Count - 1
            If (ListView2.Items(index).Selected = True) Then
                Call localizar_note(Me.ListView2.Items(index).Text)
            End If
        Next index
    End Sub
End Class
