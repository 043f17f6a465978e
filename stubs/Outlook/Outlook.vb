' Stand-in for Microsoft Outlook's interop (a host program that cannot be had here): an Outlook
' session in this process with the members the error report's e-mail calls. CreateObject reaches
' Application through its ProgId, as New does. A mail item's Save keeps the draft in the Drafts
' folder, and Display shows it in a plain window.
Imports System.Runtime.InteropServices

Namespace Microsoft.Office.Interop.Outlook

    <ProgId("Outlook.Application")>
    Public Class Application
        ' One session per process, like the one running Outlook: every Application sees its folders.
        Private Shared ReadOnly objNamespace As New [NameSpace]
        Private Shared ReadOnly objExplorers As New Explorers
        Private Shared objActiveExplorer As Explorer

        ''' <summary>Item type 0 (olMailItem) gives a new mail draft; other item types are not kept here.</summary>
        Public Function CreateItem(ByVal ItemType As Integer) As Object
            If ItemType <> 0 Then Throw New NotSupportedException("Only mail items (0) are available.")
            Return New MailItem(objNamespace.GetDefaultFolder(16))
        End Function

        Public Function ActiveExplorer() As Explorer
            Return objActiveExplorer
        End Function

        Public ReadOnly Property Explorers As Explorers
            Get
                Return objExplorers
            End Get
        End Property

        Public Function GetNamespace(ByVal Type As String) As [NameSpace]
            Return objNamespace
        End Function

        Friend Shared Sub SetActiveExplorer(ByVal objExplorer As Explorer)
            objActiveExplorer = objExplorer
        End Sub
    End Class

    Public Class [NameSpace]
        Private ReadOnly colFolders As New Dictionary(Of Integer, MAPIFolder)

        ''' <summary>6 is the Inbox and 16 the Drafts folder; each number has one folder.</summary>
        Public Function GetDefaultFolder(ByVal FolderType As Integer) As MAPIFolder
            SyncLock colFolders
                If Not colFolders.ContainsKey(FolderType) Then
                    colFolders(FolderType) = New MAPIFolder(If(FolderType = 6, "Inbox", If(FolderType = 16, "Drafts", "Folder " & FolderType)))
                End If
                Return colFolders(FolderType)
            End SyncLock
        End Function
    End Class

    Public Class MAPIFolder
        Public ReadOnly Property Name As String
        Public ReadOnly Property Items As New List(Of Object)

        Friend Sub New(ByVal strName As String)
            Name = strName
        End Sub
    End Class

    Public Class Explorers
        Private ReadOnly colExplorers As New List(Of Explorer)

        Public ReadOnly Property Count As Integer
            Get
                Return colExplorers.Count
            End Get
        End Property

        ''' <summary>The first explorer is number 1.</summary>
        Public Function Item(ByVal Index As Integer) As Explorer
            Return colExplorers(Index - 1)
        End Function

        Public Function Add(ByVal Folder As Object, Optional ByVal DisplayMode As Integer = 0) As Explorer
            Dim objExplorer As New Explorer(Folder)
            colExplorers.Add(objExplorer)
            Return objExplorer
        End Function
    End Class

    Public Class Explorer
        Public ReadOnly Property CurrentFolder As MAPIFolder

        Friend Sub New(ByVal objFolder As MAPIFolder)
            CurrentFolder = objFolder
        End Sub

        Public Sub Activate()
            Application.SetActiveExplorer(Me)
        End Sub
    End Class

    Public Class MailItem
        Private ReadOnly objDrafts As MAPIFolder

        Public Property [To] As String = ""
        Public Property Subject As String = ""
        Public Property Body As String = ""

        Friend Sub New(ByVal objDraftsFolder As MAPIFolder)
            objDrafts = objDraftsFolder
        End Sub

        ''' <summary>Keeps the draft in the Drafts folder; saving it again keeps the one entry.</summary>
        Public Sub Save()
            SyncLock objDrafts.Items
                If Not objDrafts.Items.Contains(Me) Then objDrafts.Items.Add(Me)
            End SyncLock
        End Sub

        ''' <summary>Shows the draft in a window of its own, modal when asked.</summary>
        Public Sub Display(Optional ByVal Modal As Object = False)
            Dim frmDraft As New Form With {.Text = Subject, .Width = 640, .Height = 480}
            Dim txtDraft As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill,
                .Text = "To: " & [To] & vbCrLf & "Subject: " & Subject & vbCrLf & vbCrLf & Body}
            frmDraft.Controls.Add(txtDraft)
            If CBool(Modal) Then frmDraft.ShowDialog() Else frmDraft.Show()
        End Sub
    End Class

End Namespace
