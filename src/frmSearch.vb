' Lets the user build a comma-separated tag list and runs an Outlook category search over all
' folders, the current folder, or a folder picked in a combo box. On load, a scroll panel is
' filled with link labels built from the most recent suggestion rows. A toggle link switches the
' panel between those suggestions and every known tag. Clicking any panel link appends its tags to
' the tag box, skipping tags already there. The panel's message filter is added on each activation
' and removed on deactivation, so those two handlers must stay paired. Option Compare Text makes =
' and <> case-insensitive here, but .Equals and Array.IndexOf are still case-sensitive.
Option Compare Text

Imports EmailTags.CompanyUtils.Forms

Public Class frmSearch

    ''' <summary>
    ''' One delimiter is used everywhere: for splitting user input, suggestion rows and link data,
    ''' and for building the search string.
    ''' </summary>
    Private Const strDelimeter As String = ","
    ''' <summary>
    ''' lnklblShowAll.Tag holds the panel's current mode and its Text holds the opposite mode, so
    ''' Tag = SHOW_ALL means the panel is listing every tag.
    ''' </summary>
    Private Const SHOW_ALL As String = "Show All Tags"
    Private Const SHOW_SUGGESTION_ONLY As String = "Show Suggestion Only"

    ''' <summary>
    ''' A new filter is created on every activation; the Deactivate handler removes the most recent
    ''' one.
    ''' </summary>
    Private filter As ScrollPanelMessageFilter

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        ' Search closes the form only when a search actually runs, so blank input or a failed
        ' folder lookup keeps the dialog open.
        Search(CorrectTags(Me.txtTag1.Text.Trim()))
       
    End Sub

    ''' <summary>
    ''' Drops empty and whitespace-only entries and trims each tag, e.g. "Work,,Home, " becomes
    ''' "Work,Home"; an empty string comes back as it is.
    ''' </summary>
    Private Function CorrectTags(ByVal strRawTags As String) As String

        Dim strTags() As String
        Dim i As Integer
        Dim strTag As String
        Dim strNewCleanTags As String = strRawTags

        Try

            strTags = Split(strRawTags, strDelimeter)
            strTag = ""
            ' For empty input the loop is skipped and "" is returned as it was passed in.
            If strNewCleanTags.Length > 0 Then

                strNewCleanTags = ""
                For i = 0 To strTags.Length - 1

                    strTag = strTags(i).Trim()
                    If Not strTag.Equals("") Then

                        '-- Join Categories to string (avoiding leading comma), but don't want tags with no value
                        '-- Appear inbetween commas e.g. Work,,,,Home.
                        strNewCleanTags &= IIf(strNewCleanTags.Equals(""), strTag, strDelimeter & strTag)

                    End If

                Next

            End If

            CorrectTags = strNewCleanTags

        Catch ex As Exception
            ' If anything fails, the raw text is returned uncleaned rather than losing the user's
            ' input.
            CorrectTags = strRawTags
        End Try

    End Function

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub txtTag1_ControlValidated(ByVal EnterPressed As Boolean) Handles txtTag1.ControlValidated

    End Sub

    ''' <summary>
    ''' Routes messages through a filter tied to pnlRecentlyUsed so the panel can manage scrolling
    ''' while the form is active.
    ''' </summary>
    Private Sub frmSearch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        '-- Get focus onto panel so you can manage scrolling.
        filter = New ScrollPanelMessageFilter(Me.pnlRecentlyUsed)
        Application.AddMessageFilter(filter)
    End Sub

    Private Sub frmSearch_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        '-- Remove filter when form no longer active to enable other screen activity.
        Application.RemoveMessageFilter(filter)
    End Sub

    ''' <summary>
    ''' The folder list is filled before the panel, so the combo is ready even if loading
    ''' suggestions fails.
    ''' </summary>
    Private Sub frmSearch_Load(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) _
                               Handles Me.Load

        '-- Load Folder Selection list
        FolderListLoad(Me.cboFolder, Nothing)

        '-- Load Resently Used Tags and prepare for auto-complete use in searching
        LoadResentlyUsedSearch()

    End Sub

    ''' <summary>
    ''' Reads suggestion rows newest first, turns each row's categories into a sorted key, skips
    ''' keys already seen, and lays out one row of link labels per unique key. It stops after eight
    ''' unique keys. If g_clsSuggestions is Nothing the panel is left empty and no message is added
    ''' here.
    ''' </summary>
    Private Sub LoadResentlyUsedSearch()
        Dim dRowList() As DataRow
        Dim aryCategories() As String
        Dim i As Integer
        Dim strCategories As String = ""
        Dim j As Integer
        Dim lnk As LinkLabel
        ' Layout cursor: x moves right by each link's width plus 5, and y moves down one link
        ' height per row.
        Dim x As Integer = 1
        Dim y As Integer = 1
        Dim strNewItem As String = ""
        ' Unique sorted keys seen so far; this grows by one element per new key and also drives
        ' the eight-row limit.
        Dim aryUsedItems() As String = Nothing
        Dim lbl As Label

        Try

            If Not g_clsSuggestions Is Nothing Then

                '-- Set Valid value to True and define suggestions dataview.
                dRowList = g_clsSuggestions.DataTable.Select("", "dtmLastUsed DESC")
                ' The red message only appears when the table has no rows.
                If dRowList.Length > 0 Then

                    '-- convert and split to create Array of Categories, 
                    '-- after removing extraneous white space. 
                    For i = 1 To dRowList.Length

                        ' The loop is 1-based, so row i-1 is read.
                        strCategories = dRowList(i - 1)("strCategories")

                        '-- Just do a space and a comma[ can't do both at once!]
                        strCategories = strCategories.Replace(", ", strDelimeter)

                        ' Splitting always yields at least one element, so an empty category
                        ' string still produces a one-entry array.
                        aryCategories = strCategories.Split(strDelimeter)

                        If aryCategories.Length > 0 Then

                            '-- Turn list of cetegories into a unique key to avoid duplication at panel level.
                            Array.Sort(aryCategories)
                            strNewItem = Join(aryCategories, strDelimeter)

                            If aryUsedItems Is Nothing Then

                                ReDim aryUsedItems(0)
                                aryUsedItems(aryUsedItems.Length - 1) = strNewItem

                            Else

                                '-- Check to see if items has already been selected.
                                If Array.IndexOf(aryUsedItems, strNewItem) > -1 Then

                                    '-- Item already exists - don't add it again.
                                    Continue For

                                Else

                                    ' ReDim Preserve to the current Length adds exactly one slot;
                                    ' for example, 3 elements become 4, and the new key goes in
                                    ' the last one.
                                    ReDim Preserve aryUsedItems(aryUsedItems.Length)
                                    aryUsedItems(aryUsedItems.Length - 1) = strNewItem

                                End If

                            End If

                            '-- Used to offset the categories initially by -1 when no category tags exist. The reason for this
                            '-- is to create the '(All)' category link which defaults to the key strNewItem instead of (All) word. 
                            For j = -1 To aryCategories.Length - 1

                                ' A single-tag key would make "(All)" the same as its one tag
                                ' link, so it is skipped.
                                If j.Equals(-1) AndAlso aryCategories.Length.Equals(1) Then
                                    '-- No need to provide an (All) link label as no use.
                                    Continue For
                                End If

                                lnk = New LinkLabel
                                If j.Equals(-1) Then
                                    lnk.Text = "(All)"
                                    ' The link data for "(All)" is the whole sorted key, e.g.
                                    ' "Home,Work", which the click handler splits back into tags.
                                    lnk.Links.Add(0, Len(lnk.Text), strNewItem)
                                Else
                                    lnk.Text = aryCategories(j).Trim()
                                    lnk.Links.Add(0, Len(lnk.Text), aryCategories(j).Trim())
                                End If

                                Me.pnlRecentlyUsed.Controls.Add(lnk)
                                lnk.Width = lnk.PreferredWidth
                                lnk.Location = New System.Drawing.Point(x, y)
                                ' Every panel link shares this handler; ClearPanelControls
                                ' detaches it before disposing the link.
                                AddHandler lnk.LinkClicked, AddressOf lnkRecentlyUsedClick
                                x = x + lnk.Width + 5

                            Next

                        End If

                        ' lnk is the last link created in this row, and every unique row creates
                        ' at least one, so its height sets the next row's y; e.g. y=1 with height
                        ' 17 gives 18.
                        y = (y + lnk.ClientSize.Height)
                        x = 1

                        '-- Exit loop has enough suggestions.
                        If aryUsedItems.Length >= 8 Then Exit For

                    Next

                Else

                    lbl = New Label
                    Me.pnlRecentlyUsed.Controls.Add(lbl)
                    lbl.Text = "No recently used tags available!"
                    lbl.ForeColor = Color.Red
                    lbl.Width = lbl.PreferredWidth
                    lbl.Location = New System.Drawing.Point(10, 10)

                End If

            End If

        Catch ex As Exception
            ' On failure, links already added stay in the panel.
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Appends the tags from a clicked link to txtTag1. The existing text is split but not trimmed,
    ''' and entries are compared exactly. For example, with text "Work" and link data "Home,Work",
    ''' the result is "Work,Home".
    ''' </summary>
    Private Sub lnkRecentlyUsedClick(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Dim i As Integer
        Dim aryUsedTags() As String
        Dim aryNewTagsLst() As String
        Dim strNewTags As String = ""
        Dim strNewTag As String = ""

        Try

            ' LinkData is an Object and is converted to String here; it holds either one tag or a
            ' comma-joined key.
            strNewTags = e.Link.LinkData
            aryUsedTags = Split(Me.txtTag1.Text, strDelimeter)

            If strNewTags.Contains(strDelimeter) Then

                aryNewTagsLst = Split(strNewTags, strDelimeter)
                For i = 0 To aryNewTagsLst.Length - 1
                    
                    strNewTag = aryNewTagsLst(i)
                    If Array.IndexOf(aryUsedTags, strNewTag) < 0 Then
                        '-- item is not being used
                        Me.txtTag1.Text = IIf(Me.txtTag1.Text.Trim.Equals(""), strNewTag, IIf(Me.txtTag1.Text.EndsWith(strDelimeter), Me.txtTag1.Text.Trim() & strNewTag, Me.txtTag1.Text.Trim() & strDelimeter & strNewTag))
                        ' Re-splitting means later tags from the same key are checked against the
                        ' tags just appended.
                        aryUsedTags = Split(Me.txtTag1.Text, strDelimeter)
                    End If

                Next
            Else

                If Array.IndexOf(aryUsedTags, strNewTags) < 0 Then
                    '-- item is not being used
                    Me.txtTag1.Text = IIf(Me.txtTag1.Text.Trim.Equals(""), strNewTags, IIf(Me.txtTag1.Text.EndsWith(strDelimeter), Me.txtTag1.Text.Trim() & strNewTags, Me.txtTag1.Text.Trim() & strDelimeter & strNewTags))
                End If

            End If

            ' The caret is moved to the end of the inner text box so the user can keep typing
            ' after the appended tags.
            Me.txtTag1.txtMain.Focus()
            Me.txtTag1.txtMain.SelectionStart = Me.txtTag1.txtMain.Text.Length

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Hands the combo to FolderChanged whenever the selected folder changes.
    ''' </summary>
    Private Sub cboFolder_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFolder.SelectedValueChanged
        FolderChanged(Me.cboFolder)
    End Sub

    ''' <summary>
    ''' Builds one category clause per tag, e.g. "Work,Home" becomes category:="Work"
    ''' category:="Home", then searches in the scope chosen by the option buttons. Being Public, it
    ''' can also be called from outside the form.
    ''' </summary>
    Public Sub Search(ByVal strIn As String)

        Dim strSearch As String = ""
        Dim strStoreID As String = ""
        Dim strFolderID As String = ""

        Try

            ' Whitespace-only input shows the prompt and leaves the dialog open.
            If strIn.Trim() <> "" Then

                strSearch = strIn.Trim()
                ' Spaces around commas are not stripped here; the OK path has already trimmed them
                ' in CorrectTags.
                strSearch = strSearch.Replace(strDelimeter, """ category:=""")
                strSearch = "category:=""" & strSearch & """"

                '-- Note - removed both the "category & "*" in code is pared down to enable simpler category searches.
                If (Me.optAll.Checked = True) Then
                    golApp.ActiveExplorer.Search(strSearch, Microsoft.Office.Interop.Outlook.OlSearchScope.olSearchScopeAllFolders)

                Else

                    If (Me.optCurrent.Checked = True) Then
                        golApp.ActiveExplorer.Search(strSearch, Microsoft.Office.Interop.Outlook.OlSearchScope.olSearchScopeCurrentFolder)

                    Else

                        ' If FolderIDGet returns False, no search runs and the dialog stays open.
                        If FolderIDGet(strFolderID, strStoreID, True, Me.cboFolder) Then
                            'at this point we are ready to call the Outlook search method
                            'only if a folder was selected.

                            golApp.ActiveExplorer.CurrentFolder = golApp.Session.GetFolderFromID(strFolderID, strStoreID)
                            ' Pending messages are pumped only when g_OutlookVersion exceeds 14,
                            ' after switching folders and before searching.
                            If g_OutlookVersion > 14 Then Application.DoEvents()
                            ' Current-folder scope now means the folder just selected from the
                            ' combo.
                            golApp.ActiveExplorer.Search(strSearch, Microsoft.Office.Interop.Outlook.OlSearchScope.olSearchScopeCurrentFolder)

                        Else
                            ' Leaving here skips Me.Close, so the dialog stays open for another
                            ' choice.
                            Exit Sub
                        End If

                    End If

                End If

                ' The dialog closes after any search that was run, whichever scope was used.
                Me.Close()

            Else

                MsgBox("Please enter a tag that you wish to search for!", MsgBoxStyle.Information, "What tag do you want? - " & g_AppTitle)

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The form has no standard title bar to drag, so pressing on the form or tblTitle records the
    ''' cursor position within the pressed control as the drag offset.
    ''' </summary>
    Private Sub frmSearch_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, tblTitle.MouseDown

        '-- Drag and Drop
        If e.Button = Windows.Forms.MouseButtons.Left Then
            blnFormDragging = True
            mouseoffset = e.Location
        End If

    End Sub

    Private Sub frmSearch_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, tblTitle.MouseMove

        '-- Drag and drop
        If e.Button = Windows.Forms.MouseButtons.Left _
        AndAlso blnFormDragging = True Then
            ' The form moves by the cursor's change from the offset; e.g. offset (10,5) with the
            ' cursor at (14,7) moves the form by (4,2).
            Me.Location = New System.Drawing.Point(Me.Location.X + e.X - mouseoffset.X, Me.Location.Y + e.Y - mouseoffset.Y)
        End If

    End Sub

    ''' <summary>
    ''' Only the form's MouseUp clears the flag, but MouseMove also needs the left button held, so a
    ''' release over tblTitle still stops the drag.
    ''' </summary>
    Private Sub frmSearch_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        '-- Drag and drop
        blnFormDragging = False
    End Sub

    Private mouseoffset As Point
    Private blnFormDragging As Boolean = False

    Private Sub frmSearch_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        '-- During Activation - set focus onto TextBoxList.
        Try
            ' Focus failures are ignored because the form is still usable without focus.
            txtTag1.Focus()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub pnlRecentlyUsed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlRecentlyUsed.Click
        '-- Setting the control to focus so that a screen drawing event does not occur at Screen by mistake.
        Me.pnlRecentlyUsed.Select()

    End Sub

    ''' <summary>
    ''' Toggles the panel. A Tag of Nothing counts as suggestion mode, so the first click shows all
    ''' tags.
    ''' </summary>
    Private Sub lnklblShowAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblShowAll.LinkClicked

        Dim lbl As Label

        Try

            If (Me.lnklblShowAll.Tag Is Nothing) OrElse (Me.lnklblShowAll.Tag.Equals(SHOW_SUGGESTION_ONLY)) Then

                LoadAllTags()

                Me.lnklblShowAll.Text = SHOW_SUGGESTION_ONLY
                Me.lnklblShowAll.Tag = SHOW_ALL
                Me.lblRecentlyUsed.Text = "All Tags (Click to choose)"

            Else

                ClearPanelControls()
                LoadResentlyUsedSearch()

                ' This covers the case where LoadResentlyUsedSearch adds nothing, such as when
                ' g_clsSuggestions is Nothing.
                If Me.pnlRecentlyUsed.Controls.Count = 0 Then
                    lbl = New Label
                    Me.pnlRecentlyUsed.Controls.Add(lbl)
                    lbl.Text = "No recently used tags available!"
                    lbl.ForeColor = Color.Red
                    lbl.Width = lbl.PreferredWidth
                    lbl.Location = New System.Drawing.Point(10, 10)
                End If

                Me.lnklblShowAll.Text = SHOW_ALL
                Me.lnklblShowAll.Tag = SHOW_SUGGESTION_ONLY
                Me.lblRecentlyUsed.Text = "Recently used Tags (Click to choose)"

            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, g_AppTitle)
        End Try

        ' This is a separate Try, so focus returns to the tag box even if reloading the panel
        ' failed.
        Try

            Me.txtTag1.txtMain.Focus()
            Me.txtTag1.txtMain.SelectionStart = Me.txtTag1.txtMain.Text.Length

        Catch innerexception As Exception
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the panel contents with one link per tag in ascending order, stacked in a single
    ''' column at x=1.
    ''' </summary>
    Private Sub LoadAllTags()
        Dim dRowList() As DataRow
        Dim strItem As String = ""
        Dim i As Integer
        Dim x As Integer = 1
        Dim y As Integer = 1
        Dim lnk As LinkLabel
        Dim lbl As Label

        Try

            ClearPanelControls()

            dRowList = g_clsTags.DataTable.Select("", "strTag ASC")
            If dRowList.Length > 0 Then

                For i = 1 To dRowList.Length

                    strItem = dRowList(i - 1)("strTag").ToString().Trim()

                    lnk = New LinkLabel
                    lnk.Text = strItem
                    lnk.Links.Add(0, Len(lnk.Text), strItem)
                    Me.pnlRecentlyUsed.Controls.Add(lnk)
                    lnk.Width = lnk.PreferredWidth
                    lnk.Location = New System.Drawing.Point(x, y)
                    AddHandler lnk.LinkClicked, AddressOf lnkRecentlyUsedClick
                    y = y + lnk.Height

                Next

            End If

            ' This runs both when the table is empty and when rows existed but no link could be
            ' added.
            If Me.pnlRecentlyUsed.Controls.Count = 0 Then
                lbl = New Label
                Me.pnlRecentlyUsed.Controls.Add(lbl)
                lbl.Text = "No tags are available!"
                lbl.ForeColor = Color.Red
                lbl.Width = lbl.PreferredWidth
                lbl.Location = New System.Drawing.Point(10, 10)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, g_AppTitle)
        End Try

    End Sub

    ''' <summary>
    ''' Works backwards because removing a control shifts the indexes of the ones after it. Each
    ''' control is detached from the panel and disposed, labels included.
    ''' </summary>
    Private Sub ClearPanelControls()
        Dim ctrl As Control = Nothing
        Dim lnk As LinkLabel = Nothing

        Try
            For i As Integer = Me.pnlRecentlyUsed.Controls.Count - 1 To 0 Step -1
                ctrl = Me.pnlRecentlyUsed.Controls(i)
                If TypeOf ctrl Is LinkLabel Then
                    lnk = Me.pnlRecentlyUsed.Controls(i)
                    RemoveHandler lnk.LinkClicked, AddressOf lnkRecentlyUsedClick
                    lnk = Nothing
                End If
                Me.pnlRecentlyUsed.Controls.Remove(ctrl)
                ctrl.Dispose()
                ctrl = Nothing
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, g_AppTitle)
        End Try

    End Sub

    Private Sub optFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFolder.CheckedChanged
        ' The folder combo is only usable while the specific-folder option is selected.
        Me.cboFolder.Enabled = Me.optFolder.Checked
    End Sub

    ''' <summary>
    ''' Hides the panel caption and toggle link while the tag box's list is dropped down.
    ''' </summary>
    Private Sub txtTag1_ListDown(ByVal ListDown As Boolean) Handles txtTag1.ListDown
        Me.lblRecentlyUsed.Visible = Not ListDown
        Me.lnklblShowAll.Visible = Not ListDown
    End Sub

    ''' <summary>
    ''' After the modal tag maintenance form closes, the panel is rebuilt only in all-tags mode,
    ''' while the auto-complete list is always reloaded.
    ''' </summary>
    Private Sub tsmnuMaintainTagsList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuMaintainTagsList.Click

        Dim frm As frmTagList

        Try

            frm = New frmTagList
            frm.MaintenanceMode = True
            frm.ShowDialog()
            frm.Close()
            frm.Dispose()

            '-- Update autuo-complete list if new tags or deleted tags have occurred.
            If Not Me.lnklblShowAll.Tag Is Nothing AndAlso Me.lnklblShowAll.Tag.Equals(SHOW_ALL) Then
                LoadAllTags()
            End If
            txtTag1.ReloadAutoCompleteList()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            frm = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Refreshes in the same way as the maintenance menu. Dispose is in Finally so the dialog is
    ''' released even if the refresh fails.
    ''' </summary>
    Private Sub tsmnuSyncTags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuSyncTags.Click

        Dim frmConfirm As frmCategoryTagConfirm

        frmConfirm = New frmCategoryTagConfirm

        Try

            frmConfirm.ShowDialog()

            '-- Update autuo-complete list if new tags or deleted tags have occurred.
            If Not Me.lnklblShowAll.Tag Is Nothing AndAlso Me.lnklblShowAll.Tag.Equals(SHOW_ALL) Then
                LoadAllTags()
            End If
            txtTag1.ReloadAutoCompleteList()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            frmConfirm.Dispose()
            frmConfirm = Nothing
        End Try

    End Sub

End Class
