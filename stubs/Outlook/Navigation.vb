' Stand-in for Outlook/Office (the navigation pane's Favorites, as far as adding a folder to them), for the EmailTags
' add-in, its host and tests. Not the real object model. The favourites list is per NameSpace.
Namespace Microsoft.Office.Interop.Outlook

    Public Class NavigationPane
        Private ReadOnly mNS As [NameSpace]

        Friend Sub New(ns As [NameSpace])
            mNS = ns
        End Sub

        Public ReadOnly Property Modules As NavigationModules
            Get
                Return New NavigationModules(mNS)
            End Get
        End Property
    End Class

    Public Class NavigationModules
        Private ReadOnly mNS As [NameSpace]

        Friend Sub New(ns As [NameSpace])
            mNS = ns
        End Sub

        ' Only the mail module exists here; other types give Nothing.
        Public Function GetNavigationModule(ModuleType As OlNavigationModuleType) As NavigationModule
            Return If(ModuleType = OlNavigationModuleType.olModuleMail, New MailModule(mNS), Nothing)
        End Function
    End Class

    Public Class NavigationModule
        Friend ReadOnly NS As [NameSpace]

        Friend Sub New(ns As [NameSpace])
            Me.NS = ns
        End Sub
    End Class

    Public Class MailModule
        Inherits NavigationModule

        Friend Sub New(ns As [NameSpace])
            MyBase.New(ns)
        End Sub

        Public ReadOnly Property NavigationGroups As NavigationGroups
            Get
                Return New NavigationGroups(NS)
            End Get
        End Property
    End Class

    Public Class NavigationGroups
        Private ReadOnly mNS As [NameSpace]

        Friend Sub New(ns As [NameSpace])
            mNS = ns
        End Sub

        ' Only the Favorites group exists here; other types give Nothing.
        Public Function GetDefaultNavigationGroup(DefaultFolderGroup As OlGroupType) As NavigationGroup
            Return If(DefaultFolderGroup = OlGroupType.olFavoriteFoldersGroup, New NavigationGroup(mNS.Favorites), Nothing)
        End Function
    End Class

    Public Class NavigationGroup
        Public ReadOnly Property NavigationFolders As NavigationFolders

        Friend Sub New(folders As NavigationFolders)
            _NavigationFolders = folders
        End Sub
    End Class

    Public Class NavigationFolders
        Friend ReadOnly List As New List(Of NavigationFolder)

        ' Stand-in only: a folder was added (the explorer windows show the Favorites).
        Friend Event Changed()

        Friend Sub New()
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As NavigationFolder
            Get
                Return At(List, Index)
            End Get
        End Property

        Public Function Add(Folder As MAPIFolder) As NavigationFolder
            Dim n As New NavigationFolder(Folder)
            List.Add(n)
            RaiseEvent Changed()
            Return n
        End Function
    End Class

    Public Class NavigationFolder
        Public ReadOnly Property Folder As MAPIFolder

        Friend Sub New(folder As MAPIFolder)
            _Folder = folder
        End Sub
    End Class

End Namespace
