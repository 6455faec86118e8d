' Stand-in for Outlook/Office (mail items, recipients, user properties, the master category list), for the EmailTags
' add-in, its host and tests. Not the real object model: items live in memory.
'
' Stand-in-only members: MailItem.ReplyTo(all) (the user presses Reply / Reply All).
Namespace Microsoft.Office.Interop.Outlook

    Public Class MailItem
        Private ReadOnly mApp As Application
        Private mFolder As MAPIFolder

        Public Property Subject As String = ""
        Public Property Body As String = ""
        Private mHTMLBody As String = ""
        Public Property BodyFormat As OlBodyFormat = OlBodyFormat.olFormatPlain
        Public Property UnRead As Boolean
        ' The comma-separated category list, e.g. "Work, Home".
        Public Property Categories As String = ""
        ' Empty until the item is first saved into a folder.
        Public ReadOnly Property EntryID As String = ""
        Public ReadOnly Property Recipients As New Recipients
        Public ReadOnly Property UserProperties As New UserProperties
        Public ReadOnly Property SenderEmailAddress As String = ""
        Public ReadOnly Property SenderName As String = ""
        Public ReadOnly Property Sent As Boolean
        Public ReadOnly Property ReceivedTime As Date = Now

        Public Event Reply(Response As Object, ByRef Cancel As Boolean)
        Public Event ReplyAll(Response As Object, ByRef Cancel As Boolean)

        Friend Sub New(app As Application)
            mApp = app
        End Sub

        ' Like Outlook, setting the HTML body fills the plain Body from it: the text without the tags, a line per break,
        ' paragraph or table row, a space after each cell.
        Public Property HTMLBody As String
            Get
                Return mHTMLBody
            End Get
            Set(value As String)
                mHTMLBody = value
                Dim strText As String = Text.RegularExpressions.Regex.Replace(value, "<(br|/p|/tr)\b[^>]*>", vbCrLf, Text.RegularExpressions.RegexOptions.IgnoreCase)
                strText = Text.RegularExpressions.Regex.Replace(strText, "</t[dh]>", " ", Text.RegularExpressions.RegexOptions.IgnoreCase)
                Body = Net.WebUtility.HtmlDecode(Text.RegularExpressions.Regex.Replace(strText, "<[^>]*>", "")).Trim()
            End Set
        End Property

        Public ReadOnly Property [Class] As OlObjectClass
            Get
                Return OlObjectClass.olMail
            End Get
        End Property

        ' The folder holding the item (Nothing while unsaved).
        Public ReadOnly Property Parent As Object
            Get
                Return mFolder
            End Get
        End Property

        Public ReadOnly Property Actions As Actions
            Get
                Return New Actions
            End Get
        End Property

        ' The recipients' addresses joined by "; "; setting it replaces the recipients.
        Public Property [To] As String
            Get
                Return String.Join("; ", _Recipients.List.Select(Function(r) r.Address))
            End Get
            Set(value As String)
                _Recipients.List.Clear()
                For Each a As String In If(value, "").Split(";"c, ","c)
                    If a.Trim() <> "" Then _Recipients.Add(a.Trim())
                Next
            End Set
        End Property

        ' The first save of a new item puts it into Drafts.
        Public Sub Save()
            If mFolder Is Nothing Then
                mApp.Session.GetDefaultFolder(OlDefaultFolders.olFolderDrafts).Items.Add(Me)
            Else
                mApp.OnFolderChanged(mFolder)
            End If
        End Sub

        ' ItemSend may cancel. Then the item is stamped as sent by the current user and moved into Sent Items; a copy
        ' goes unread into the Inbox when the current user is among the recipients. Inspectors showing it close.
        Public Sub Send()
            Dim cancel As Boolean = False
            mApp.OnItemSend(Me, cancel)
            If cancel Then Return
            Dim ns As [NameSpace] = mApp.Session
            MarkSent(ns.CurrentUser.Address, ns.CurrentUser.Name)
            Dim delivered As MailItem = Nothing
            If _Recipients.List.Any(Function(r) SameText(r.Address, ns.CurrentUser.Address)) Then
                delivered = Clone()
                delivered.UnRead = True
            End If
            For i As Integer = mApp.Inspectors.Count To 1 Step -1
                If mApp.Inspectors(i).CurrentItem Is Me Then mApp.Inspectors(i).CloseInspector()
            Next
            Move(ns.GetDefaultFolder(OlDefaultFolders.olFolderSentMail))
            If delivered IsNot Nothing Then ns.GetDefaultFolder(OlDefaultFolders.olFolderInbox).Items.Add(delivered)
        End Sub

        ' Returns the moved item (this same object) after ItemAdd on the target folder.
        Public Function Move(DestFldr As MAPIFolder) As Object
            If mFolder IsNot Nothing Then mFolder.Items.Remove(Me)
            DestFldr.Items.Add(Me)
            Return Me
        End Function

        ' A copy in the same folder (ItemAdd there).
        Public Function Copy() As Object
            Dim c As MailItem = Clone()
            If mFolder IsNot Nothing Then mFolder.Items.Add(c)
            Return c
        End Function

        ' Moves the item to its store's Deleted Items, or removes it when it is there already.
        Public Sub Delete()
            If mFolder Is Nothing Then Return
            Dim bin As MAPIFolder = mFolder.Store.Defaults(OlDefaultFolders.olFolderDeletedItems)
            If mFolder Is bin Then
                bin.Items.Remove(Me)
                mFolder = Nothing
            Else
                Move(bin)
            End If
        End Sub

        Public Sub Display(Optional Modal As Object = Nothing)
            mApp.OpenItem(Me)
        End Sub

        ' Stand-in only: the user presses Reply (all = False) or Reply All. The response is offered to Reply/ReplyAll
        ' and returned unsaved, or Nothing when a handler cancels.
        Public Function ReplyTo(all As Boolean) As MailItem
            Dim r As New MailItem(mApp)
            r.Subject = "RE: " & Subject
            r.Body = vbCrLf & vbCrLf & "-----Original Message-----" & vbCrLf & Body
            r.BodyFormat = BodyFormat
            r.Recipients.Add(If(_SenderEmailAddress = "", mApp.Session.CurrentUser.Address, _SenderEmailAddress))
            If all Then
                For Each x As Recipient In _Recipients.List
                    If Not SameText(x.Address, mApp.Session.CurrentUser.Address) AndAlso Not SameText(x.Address, _SenderEmailAddress) Then r.Recipients.Add(x.Address)
                Next
            End If
            Dim cancel As Boolean = False
            If all Then RaiseEvent ReplyAll(r, cancel) Else RaiseEvent Reply(r, cancel)
            Return If(cancel, Nothing, r)
        End Function

        Friend Sub MarkSent(email As String, name As String)
            _SenderEmailAddress = email
            _SenderName = name
            _Sent = True
            _ReceivedTime = Now
        End Sub

        Friend Sub PlaceIn(f As MAPIFolder)
            mFolder = f
            If _EntryID = "" Then _EntryID = NewId()
        End Sub

        Friend Function HasCategory(name As String) As Boolean
            Return If(Categories, "").Split(","c).Any(Function(c) SameText(c.Trim(), name.Trim()))
        End Function

        ' An unsaved copy with its own (empty) EntryID.
        Private Function Clone() As MailItem
            Dim c As MailItem = DirectCast(MemberwiseClone(), MailItem)
            c.ReplyEvent = Nothing
            c.ReplyAllEvent = Nothing
            c._EntryID = ""
            c.mFolder = Nothing
            c._Recipients = New Recipients
            c._Recipients.List.AddRange(_Recipients.List)
            c._UserProperties = New UserProperties
            For Each p As UserProperty In _UserProperties.List
                c._UserProperties.Add(p.Name, OlUserPropertyType.olText).Value = p.Value
            Next
            Return c
        End Function
    End Class

    Public Class NoteItem
        Private Sub New()
        End Sub
    End Class

    Public Class AppointmentItem
        Private Sub New()
        End Sub
    End Class

    Public Class Recipients
        Friend ReadOnly List As New List(Of Recipient)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Recipient
            Get
                Return At(List, Index)
            End Get
        End Property

        Public Function Add(Name As String) As Recipient
            Dim r As New Recipient(Name, Name)
            List.Add(r)
            Return r
        End Function

        ' True when every recipient has an e-mail address.
        Public Function ResolveAll() As Boolean
            Return List.All(Function(r) r.Address.Contains("@"))
        End Function
    End Class

    Public Class Recipient
        Public ReadOnly Property Name As String
        Public ReadOnly Property Address As String

        Friend Sub New(name As String, address As String)
            _Name = name
            _Address = address
        End Sub
    End Class

    ' The actions a received or sent mail offers (Reply, Reply to All, Forward, Reply to Folder).
    Public Class Actions
        Private ReadOnly mNames As String() = {"Reply", "Reply to All", "Forward", "Reply to Folder"}

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return mNames.Length
            End Get
        End Property
    End Class

    Public Class UserProperties
        Friend ReadOnly List As New List(Of UserProperty)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' By name or number (1-based).
        Default Public ReadOnly Property Item(Index As Object) As UserProperty
            Get
                If TypeOf Index Is String Then
                    Dim p As UserProperty = Find(CStr(Index))
                    If p Is Nothing Then Throw NotFound("property " & CStr(Index))
                    Return p
                End If
                Return At(List, Index)
            End Get
        End Property

        ' Returns the property of that name if the item has one already.
        Public Function Add(Name As String, Type As OlUserPropertyType, Optional AddToFolderFields As Object = Nothing,
                            Optional DisplayFormat As Object = Nothing) As UserProperty
            Dim p As UserProperty = Find(Name)
            If p Is Nothing Then
                p = New UserProperty(Me, Name)
                List.Add(p)
            End If
            Return p
        End Function

        ' Nothing when the item has no property of that name.
        Public Function Find(Name As String, Optional Custom As Object = Nothing) As UserProperty
            Return List.FirstOrDefault(Function(p) SameText(p.Name, Name))
        End Function

        Public Sub Remove(Index As Integer)
            List.Remove(At(List, Index))
        End Sub
    End Class

    Public Class UserProperty
        Private ReadOnly mOwner As UserProperties

        Public Property Value As Object = ""

        Friend Sub New(owner As UserProperties, name As String)
            mOwner = owner
            _Name = name
        End Sub

        Public ReadOnly Property Name As String

        Public Sub Delete()
            mOwner.List.Remove(Me)
        End Sub
    End Class

    ' The master category list of the session.
    Public Class Categories
        Friend ReadOnly List As New List(Of Category)

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' By name or number (1-based).
        Default Public ReadOnly Property Item(Index As Object) As Category
            Get
                If TypeOf Index Is String Then
                    Dim c As Category = List.FirstOrDefault(Function(x) SameText(x.Name, CStr(Index)))
                    If c Is Nothing Then Throw NotFound("category " & CStr(Index))
                    Return c
                End If
                Return At(List, Index)
            End Get
        End Property

        ' Throws when a category of that name (any case) exists.
        Public Function Add(Name As String, Optional Color As Object = Nothing, Optional ShortcutKey As Object = Nothing) As Category
            If List.Any(Function(x) SameText(x.Name, Name)) Then Throw Fail("The category " & Name & " already exists.")
            Dim c As New Category(Name)
            List.Add(c)
            Return c
        End Function

        Public Sub Remove(Index As Object)
            List.Remove(Item(Index))
        End Sub
    End Class

    Public Class Category

        Friend Sub New(name As String)
            _Name = name
        End Sub

        Public ReadOnly Property Name As String
    End Class

End Namespace
