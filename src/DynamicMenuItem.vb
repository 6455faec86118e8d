' Wraps one Office command bar control and, when that control is a button, handles its Click event
' by reading the marker text in the button's Tag. A tag containing ":GotoBucket:" selects or opens
' a folder: a row of the archive-folders table, the inbox, or a folder the user browses to. A tag
' containing ":OneClickSuggestion:" runs the one-click tag action for a suggestion index. Any
' other tag shows the search form, or runs a stored recent search when it carries
' ":ReacentSearch:". In each case, everything after the marker must convert to an integer, because
' the remainder of the tag is parsed with CInt.
Option Compare Text
Option Explicit On
Option Strict On
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core

Public Class DynamicMenuItem
    ''' <summary>
    ''' Declared WithEvents so that a button assigned through aControl has its Click routed to
    ''' myButton_Click; only button controls are stored here.
    ''' </summary>
    Public WithEvents myButton As CommandBarButton
    ''' <summary>
    ''' Holds a control of any other type, which gets no click handling.
    ''' </summary>
    Private myControl As CommandBarControl

    ''' <summary>
    ''' The getter prefers the button once one is set. If a button is assigned and then a
    ''' non-button, the button is still returned.
    ''' </summary>
    Public Property aControl() As CommandBarControl
        Get
            If myButton IsNot Nothing Then
                Return myButton
            Else
                Return myControl
            End If
        End Get
        Set(ByVal value As CommandBarControl)
            ' Dispatches on the control's reported Type, so DirectCast runs only on controls that
            ' report msoControlButton.
            If value.Type = MsoControlType.msoControlButton Then
                myButton = DirectCast(value, CommandBarButton)
            Else
                myControl = value
            End If
        End Set
    End Property

    Private Sub myButton_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles myButton.Click
        Dim frmSearch As frmSearch
        Dim lngBucketIndex As Integer = -1
        ' Zero means no recent-search index, which leads to showing the search form instead of
        ' running a search.
        Dim lngRecentSearchIndex As Integer = 0
        Dim objExplWrap As clsExplWrap
        Dim mapiFolderToSearch As Outlook.MAPIFolder = Nothing
        Dim myExplorer As Outlook.Explorer = Nothing
        Dim strFolderID As String = ""
        Dim strStoreID As String = ""
        Dim myFolder As Outlook.MAPIFolder = Nothing
        Dim strTag As String = ""
        Dim lngLoop As Integer

        ' supports Get/GoTo Bucket & One-Click & Recent Search & Search
        If Ctrl.Tag IsNot Nothing AndAlso Ctrl.Tag.ToString.Contains(":GotoBucket:") Then
            Try
                strTag = Ctrl.Tag.ToString
                ' For example, a tag "Bucket:GotoBucket:3" gives 3, which is row 3 of the
                ' archive-folders table; -1 selects the inbox and -2 lets the user browse for a
                ' folder. A remainder that is not numeric throws and is reported by the outer
                ' Catch.
                lngBucketIndex = CInt(strTag.Substring(strTag.IndexOf(":GotoBucket:") + Len(":GotoBucket:")))
                ' Nothing is opened unless the archive folders are loaded, and this holds for the
                ' inbox index as well.
                If g_clsArchiveFolders Is Nothing = False Then
                    If lngBucketIndex.Equals(-1) Then
                        mapiFolderToSearch = golApp.GetNamespace("MAPI").GetDefaultFolder(Microsoft.Office.Interop.Outlook.OlDefaultFolders.olFolderInbox)
                    ElseIf lngBucketIndex.Equals(-2) Then
                        ' get the bucket to get bucket's properties
                        If BrowseToAddBucket(myFolder) = True Then
                            mapiFolderToSearch = myFolder
                            Try
                                ' After a folder is added, each explorer wrapper's goto-bucket
                                ' dropdown flag is set to False when g_OutlookVersion is below 14.
                                ' Errors in this loop are swallowed, so the chosen folder is still
                                ' shown.
                                If g_OutlookVersion < 14 Then  ' 2007 or below
                                    For lngLoop = 1 To g_colExplWrap.Count
                                        objExplWrap = DirectCast(g_colExplWrap.Item(lngLoop), clsExplWrap)
                                        With objExplWrap
                                            .blnGotoBucketDropdownUpdated = False
                                        End With
                                    Next
                                End If
                            Catch
                            Finally
                                objExplWrap = Nothing
                            End Try
                        Else
                            ' do nothing
                        End If
                    Else
                        ' The index is a zero-based row position in the archive-folders table, and
                        ' the folder is looked up by the entry and store IDs stored in that row.
                        strFolderID = CStr(g_clsArchiveFolders.DataTable.Rows(lngBucketIndex).Item("strFolderID"))
                        strStoreID = CStr(g_clsArchiveFolders.DataTable.Rows(lngBucketIndex).Item("strStoreID"))
                        Try
                            mapiFolderToSearch = golApp.GetNamespace("MAPI").GetFolderFromID(strFolderID, strStoreID)
                        Catch ex As Exception
                            mapiFolderToSearch = Nothing
                            MsgBox("The Bucket/Folder could not be found." & vbNewLine & vbNewLine _
                                   & "It may have been deleted/moved or the Outlook data file may not" _
                                   & " have been connected to your Outlook." _
                                   , MsgBoxStyle.Information, "Bucket/Folder not found - " & g_AppTitle)
                            ' When the lookup fails, the user is told and the handler stops;
                            ' Finally still clears the references.
                            Exit Sub
                        End Try
                    End If
                    ' Covers a browse that was cancelled, where no folder was chosen.
                    If mapiFolderToSearch Is Nothing Then
                        Exit Sub
                    End If
                    ' Holding Shift opens the folder in a new explorer window; otherwise the
                    ' active explorer switches to it.
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        Try
                            myExplorer = mapiFolderToSearch.GetExplorer(Outlook.OlFolderDisplayMode.olFolderDisplayNormal)
                            CType(myExplorer, Outlook._Explorer).Activate()
                        Catch olkEx As Exception
                            MsgBox(olkEx.Message)
                        End Try
                    Else
                        ' supports search by Navigation Bucket; and let user enter more words to complete a search
                        golApp.ActiveExplorer.SelectFolder(mapiFolderToSearch)
                        golApp.ActiveExplorer.Display()
                    End If
                End If
            Catch olkEx As Exception
                MsgBox(olkEx.Message)
            Finally
                mapiFolderToSearch = Nothing
                myExplorer = Nothing
                myFolder = Nothing
            End Try
            Exit Sub
        ElseIf Ctrl.Tag IsNot Nothing AndAlso Ctrl.Tag.ToString.Contains(":OneClickSuggestion:") Then
            ' supports One-Click Duplicate Tags finder
            If LicenseCheckAndDisplay() = False Then
                ' Without a license, the one-click action does not run.
                Exit Sub
            End If
            strTag = Ctrl.Tag.ToString
            ' Uses the same parsing as the bucket case: the integer after ":OneClickSuggestion:"
            ' is the suggestion index.
            lngBucketIndex = CInt(strTag.Substring(strTag.IndexOf(":OneClickSuggestion:") + Len(":OneClickSuggestion:")))
            Try
                ' EmailTagOneClick_Click runs only when the suggestion at that index is found.
                If g_clsSuggestions.FindAll_GetItemAt(lngBucketIndex) = True Then
                    Call EmailTagOneClick_Click(True)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        Else
            ' supports Search
            strTag = ""
            If Ctrl.Tag IsNot Nothing Then
                strTag = Ctrl.Tag.ToString
                If strTag.Contains(":ReacentSearch:") Then
                    ' For example, a tag ending ":ReacentSearch:2" runs the search for recent tag
                    ' 2.
                    lngRecentSearchIndex = CInt(strTag.Substring(strTag.IndexOf(":ReacentSearch:") + Len(":ReacentSearch:")))
                Else
                    lngRecentSearchIndex = 0
                End If
            Else
                lngRecentSearchIndex = 0
            End If

            If lngRecentSearchIndex.Equals(0) Then
                ' show search form
                If golApp.ActiveExplorer.Selection.Count > 0 Then
                    Try
                        frmSearch = New frmSearch
                        frmSearch.ShowDialog()
                        frmSearch.Dispose()
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    Finally
                        frmSearch = Nothing
                    End Try
                End If
            Else
                ' do search
                Try
                    ' The form is created only so that Search can be called; it is not shown here.
                    frmSearch = New frmSearch
                    frmSearch.Search(g_clsRecentTags.GetTag(lngRecentSearchIndex))
                Catch ex As Exception
                    MsgBox(ex.Message)
                Finally
                    frmSearch = Nothing
                End Try
            End If
        End If
    End Sub
End Class
