' Stand-in for Outlook/Office (enumerations of the Outlook object model, with their real values), for the EmailTags
' add-in, its host and tests. Not the real object model.
Namespace Microsoft.Office.Interop.Outlook

    Public Enum OlDefaultFolders
        olFolderDeletedItems = 3
        olFolderOutbox = 4
        olFolderSentMail = 5
        olFolderInbox = 6
        olFolderCalendar = 9
        olFolderContacts = 10
        olFolderNotes = 12
        olFolderTasks = 13
        olFolderDrafts = 16
    End Enum

    Public Enum OlObjectClass
        olMail = 43
    End Enum

    Public Enum OlItemType
        olMailItem = 0
        olAppointmentItem = 1
        olContactItem = 2
        olTaskItem = 3
        olNoteItem = 5
        olPostItem = 6
    End Enum

    Public Enum OlBodyFormat
        olFormatUnspecified = 0
        olFormatPlain = 1
        olFormatHTML = 2
    End Enum

    Public Enum OlSearchScope
        olSearchScopeCurrentFolder = 0
        olSearchScopeAllFolders = 1
    End Enum

    Public Enum OlFolderDisplayMode
        olFolderDisplayNormal = 0
    End Enum

    Public Enum OlCategoryColor
        olCategoryColorNone = 0
    End Enum

    Public Enum OlUserPropertyType
        olText = 1
    End Enum

    Public Enum OlNavigationModuleType
        olModuleMail = 0
    End Enum

    Public Enum OlGroupType
        olFavoriteFoldersGroup = 4
    End Enum

End Namespace
