' Stand-in for Outlook/Office (stores, folders, item collections), for the EmailTags add-in, its host and tests.
' Not the real object model: folders and items live in memory.
Namespace Microsoft.Office.Interop.Outlook

    Public Class Stores
        Friend ReadOnly List As New List(Of Store)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' By number (1-based) or display name.
        Default Public ReadOnly Property Item(Index As Object) As Store
            Get
                If TypeOf Index Is String Then
                    Dim s As Store = List.FirstOrDefault(Function(x) SameText(x.DisplayName, CStr(Index)))
                    If s Is Nothing Then Throw NotFound("store " & CStr(Index))
                    Return s
                End If
                Return At(List, Index)
            End Get
        End Property
    End Class

    Public Class Store
        Private ReadOnly mRoot As MAPIFolder
        Friend ReadOnly NS As [NameSpace]
        Friend ReadOnly Defaults As New Dictionary(Of OlDefaultFolders, MAPIFolder)

        Public ReadOnly Property StoreID As String = NewId()
        Public ReadOnly Property FilePath As String

        Friend Sub New(ns As [NameSpace], name As String, path As String)
            Me.NS = ns
            _FilePath = path
            mRoot = New Folder(Me, Nothing, name, OlItemType.olMailItem)
        End Sub

        Public ReadOnly Property DisplayName As String
            Get
                Return mRoot.Name
            End Get
        End Property

        Public Function GetRootFolder() As MAPIFolder
            Return mRoot
        End Function
    End Class

    ' Every folder is created as a Folder; the members sit here because the add-in reads them through both types.
    Public Class MAPIFolder
        Private ReadOnly mParent As MAPIFolder

        Public ReadOnly Property EntryID As String = NewId()
        Public ReadOnly Property Name As String
        Public ReadOnly Property DefaultItemType As OlItemType
        Public ReadOnly Property Items As Items
        Public ReadOnly Property Folders As Folders
        Public ReadOnly Property Store As Store

        Friend Sub New(store As Store, parent As MAPIFolder, name As String, type As OlItemType)
            _Store = store
            mParent = parent
            _Name = name
            _DefaultItemType = type
            _Items = New Items(Me)
            _Folders = New Folders(Me, New List(Of MAPIFolder))
        End Sub

        Public ReadOnly Property StoreID As String
            Get
                Return _Store.StoreID
            End Get
        End Property

        ' The parent folder, or the NameSpace for a store's root folder.
        Public ReadOnly Property Parent As Object
            Get
                Return If(mParent, CObj(_Store.NS))
            End Get
        End Property

        ' Like "\\Personal Folders\Inbox".
        Public ReadOnly Property FolderPath As String
            Get
                Return If(mParent Is Nothing, "\\", mParent.FolderPath & "\") & _Name
            End Get
        End Property

        ' A new explorer showing this folder (NewExplorer is raised); Display or Activate brings it to the front.
        Public Function GetExplorer(Optional DisplayMode As Object = Nothing) As Explorer
            Return _Store.NS.App.AddExplorer(Me)
        End Function
    End Class

    Public Class Folder
        Inherits MAPIFolder

        Friend Sub New(store As Store, parent As MAPIFolder, name As String, type As OlItemType)
            MyBase.New(store, parent, name, type)
        End Sub
    End Class

    Public Class Folders
        Private ReadOnly mOwner As MAPIFolder
        Friend ReadOnly List As List(Of MAPIFolder)

        Friend Sub New(owner As MAPIFolder, folders As List(Of MAPIFolder))
            mOwner = owner
            List = folders
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' By name (case-insensitive) or number (1-based); throws when missing.
        Default Public ReadOnly Property Item(Index As Object) As MAPIFolder
            Get
                If TypeOf Index Is String Then
                    Dim f As MAPIFolder = List.FirstOrDefault(Function(x) SameText(x.Name, CStr(Index)))
                    If f Is Nothing Then Throw NotFound("folder " & CStr(Index))
                    Return f
                End If
                Return At(List, Index)
            End Get
        End Property

        ' Type is an OlDefaultFolders value; without it the folder holds the parent's kind of item. Throws on a name in use.
        Public Function Add(Name As String, Optional Type As Object = Nothing) As MAPIFolder
            If List.Any(Function(x) SameText(x.Name, Name)) Then Throw Fail("Cannot create the folder: " & Name & " exists.")
            Dim kind As OlItemType = mOwner.DefaultItemType
            If Type IsNot Nothing Then
                Select Case CType(Type, OlDefaultFolders)
                    Case OlDefaultFolders.olFolderCalendar : kind = OlItemType.olAppointmentItem
                    Case OlDefaultFolders.olFolderContacts : kind = OlItemType.olContactItem
                    Case OlDefaultFolders.olFolderTasks : kind = OlItemType.olTaskItem
                    Case OlDefaultFolders.olFolderNotes : kind = OlItemType.olNoteItem
                    Case Else : kind = OlItemType.olMailItem
                End Select
            End If
            Dim f As New Folder(mOwner.Store, mOwner, Name, kind)
            List.Add(f)
            mOwner.Store.NS.App.OnFolderChanged(mOwner)
            Return f
        End Function
    End Class

    Public Class Items
        Private ReadOnly mFolder As MAPIFolder
        Friend ReadOnly List As New List(Of MailItem)

        Public Event ItemAdd(Item As Object)

        Friend Sub New(folder As MAPIFolder)
            mFolder = folder
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' By number (1-based) or subject.
        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                If TypeOf Index Is String Then
                    Dim m As MailItem = List.FirstOrDefault(Function(x) SameText(x.Subject, CStr(Index)))
                    If m Is Nothing Then Throw NotFound("item " & CStr(Index))
                    Return m
                End If
                Return At(List, Index)
            End Get
        End Property

        ' An item lands in this folder: it gets an EntryID if it had none, then ItemAdd is raised.
        Friend Sub Add(m As MailItem)
            m.PlaceIn(mFolder)
            List.Add(m)
            RaiseEvent ItemAdd(m)
            mFolder.Store.NS.App.OnFolderChanged(mFolder)
        End Sub

        Friend Sub Remove(m As MailItem)
            List.Remove(m)
            mFolder.Store.NS.App.OnFolderChanged(mFolder)
        End Sub
    End Class

End Namespace
