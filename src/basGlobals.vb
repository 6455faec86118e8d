Option Compare Text
Option Explicit On

Imports Microsoft.Office.Interop
Imports Office = Microsoft.Office.Core

''' <summary>
''' Run-time globals shared by the add-in (basGlobalSettings holds the compile-time constants) and
''' the small helpers the data layer calls.
''' </summary>
Module basGlobals
    Public golApp As Outlook.Application
    Public g_objOL As Outlook.Application
    Public g_objNS As Outlook.NameSpace
    Public g_AppTitle As String = "EmailTags"
    Public g_strProgID As String
    Public g_OutlookVersion As Integer

    Public g_colExplWrap As Collection
    Public g_colInspWrap As Collection
    Public g_WrapperID As Integer
    Public g_WrapperIDExpl As Integer

    Public g_clsTags As clsTags
    Public g_clsRecentTags As clsRecentTags
    Public g_clsSuggestions As clsSuggest
    Public g_clsArchiveFolders As clsArchiveFolder

    Public m_Ribbon As Office.IRibbonUI
    Public m_ERibbon As Office.IRibbonUI

    Public gReminderLastShown As Date

    ' Late-bound copy-protection component (CYLALIAEmailTags.CopyProtect) and Redemption session.
    Public clsArmCopy As Object
    Public gRDOSession As Object
    Public gblnGoogleApp As Boolean

    Public gLicenced As Boolean
    Public gDemo As Boolean
    Public gLicenseLoaded As Boolean
    Public gStartUpScreensShows As Boolean
    Public g_strNoInternetDeactEmail As String = ""

    Public objAutoUpdate As clsAutoUpdate

    ' Caption prefixes of archive buckets by strDefaultFor: "2" received, "1" sending, "3" both.
    Public Const strDefaultINTag As String = "[Default IN] "
    Public Const strDefaultOUTTag As String = "[Default OUT] "
    Public Const strDefaultTag As String = "[Default] "

    ''' <summary>Trace line; level 0 is a trace step, 10000 an error.</summary>
    Public Sub logLineAdd(ByVal strText As String, ByVal intLevel As Integer)
        Trace.WriteLine(Now.ToString("s") & " " & strText, CStr(intLevel))
    End Sub

    ''' <summary>Message box kept in front of the mail editor window.</summary>
    Public Function MessageBox4Word(ByVal strPrompt As String, ByVal Buttons As MsgBoxStyle, ByVal strTitle As String) As MsgBoxResult
        Return MsgBox(strPrompt, Buttons Or MsgBoxStyle.MsgBoxSetForeground, strTitle)
    End Function

    Public Function App_Major() As String
        Return CStr(Reflection.Assembly.GetExecutingAssembly().GetName().Version.Major)
    End Function

    Public Function App_Minor() As String
        Return CStr(Reflection.Assembly.GetExecutingAssembly().GetName().Version.Minor)
    End Function

    Public Function App_Revision() As String
        Return CStr(Reflection.Assembly.GetExecutingAssembly().GetName().Version.Build)
    End Function

    ''' <summary>
    ''' The folder holding the settings messages "Tags", "Suggestions" and "ArchiveFolders": a
    ''' subfolder of the default store's root, created on first use.
    ''' </summary>
    Public Function CreateProgSettingsFolder() As Outlook.MAPIFolder
        Dim objRoot As Outlook.MAPIFolder = golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Parent
        Try
            Return objRoot.Folders.Item(g_AppTitle & " Settings")
        Catch ex As Exception
            Return objRoot.Folders.Add(g_AppTitle & " Settings")
        End Try
    End Function

    ''' <summary>Reloads the recent tags and has every recent-search button asked again.</summary>
    Public Sub UpdateRecentSearchList()
        g_clsRecentTags.Load()
        InvalidateQuickSearchButtons("H")
        InvalidateQuickSearchButtons("S")
        InvalidateQuickSearchButtons("veldebextab_")
        If Not g_colExplWrap Is Nothing Then
            For Each objExplWrap As clsExplWrap In g_colExplWrap
                objExplWrap.blnRecentSearchBucketDropdownUpdated = False
            Next
        End If
    End Sub
End Module
