' Stand-in for Outlook/Office (Application, NameSpace, explorers, inspectors, selection), for the EmailTags add-in,
' its host and tests. Not the real object model: everything lives in memory.
'
' Stand-in-only members (what the host, the stand-in windows and the tests use to act as the Outlook user does):
'   New Application(Optional version)       Version from the argument, else setting OutlookStandIn/Settings/Version.
'                                           One store "Personal Folders" with the default folders; one Explorer on Inbox.
'   Application.NewMail(...) As MailItem    a received mail put unread into a folder (ItemAdd raised)
'   Application.OpenItem(Item) As Inspector opens (or re-activates) an inspector; raises NewInspector, Activate
'   Application.FolderChanged(Folder)       event: items or subfolders of Folder changed (for windows)
'   NameSpace.PickFolderAnswer, NameSpace.PickFolderHook   what PickFolder returns
'   Explorer.SelectItems, ActivateExplorer, CloseExplorer, ShowContextMenu, SearchQuery, SearchScope, SearchResults,
'   SearchDone (event); Inspector.ActivateInspector, CloseInspector; MailItem.ReplyTo; CommandBarButton.Execute;
'   Office.Core RibbonControl, RibbonUI (Invalidated event), New COMAddIn(ProgId).
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions
Imports Core = Microsoft.Office.Core

