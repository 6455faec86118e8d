Option Compare Text

Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' The options dialog: the stored preferences (saved only by OK), the archive bucket list (each
''' change is saved at once, as frmFolderAdd saves its own) and the way to the tag list. The tour
''' button closes the dialog with its Tag set to "True"; the caller then runs the tour again.
''' </summary>
Public Class frmSettings

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkAutoSuggest.Checked = AutoSuggestGet()
        chkMarkRead.Checked = MarkReadGet()
        chkShowReminders.Checked = ShowRemindersGet()
        chkFileOriginalReplies.Checked = FileOriginalRepliesGet()
        chkUpdateMasterCategory.Checked = UpdateMasterCategoryGet()
        chkSendPrompt.Checked = SendPromptGet()
        chkSaveSendCopy.Checked = SaveSendCopyGet()
        chkStartUpDoNotShow.Checked = StartUpDoNotShowGet()
        BucketsLoad()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        AutoSuggestSet(chkAutoSuggest.Checked)
        MarkReadSet(chkMarkRead.Checked)
        ShowRemindersSet(chkShowReminders.Checked)
        FileOriginalRepliesSet(chkFileOriginalReplies.Checked)
        UpdateMasterCategorySet(chkUpdateMasterCategory.Checked)
        SendPromptSet(chkSendPrompt.Checked)
        SaveSendCopySet(chkSaveSendCopy.Checked)
        StartUpDoNotShowSet(chkStartUpDoNotShow.Checked)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdShowTour_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowTour.Click
        ' The callers read this Tag after ShowDialog returns and run the tour themselves.
        cmdShowTour.Tag = "True"
        Me.Close()
    End Sub

    Private Sub cmdTagList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTagList.Click
        Dim frm As frmTagList

        Try
            frm = New frmTagList
            frm.ShowDialog()
            frm.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            frm = Nothing
        End Try
    End Sub

    ''' <summary>Fills the list with one line per archive folder row: name, path and default role.</summary>
    Private Sub BucketsLoad()
        Dim item As ListViewItem

        lvwBuckets.Items.Clear()
        If g_clsArchiveFolders Is Nothing Then Exit Sub
        For Each row As DataRow In g_clsArchiveFolders.DataTable.Rows
            item = lvwBuckets.Items.Add(CStr(row.Item("strName")))
            item.SubItems.Add(CStr(row.Item("strPath")))
            ' Same captions as the Goto Bucket menus: "2" received, "1" sending, other non-zero both.
            Select Case CStr(row.Item("strDefaultFor"))
                Case "0", ""
                    item.SubItems.Add("")
                Case "2"
                    item.SubItems.Add(strDefaultINTag.Trim)
                Case "1"
                    item.SubItems.Add(strDefaultOUTTag.Trim)
                Case Else
                    item.SubItems.Add(strDefaultTag.Trim)
            End Select
            item.Tag = row
        Next
    End Sub

    ''' <summary>Has the Goto Bucket menus rebuilt: the ribbon, and the Outlook 2007 dropdowns.</summary>
    Private Sub BucketMenusRefresh()
        If Not m_ERibbon Is Nothing Then m_ERibbon.Invalidate()
        If Not g_colExplWrap Is Nothing Then
            For Each objExplWrap As clsExplWrap In g_colExplWrap
                objExplWrap.blnGotoBucketDropdownUpdated = False
            Next
        End If
    End Sub

    ''' <summary>Puts the selected row into g_clsArchiveFolders' entry fields; False when none is selected.</summary>
    Private Function SelectedBucketToEntry() As Boolean
        Dim row As DataRow

        If lvwBuckets.SelectedItems.Count = 0 Then Return False
        row = lvwBuckets.SelectedItems(0).Tag
        With g_clsArchiveFolders
            .Path = row.Item("strPath")
            .Name = row.Item("strName")
            .FolderID = row.Item("strFolderID")
            .StoreID = row.Item("strStoreID")
            .DefaultFolderFor = CInt(row.Item("strDefaultFor"))
        End With
        Return True
    End Function

    Private Sub lvwBuckets_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwBuckets.SelectedIndexChanged
        If SelectedBucketToEntry() Then cboDefault.SelectedIndex = g_clsArchiveFolders.DefaultFolderFor
    End Sub

    Private Sub cboDefault_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDefault.SelectionChangeCommitted
        If Not SelectedBucketToEntry() Then Exit Sub
        ' The role number is the list index (0 none, 1 sending, 2 received, 3 both); Upate takes
        ' the role from any other row holding it and saves the list.
        g_clsArchiveFolders.DefaultFolderFor = cboDefault.SelectedIndex
        g_clsArchiveFolders.Upate()
        BucketsLoad()
        BucketMenusRefresh()
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        Dim objFolder As Outlook.MAPIFolder = Nothing

        ' frmFolderAdd, opened by BrowseToAddBucket, saves the new bucket itself.
        If BrowseToAddBucket(objFolder) Then
            BucketsLoad()
            BucketMenusRefresh()
        End If
    End Sub

    Private Sub cmdRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemove.Click
        If Not SelectedBucketToEntry() Then Exit Sub
        ' Delete works on the entry fields and changes the table in memory only, so the list is
        ' saved here.
        With g_clsArchiveFolders
            If .Delete(.FolderID, .StoreID) Then .SaveEmail(.DataTable)
        End With
        BucketsLoad()
        BucketMenusRefresh()
    End Sub

End Class