Namespace Microsoft.Office.Interop.Outlook

    Friend Module StandIn
        Friend Function NewId() As String
            Return "00000000" & Guid.NewGuid().ToString("N").ToUpperInvariant()
        End Function

        Friend Function NotFound(what As String) As Exception
            Return Fail("The operation failed. An object could not be found: " & what)
        End Function

        Friend Function Fail(message As String) As Exception
            Return New COMException(message)
        End Function

        ' 1-based item of a list, by number; throws when out of range.
        Friend Function At(Of T)(list As IList(Of T), index As Object) As T
            Dim i As Integer = CInt(index)
            If i < 1 OrElse i > list.Count Then Throw Fail("Array index out of bounds.")
            Return list(i - 1)
        End Function

        Friend Function SameText(a As String, b As String) As Boolean
            Return String.Equals(a, b, StringComparison.OrdinalIgnoreCase)
        End Function
    End Module

    Public Class Application
        ' Window order: the last one is the active one. Closing windows leave it before Close is raised.
        Private ReadOnly mExplOrder As New List(Of Explorer)
        Private ReadOnly mInspOrder As New List(Of Inspector)

        Public Event ItemContextMenuDisplay(CommandBar As Core.CommandBar, Selection As Selection)
        Public Event ItemSend(Item As Object, ByRef Cancel As Boolean)
        ' Stand-in only: the items or subfolders of Folder changed.
        Public Event FolderChanged(Folder As MAPIFolder)

        Public Sub New(Optional version As String = Nothing)
            _Version = If(version, GetSetting("OutlookStandIn", "Settings", "Version", "14.0.0.7015"))
            _Explorers = New Explorers
            _Session = New [NameSpace](Me)
            ActivateExplorer(AddExplorer(_Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox)))
        End Sub

        Public ReadOnly Property Version As String
        Public ReadOnly Property Explorers As Explorers
        Public ReadOnly Property Inspectors As New Inspectors
        Public ReadOnly Property Session As [NameSpace]

        Public ReadOnly Property Parent As Object
            Get
                Return Nothing
            End Get
        End Property

        Public Function ActiveExplorer() As Explorer
            Return If(mExplOrder.Count = 0, Nothing, mExplOrder(mExplOrder.Count - 1))
        End Function

        Public Function ActiveInspector() As Inspector
            Return If(mInspOrder.Count = 0, Nothing, mInspOrder(mInspOrder.Count - 1))
        End Function

        Public Function GetNamespace(Type As String) As [NameSpace]
            If Not SameText(Type, "MAPI") Then Throw New ArgumentException("Only MAPI is supported.")
            Return _Session
        End Function

        Public Function CreateItem(ItemType As OlItemType) As Object
            If ItemType <> OlItemType.olMailItem Then Throw New NotSupportedException("The stand-in creates mail items only.")
            Return New MailItem(Me)
        End Function

        ' Stand-in only: a mail that SenderEmail sent to the current user, put unread into Folder (default: Inbox).
        Public Function NewMail(Subject As String, Optional Body As String = "", Optional SenderEmail As String = "sender@example.com",
                                Optional Categories As String = "", Optional Folder As MAPIFolder = Nothing) As MailItem
            Dim m As New MailItem(Me)
            m.Subject = Subject
            m.Body = Body
            m.Categories = Categories
            m.Recipients.Add(_Session.CurrentUser.Address)
            m.MarkSent(SenderEmail, SenderEmail)
            m.UnRead = True
            Call If(Folder, _Session.GetDefaultFolder(OlDefaultFolders.olFolderInbox)).Items.Add(m)
            Return m
        End Function

        ' Stand-in only: opens Item in an inspector (re-activates one that shows it already).
        Public Function OpenItem(Item As Object) As Inspector
            For Each i As Inspector In _Inspectors.List
                If i.CurrentItem Is Item Then ActivateInspector(i) : Return i
            Next
            Dim insp As New Inspector(Me, Item)
            ' As in Outlook, the new inspector is already the active one when its window and ribbon are built.
            mInspOrder.Add(insp)
            _Inspectors.AddNew(insp)
            ActivateInspector(insp)
            Return insp
        End Function

        Friend Function AddExplorer(folder As MAPIFolder) As Explorer
            Dim e As New Explorer(Me, folder)
            _Explorers.AddNew(e)
            Return e
        End Function

        Friend Sub ActivateExplorer(e As Explorer)
            If Not _Explorers.List.Contains(e) Then Return
            mExplOrder.Remove(e)
            mExplOrder.Add(e)
            e.RaiseActivate()
        End Sub

        Friend Sub CloseExplorer(e As Explorer)
            If Not _Explorers.List.Contains(e) Then Return
            mExplOrder.Remove(e)
            e.RaiseClose()
            _Explorers.List.Remove(e)
        End Sub

        Friend Sub ActivateInspector(i As Inspector)
            If Not _Inspectors.List.Contains(i) Then Return
            mInspOrder.Remove(i)
            mInspOrder.Add(i)
            i.RaiseActivate()
        End Sub

        Friend Sub CloseInspector(i As Inspector)
            If Not _Inspectors.List.Contains(i) Then Return
            mInspOrder.Remove(i)
            i.RaiseClose()
            _Inspectors.List.Remove(i)
        End Sub

        Friend Sub OnItemSend(item As Object, ByRef cancel As Boolean)
            RaiseEvent ItemSend(item, cancel)
        End Sub

        Friend Sub OnContextMenu(bar As Core.CommandBar, sel As Selection)
            RaiseEvent ItemContextMenuDisplay(bar, sel)
        End Sub

        Friend Sub OnFolderChanged(f As MAPIFolder)
            RaiseEvent FolderChanged(f)
        End Sub
    End Class

    Public Class [NameSpace]
        Friend ReadOnly Favorites As New NavigationFolders

        ' Stand-in only: when set, PickFolder asks it (the stand-in windows set it to a folder chooser).
        Public Shared PickFolderHook As Func(Of [NameSpace], MAPIFolder)
        ' Stand-in only: otherwise PickFolder returns this answer once (Nothing = the user cancelled).
        Public Property PickFolderAnswer As MAPIFolder

        Friend Sub New(app As Application)
            _App = app
            Dim st As Store = NewStore("Personal Folders", "")
            Dim root As MAPIFolder = st.GetRootFolder()
            For Each d As OlDefaultFolders In {OlDefaultFolders.olFolderInbox, OlDefaultFolders.olFolderSentMail, OlDefaultFolders.olFolderOutbox,
                    OlDefaultFolders.olFolderDrafts, OlDefaultFolders.olFolderDeletedItems, OlDefaultFolders.olFolderCalendar,
                    OlDefaultFolders.olFolderContacts, OlDefaultFolders.olFolderTasks, OlDefaultFolders.olFolderNotes}
                st.Defaults(d) = root.Folders.Add(DefaultName(d), d)
            Next
        End Sub

        Private Shared Function DefaultName(d As OlDefaultFolders) As String
            Select Case d
                Case OlDefaultFolders.olFolderInbox : Return "Inbox"
                Case OlDefaultFolders.olFolderSentMail : Return "Sent Items"
                Case OlDefaultFolders.olFolderOutbox : Return "Outbox"
                Case OlDefaultFolders.olFolderDrafts : Return "Drafts"
                Case OlDefaultFolders.olFolderDeletedItems : Return "Deleted Items"
                Case OlDefaultFolders.olFolderCalendar : Return "Calendar"
                Case OlDefaultFolders.olFolderContacts : Return "Contacts"
                Case OlDefaultFolders.olFolderTasks : Return "Tasks"
                Case Else : Return "Notes"
            End Select
        End Function

        Private Function NewStore(name As String, path As String) As Store
            Dim st As New Store(Me, name, path)
            _Stores.List.Add(st)
            Return st
        End Function

        Friend ReadOnly Property App As Application
        Public ReadOnly Property Categories As New Categories
        Public ReadOnly Property CurrentUser As New Recipient("Stand-in User", "me@example.com")
        Public ReadOnly Property Stores As New Stores

        ' One root folder per store.
        Public ReadOnly Property Folders As Folders
            Get
                Return New Folders(Nothing, _Stores.List.Select(Function(s) s.GetRootFolder()).ToList())
            End Get
        End Property

        ' The session object itself stands for the MAPI session.
        Public ReadOnly Property MAPIOBJECT As Object
            Get
                Return Me
            End Get
        End Property

        Public Function GetDefaultFolder(FolderType As OlDefaultFolders) As MAPIFolder
            Dim f As MAPIFolder = Nothing
            If Not _Stores.List(0).Defaults.TryGetValue(FolderType, f) Then Throw NotFound("default folder " & FolderType.ToString())
            Return f
        End Function

        Public Function GetFolderFromID(EntryIDFolder As String, Optional EntryIDStore As Object = Nothing) As MAPIFolder
            Dim f As MAPIFolder = AllFolders().FirstOrDefault(Function(x) x.EntryID = EntryIDFolder)
            If f Is Nothing Then Throw NotFound("folder " & EntryIDFolder)
            Return f
        End Function

        Public Function GetItemFromID(EntryIDItem As String, Optional EntryIDStore As Object = Nothing) As Object
            For Each f As MAPIFolder In AllFolders()
                For Each m As MailItem In f.Items.List
                    If m.EntryID = EntryIDItem Then Return m
                Next
            Next
            Throw NotFound("item " & EntryIDItem)
        End Function

        Public Function PickFolder() As MAPIFolder
            If PickFolderHook IsNot Nothing Then Return PickFolderHook(Me)
            Dim f As MAPIFolder = PickFolderAnswer
            PickFolderAnswer = Nothing
            Return f
        End Function

        ' Adds a store for a data file path; its root folder is named after the file. No-op for a path already added.
        Public Sub AddStore(Store As Object)
            Dim path As String = CStr(Store)
            If _Stores.List.Any(Function(s) SameText(s.FilePath, path)) Then Return
            Dim name As String = path.Substring(path.LastIndexOfAny({"\"c, "/"c}) + 1)
            If name.LastIndexOf("."c) > 0 Then name = name.Substring(0, name.LastIndexOf("."c))
            Dim st As Store = NewStore(name, path)
            st.Defaults(OlDefaultFolders.olFolderDeletedItems) = st.GetRootFolder().Folders.Add("Deleted Items")
        End Sub

        ' Every folder of every store, parents before children.
        Friend Function AllFolders() As List(Of MAPIFolder)
            Dim all As New List(Of MAPIFolder)
            For Each s As Store In _Stores.List
                all.Add(s.GetRootFolder())
            Next
            Dim i As Integer = 0
            While i < all.Count
                all.AddRange(all(i).Folders.List)
                i += 1
            End While
            Return all
        End Function
    End Class

    Public Class Explorers
        Friend ReadOnly List As New List(Of Explorer)

        Public Event NewExplorer(Explorer As Explorer)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Explorer
            Get
                Return At(List, Index)
            End Get
        End Property

        Friend Sub AddNew(e As Explorer)
            List.Add(e)
            RaiseEvent NewExplorer(e)
        End Sub
    End Class

    Public Interface _Explorer
        Sub Activate()
    End Interface

    Public Class Explorer
        Implements _Explorer
        Private ReadOnly mApp As Application
        Private mFolder As MAPIFolder

        Public Event Activate()
        Public Event Close()
        Public Event SelectionChange()
        Public Event FolderSwitch()
        ' Stand-in only: Search ran; SearchResults holds what it found.
        Public Event SearchDone()

        Friend Sub New(app As Application, folder As MAPIFolder)
            mApp = app
            mFolder = folder
        End Sub

        Public ReadOnly Property CommandBars As Core.CommandBars = Core.CommandBars.Standard()

        ' Setting it switches the folder (FolderSwitch) and empties the selection (SelectionChange).
        Public Property CurrentFolder As MAPIFolder
            Get
                Return mFolder
            End Get
            Set(value As MAPIFolder)
                If value Is mFolder Then Return
                mFolder = value
                _Selection = New Selection(New List(Of Object))
                RaiseEvent FolderSwitch()
                RaiseEvent SelectionChange()
            End Set
        End Property

        Public ReadOnly Property Selection As New Selection(New List(Of Object))

        Public ReadOnly Property NavigationPane As NavigationPane
            Get
                Return New NavigationPane(mApp.Session)
            End Get
        End Property

        Public Sub Display()
            mApp.ActivateExplorer(Me)
        End Sub

        Public Sub SelectFolder(Folder As MAPIFolder)
            CurrentFolder = Folder
        End Sub

        ' Keeps the items whose categories hold every category:="x" term of Query (case-insensitive), from the current
        ' folder or from every mail folder of every store.
        Public Sub Search(Query As String, SearchScope As OlSearchScope)
            _SearchQuery = Query
            _SearchScope = SearchScope
            Dim terms = (From m As Match In Regex.Matches(Query, "category:=""([^""]*)""", RegexOptions.IgnoreCase) Select m.Groups(1).Value).ToList()
            Dim folders As List(Of MAPIFolder) = If(SearchScope = OlSearchScope.olSearchScopeAllFolders,
                mApp.Session.AllFolders().Where(Function(f) f.DefaultItemType = OlItemType.olMailItem).ToList(), New List(Of MAPIFolder) From {mFolder})
            _SearchResults = (From f In folders, m In f.Items.List Where terms.All(Function(t) m.HasCategory(t)) Select CObj(m)).ToList()
            RaiseEvent SearchDone()
        End Sub

        Private Sub ActivateWindow() Implements _Explorer.Activate
            mApp.ActivateExplorer(Me)
        End Sub

        ' Stand-in only: the last Search.
        Public ReadOnly Property SearchQuery As String
        Public ReadOnly Property SearchScope As OlSearchScope

        Public ReadOnly Property SearchResults As New List(Of Object)

        ' Stand-in only: the user selects these items (SelectionChange).
        Public Sub SelectItems(ParamArray items() As Object)
            _Selection = New Selection(items.ToList())
            RaiseEvent SelectionChange()
        End Sub

        ' Stand-in only: the user brings this window to the front (Activate).
        Public Sub ActivateExplorer()
            mApp.ActivateExplorer(Me)
        End Sub

        ' Stand-in only: the user closes this window (Close; then it leaves Explorers).
        Public Sub CloseExplorer()
            mApp.CloseExplorer(Me)
        End Sub

        ' Stand-in only: the user right-clicks the selection. A fresh "Context Menu" bar is offered to
        ' ItemContextMenuDisplay and returned with whatever the handlers added.
        Public Function ShowContextMenu() As Core.CommandBar
            For i As Integer = _CommandBars.Count To 1 Step -1
                If _CommandBars(i).Name = "Context Menu" Then _CommandBars(i).Delete()
            Next
            Dim bar As Core.CommandBar = _CommandBars.Add("Context Menu", Core.MsoBarPosition.msoBarPopup, Temporary:=True)
            mApp.OnContextMenu(bar, _Selection)
            Return bar
        End Function

        Friend Sub RaiseActivate()
            RaiseEvent Activate()
        End Sub

        Friend Sub RaiseClose()
            RaiseEvent Close()
        End Sub
    End Class

    Public Class Inspectors
        Friend ReadOnly List As New List(Of Inspector)

        Public Event NewInspector(Inspector As Inspector)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Inspector
            Get
                Return At(List, Index)
            End Get
        End Property

        Friend Sub AddNew(i As Inspector)
            List.Add(i)
            RaiseEvent NewInspector(i)
        End Sub
    End Class

    Public Class Inspector
        Private ReadOnly mApp As Application

        Public Event Activate()
        Public Event Close()

        Friend Sub New(app As Application, item As Object)
            mApp = app
            _CurrentItem = item
        End Sub

        Public ReadOnly Property CurrentItem As Object

        Public ReadOnly Property Caption As String
            Get
                Dim s As String = If(TryCast(_CurrentItem, MailItem)?.Subject, "")
                Return If(s = "", "Untitled", s) & " - Message"
            End Get
        End Property

        Public ReadOnly Property CommandBars As Core.CommandBars = Core.CommandBars.Standard()

        Public Sub Display(Optional Modal As Object = Nothing)
            mApp.ActivateInspector(Me)
        End Sub

        ' Stand-in only: the user brings this window to the front (Activate).
        Public Sub ActivateInspector()
            mApp.ActivateInspector(Me)
        End Sub

        ' Stand-in only: the user closes this window (Close; then it leaves Inspectors).
        Public Sub CloseInspector()
            mApp.CloseInspector(Me)
        End Sub

        Friend Sub RaiseActivate()
            RaiseEvent Activate()
        End Sub

        Friend Sub RaiseClose()
            RaiseEvent Close()
        End Sub
    End Class

    Public Class Selection
        Private ReadOnly mList As List(Of Object)

        Friend Sub New(items As List(Of Object))
            mList = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mList.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Object
            Get
                Return At(mList, Index)
            End Get
        End Property
    End Class

End Namespace
