' Lets the user choose tags (Outlook categories) and a filing folder for one mail item or for the
' whole explorer selection, either when archiving or just before sending. Setting MailItem loads
' the folder list and pre-fills the tags, and Mode then reads that item to decide which controls
' appear, so MailItem has to be set before Mode, and CalledFrom before any button is clicked.
' Archive and tag clicks call TagAndFile and SuggestionUpdate directly, except a single-item
' archive, which only stores the chosen folder for a later TagnFileOnInspector call. Send clicks
' write an "ETSendnTag" user property and save the item instead of sending it. Option Compare Text
' makes "=" and Select Case comparisons case-insensitive, but calls to String.Equals stay
' case-sensitive.
Option Compare Text

Imports Microsoft.Office.Interop
Imports EmailTags.CompanyUtils.Forms

Public Class frmTagEmail

    ''' <summary>
    ''' Folder picked during a single-item archive. It stays Nothing until cmdArchive_Click resolves
    ''' a folder, and TagnFileOnInspector files into it.
    ''' </summary>
    Private oInsptArchiveFolder As Outlook.Folder = Nothing
    ''' <summary>
    ''' Set True only in the single-item branch of cmdArchive_Click, so the caller can tell that
    ''' filing is still pending for TagnFileOnInspector.
    ''' </summary>
    Public blnInsptTagnFile As Boolean = False

    ''' <summary>
    ''' Folder entry ID and store ID, passed with cboFolder to FolderIDGet before each archive or
    ''' send. An empty value in either one means no real folder is selected.
    ''' </summary>
    Private mFolderID As String
    Private mArchiveStoreID As String
    ''' <summary>
    ''' Set True in CategoriesLoad when a stored suggestion supplied the tags.
    ''' </summary>
    Private mSuggestionFound As Boolean = False
    ''' <summary>
    ''' Compared with "EXPLORER" (case-insensitive under Option Compare Text) to choose between
    ''' processing the active explorer selection and processing mMailItem alone.
    ''' </summary>
    Private mCalledFrom As String

    ''' <summary>
    ''' Client-area point where the left button went down. MouseMove shifts the form by the cursor's
    ''' distance from this point.
    ''' </summary>
    Private mouseoffset As Point
    Private Const strDelimeter As String = ","
    ''' <summary>
    ''' The two values lnklblShowAll.Tag takes, naming which view a click on the link switches to.
    ''' Tag starts as Nothing, which is handled like SHOW_SUGGESTION_ONLY.
    ''' </summary>
    Private Const SHOW_ALL As String = "Show All Tags"
    Private Const SHOW_SUGGESTION_ONLY As String = "Show Suggestion Only"
    ''' <summary>
    ''' Filter built in Load for the counterpart's address. It is kept so the suggestion view can be
    ''' rebuilt after showing all tags.
    ''' </summary>
    Private strFilterUsed As String = ""


    ''' <summary>
    ''' The setter fills cboFolder for the incoming item and then loads its categories. When the
    ''' categories are blank and AutoSuggestGet allows it, a stored suggestion can replace them and
    ''' also preselect the folder.
    ''' </summary>
    Public Property MailItem() As Outlook.MailItem
        Get
            Return mMailItem
        End Get
        Set(ByVal value As Outlook.MailItem)

            ' Receives value directly because mMailItem still holds the previous item at this
            ' point.
            FolderListLoad(cboFolder, value)

            mMailItem = value

            CategoriesLoad(mMailItem.Categories, AutoSuggestGet(), True)

        End Set
    End Property

    Private mMailItem As Outlook.MailItem
    Private strMode As String

    ''' <summary>
    ''' Shows or hides the buttons for archiving versus sending and sets the Enter and Esc buttons.
    ''' Select Case matches the mode case-insensitively, but FormClosed and the send handlers test
    ''' it with Equals, so callers must pass "SEND" or "SENDnTAG" in exactly that case. An unknown
    ''' mode only shows a message and is still stored.
    ''' </summary>
    Public Property Mode() As String
        Get
            Return strMode
        End Get
        Set(ByVal value As String)

            strMode = value
            Select Case strMode
                Case "ARCHIVE"
                    chkCopy.Visible = False
                    chkFileOriginalReplies.Visible = False
                    cmdSendTag.Visible = False
                    cmdCancelSend.Visible = False
                    cmdSendOnly.Visible = False
                    cmdSendDelete.Visible = False
                    cmdArchive.Visible = True
                    cmdTag.Visible = True
                    cmdClose.Visible = True
                    chkMarkRead.Visible = True
                    Me.CancelButton = cmdClose
                    Me.AcceptButton = cmdArchive
                    ' Restores the user's last mark-as-read choice, which cmdArchive_Click saves
                    ' with MarkReadSet.
                    chkMarkRead.Checked = MarkReadGet()
                    chkDoNotShowOnSend.Visible = False
                Case "SEND"
                    chkCopy.Visible = True
                    chkFileOriginalReplies.Visible = True

                    ' The file-original option is offered only when the reply still points to an
                    ' original item that can be found. For Outlook versions above 14 it is also
                    ' hidden and unchecked when the item is an inline response.
                    If ReplyToEmail() Then
                        If g_OutlookVersion > 14 AndAlso InLineResposeItem() Then
                            chkFileOriginalReplies.Checked = False
                            chkFileOriginalReplies.Visible = False
                        Else
                            chkFileOriginalReplies.Enabled = True
                        End If
                    Else
                        chkFileOriginalReplies.Checked = False
                        chkFileOriginalReplies.Visible = False
                    End If

                    cmdSendTag.Visible = True
                    cmdCancelSend.Visible = True
                    cmdSendOnly.Visible = True
                    cmdSendDelete.Visible = True
                    Me.CancelButton = cmdCancelSend
                    Me.AcceptButton = cmdSendTag
                    cmdArchive.Visible = False
                    cmdTag.Visible = False
                    cmdClose.Visible = False
                    chkMarkRead.Visible = False
                    ' Restores the last save-copy choice, which cmdSendTag_Click saves with
                    ' SaveSendCopySet.
                    chkCopy.Checked = SaveSendCopyGet()
                    chkDoNotShowOnSend.Visible = True
                ' Same as SEND, except that the don't-show checkbox also gets its text and checked
                ' state from the stored send-prompt setting.
                Case "SENDnTAG"
                    chkCopy.Visible = True

                    chkFileOriginalReplies.Visible = True
                    If ReplyToEmail() Then
                        If g_OutlookVersion > 14 AndAlso InLineResposeItem() Then
                            chkFileOriginalReplies.Checked = False
                            chkFileOriginalReplies.Visible = False
                        Else
                            chkFileOriginalReplies.Enabled = True
                        End If
                    Else
                        chkFileOriginalReplies.Checked = False
                        chkFileOriginalReplies.Visible = False
                    End If

                    cmdSendTag.Visible = True
                    cmdCancelSend.Visible = True
                    cmdSendOnly.Visible = True
                    cmdSendDelete.Visible = True
                    Me.CancelButton = cmdCancelSend
                    Me.AcceptButton = cmdSendTag
                    cmdArchive.Visible = False
                    cmdTag.Visible = False          'This needs to be set to false as we now need 'Tag and File'
                    cmdClose.Visible = False
                    chkMarkRead.Visible = False
                    chkCopy.Checked = SaveSendCopyGet()
                    chkDoNotShowOnSend.Text = "Do not show this screen when Send is clicked"
                    chkDoNotShowOnSend.Visible = True
                    ' The box is checked when prompting is off. FormClosed stores the inverse of
                    ' the box, so the round trip keeps the same meaning.
                    chkDoNotShowOnSend.Checked = Not SendPromptGet()
                Case Else

                    MsgBox("Unknown mode")
            End Select

        End Set
    End Property

    ''' <summary>
    ''' Treats the item as an inline response when reading mMailItem.Actions throws. Any exception
    ''' gives True and a successful read gives False. intCounter only forces the property read.
    ''' </summary>
    Private Function InLineResposeItem() As Boolean
        Dim intCounter As Integer = 1

        Try

            intCounter = intCounter + mMailItem.Actions.Count

            Return False
        Catch ex As Exception
            Return True

        End Try


    End Function

    ''' <summary>
    ''' Returns True only when the item carries a non-blank ETFileOriginalReplies property whose
    ''' O_ID and O_STORE parameters resolve to an item through GetItemFromID. A blank property, a
    ''' failed lookup or any other exception returns False.
    ''' </summary>
    Private Function ReplyToEmail() As Boolean

        Dim strMyDefaultProp As String = ""
        Dim omiOrigMailItem As Outlook.MailItem = Nothing
        Dim Oid As String = ""
        Dim Ost As String = ""

        Try

            ' Read the user property from the main item from which the mail originated from
            strMyDefaultProp = GetUserProperty(mMailItem, "ETFileOriginalReplies")

            If Not strMyDefaultProp.Trim.Equals("") Then

                Oid = ParameterGet(strMyDefaultProp, "O_ID")
                Ost = ParameterGet(strMyDefaultProp, "O_STORE")

                Try
                    omiOrigMailItem = golApp.GetNamespace("MAPI").GetItemFromID(Oid, Ost)
                Catch ex As Exception
                    omiOrigMailItem = Nothing
                End Try

                If omiOrigMailItem Is Nothing Then

                    Return False
                End If

                Return True
            Else
                ' Leaves the Try block and falls through to the final Return False.
                Exit Try
            End If
        Catch ex As Exception
            ' not much to do here
        Finally
            omiOrigMailItem = Nothing
        End Try

        Return False

    End Function

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies the text-box tags without moving anything, since TagAndFile gets a Nothing folder,
    ''' and records a suggestion of type "OTHER" with empty IDs. For an explorer call it processes
    ''' every mail item in the selection and skips other item types.
    ''' </summary>
    Private Sub cmdTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTag.Click

        Dim MailItm As Outlook.MailItem
        Dim i As Integer
        Dim intCount As Integer
        Dim oSelection As Outlook.Selection

        If mCalledFrom = "EXPLORER" Then

            Me.Cursor = Cursors.WaitCursor

            intCount = golApp.ActiveExplorer.Selection.Count
            ' Large selections show the progress bar and yield to the message loop less often. For
            ' example, with 45 items DoEvents runs at items 20 and 40 and the bar refreshes at 5,
            ' 10 and so on up to 45; with 12 items DoEvents runs at 5 and 10 and the bar stays
            ' hidden.
            If intCount > 20 Then
                pbProcessMultiple.Visible = True
            End If

            oSelection = golApp.ActiveExplorer.Selection
            For i = 1 To oSelection.Count
                If intCount > 20 Then
                    If i Mod 20 = 0 Then Application.DoEvents()
                Else
                    If i Mod 5 = 0 Then Application.DoEvents()
                End If
                If pbProcessMultiple.Visible Then
                    If i Mod 5 = 0 Then pbProcessMultiple.Refresh()
                End If


                If TypeOf oSelection.Item(i) Is Outlook.MailItem Then
                    MailItm = oSelection.Item(i)

                    TagAndFile(CategoriesString, MailItm, True, Nothing)

                    SuggestionUpdate(MailItm.Categories, "OTHER", "", "", MailItm)

                End If

            Next

            pbProcessMultiple.Visible = False
            Me.Cursor = Cursors.Default

            Me.Close()
        Else
            TagAndFile(CategoriesString, mMailItem, True, Nothing)

            SuggestionUpdate(mMailItem.Categories, "OTHER", "", "", mMailItem)

            Me.Close()
        End If

        MailItm = Nothing

    End Sub

    ''' <summary>
    ''' Resolves the selected folder and then files either the whole explorer selection at once or,
    ''' for a single item, only records the folder and returns OK. If no folder IDs are set, it
    ''' falls back to the Tag button.
    ''' </summary>
    Private Sub cmdArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdArchive.Click

        Dim myTargetFolder As Outlook.Folder
        Dim blnSuccess As Boolean = False
        Dim i As Integer
        Dim intCount As Integer
        Dim oSelection As Outlook.Selection
        Dim MailItm As Outlook.MailItem

        Try

            ' Refreshes mFolderID and mArchiveStoreID from cboFolder before they are tested.
            FolderIDGet(mFolderID, mArchiveStoreID, True, cboFolder)

            If mFolderID <> "" And mArchiveStoreID <> "" Then

                Try
                    ' A failed lookup is turned into Nothing, so it ends in the "folder could not
                    ' be found" message instead of the general error handler.
                    myTargetFolder = golApp.GetNamespace("MAPI").GetFolderFromID(mFolderID, mArchiveStoreID)
                Catch ex As Exception
                    myTargetFolder = Nothing
                End Try

                If Not myTargetFolder Is Nothing Then

                    If mCalledFrom = "EXPLORER" Then

                        Me.Cursor = Cursors.WaitCursor

                        intCount = golApp.ActiveExplorer.Selection.Count
                        If intCount > 20 Then
                            pbProcessMultiple.Visible = True
                        End If

                        oSelection = golApp.ActiveExplorer.Selection
                        ' Walks the selection from last to first. Each item's errors are caught
                        ' inside the loop, so one failing item does not stop the rest.
                        For i = oSelection.Count To 1 Step -1
                            Try

                                If intCount > 20 Then
                                    If i Mod 20 = 0 Then Application.DoEvents()
                                Else
                                    If i Mod 5 = 0 Then Application.DoEvents()
                                End If
                                If pbProcessMultiple.Visible Then
                                    If i Mod 5 = 0 Then pbProcessMultiple.Refresh()
                                End If

                                Try

                                Catch ex As Exception

                                    Continue For
                                End Try


                                If TypeOf oSelection.Item(i) Is Outlook.MailItem Then
                                    MailItm = oSelection.Item(i)

                                    ' The item is marked read before it is filed.
                                    If chkMarkRead.Checked Then
                                        MailItm.UnRead = False
                                    End If

                                    Try
                                        ' A TagAndFile failure is cleared and SuggestionUpdate
                                        ' still runs for that item.
                                        TagAndFile(CategoriesString, MailItm, True, myTargetFolder)
                                    Catch ex As Exception
                                        'Check error
                                        Err.Clear()
                                    End Try


                                    ' Records the tags together with the folder type and IDs, so a
                                    ' later CategoriesLoad can preselect this folder for the same
                                    ' address.
                                    SuggestionUpdate(MailItm.Categories, FolderTypeGet(cboFolder), mFolderID, mArchiveStoreID, MailItm)

                                End If
                            Catch ex As Exception

                            End Try

                        Next

                        pbProcessMultiple.Visible = False
                        Me.Cursor = Cursors.Default

                        Me.Close()

                        blnSuccess = True
                    Else
                        If chkMarkRead.Checked Then
                            mMailItem.UnRead = False
                        End If
                        ' In the single-item case nothing is filed yet. The dialog ends with OK,
                        ' and blnInsptTagnFile with oInsptArchiveFolder keep the choice for
                        ' TagnFileOnInspector.
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        blnInsptTagnFile = True
                        oInsptArchiveFolder = myTargetFolder

                        blnSuccess = True
                    End If

                End If


                ' Reached without success only when the folder IDs were set but no folder could be
                ' resolved.
                If Not blnSuccess Then
                    MsgBox("The email was not archived as the chosen folder could not be found!", MsgBoxStyle.Information, "Folder not defined/found - " & g_AppTitle)
                End If

                ' Saves the mark-read choice even when the folder was not found.
                MarkReadSet(chkMarkRead.Checked)

            Else
                ' If no folder was selected, close the form, leaving the email in the Inbox
                cmdTag.PerformClick()

            End If
        Catch ex As Exception
            ' Hides the progress bar and restores the cursor, since an exception can leave the
            ' loop after both were changed.
            pbProcessMultiple.Visible = False
            Me.Cursor = Cursors.Default
            MessageBox.Show("Error " & Err.Number & ": " & ex.Message, "Unable to move email - " & g_AppTitle)
        Finally
            myTargetFolder = Nothing
            MailItm = Nothing
            oSelection = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Completes a single-item archive after the dialog returned OK. It uses oInsptArchiveFolder
    ''' together with mFolderID and mArchiveStoreID as set in cmdArchive_Click, and reads cboFolder
    ''' again for the folder type, so the form's controls must still be usable. Errors are shown in
    ''' a message box.
    ''' </summary>
    Public Sub TagnFileOnInspector()
        Try
            TagAndFile(CategoriesString, mMailItem, True, oInsptArchiveFolder)

            SuggestionUpdate(mMailItem.Categories, FolderTypeGet(cboFolder), mFolderID, mArchiveStoreID, mMailItem)

        Catch ex As Exception

            MsgBox(ex.Message & " - frmTagEMail.TagnFileOnInspector " & g_AppTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Nothing is sent here. The choices are written as "Key:=Value;" pairs into the ETSendnTag
    ''' property and the item is saved. For example, with Copy checked, tags "A,B" and mode SEND the
    ''' value is "Copy:=True;Tags:=A,B;Folder:=&lt;id&gt;;Store:=&lt;store&gt;;".
    ''' </summary>
    Private Sub cmdSendTag_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendTag.Click

        Dim myTargetFolder As Outlook.Folder
        Dim blnSuccess As Boolean = False
        ' Starts as Nothing, which string concatenation treats as empty when no Copy entry is
        ' added.
        Dim strSendTagProp As String
        Dim lid As ListItemData

        Try

            FolderIDGet(mFolderID, mArchiveStoreID, True, cboFolder)

            If mFolderID <> "" And mArchiveStoreID <> "" Then


                ' Unlike in cmdArchive_Click there is no local Try here, so a lookup failure goes
                ' to the outer handler's "Unable to move email" message.
                myTargetFolder = golApp.GetNamespace("MAPI").GetFolderFromID(mFolderID, mArchiveStoreID)
                If Not myTargetFolder Is Nothing Then

                    If chkCopy.Checked Then
                        strSendTagProp = "Copy:=True;"
                    End If

                    If Not txtTag1.Text.Trim = "" Then strSendTagProp = strSendTagProp & "Tags:=" & CategoriesString() & ";"

                    strSendTagProp = strSendTagProp & "Folder:=" & mFolderID & ";" & "Store:=" & mArchiveStoreID & ";"

                    ' Uses case-sensitive Equals, so only the exact "SENDnTAG" mode adds the
                    ' PromptOnSend entry.
                    If Me.Mode.Equals("SENDnTAG") Then strSendTagProp = strSendTagProp & "PromptOnSend:=False;"

                    ' Save required details in custom property on mail item
                    SetSendingUserProperty(mMailItem, "ETSendnTag", strSendTagProp, False)

                    ' Using Save rather than Send
                    Try
                        mMailItem.Save()
                    Catch ex As Exception
                    End Try

                    ' The original is filed only when the option is visible, enabled and checked,
                    ' which Mode allows only when ReplyToEmail found the original.
                    If chkFileOriginalReplies.Visible Then

                        If chkFileOriginalReplies.Enabled Then
                            If chkFileOriginalReplies.Checked Then
                                FileOriginal(chkFileOriginalReplies.Checked, mMailItem, CategoriesString, myTargetFolder)
                            End If
                        End If

                    End If

                    SuggestionUpdate(CategoriesString(), FolderTypeGet(cboFolder), mFolderID, mArchiveStoreID, mMailItem)

                    TagsUpdate(CategoriesString(), #1/1/1440#)

                    Me.DialogResult = Windows.Forms.DialogResult.OK

                    Me.Close()

                    blnSuccess = True

                End If

                If Not blnSuccess Then
                    MsgBox("The email was not archived as the chosen folder could not be found!", MsgBoxStyle.Information, "Folder not defined/found - " & g_AppTitle)
                End If

                ' Saves the copy choice even when the folder was not found.
                SaveSendCopySet(chkCopy.Checked)

            Else

                ' No folder IDs: the only accepted choice is the TAG_ONLY entry. With blank tags
                ' this acts like Send Only. Otherwise only the Tags entry and, in SENDnTAG mode,
                ' the PromptOnSend entry are stored, with no Folder or Store.
                lid = cboFolder.SelectedItem
                If lid.ItemData = "TAG_ONLY" Then
                    If txtTag1.Text.Trim = "" Then
                        cmdSendOnly.PerformClick()
                    Else

                        strSendTagProp = "Tags:=" & CategoriesString() & ";"

                        If Me.Mode.Equals("SENDnTAG") Then strSendTagProp = strSendTagProp & "PromptOnSend:=False;"

                        SetSendingUserProperty(mMailItem, "ETSendnTag", strSendTagProp, False)

                        ' Using Save rather than Send
                        Try
                            mMailItem.Save()
                        Catch ex As Exception
                        End Try

                        SuggestionUpdate(CategoriesString, FolderTypeGet(cboFolder), mFolderID, mArchiveStoreID, mMailItem)

                        TagsUpdate(CategoriesString, #1/1/1440#)

                        Me.DialogResult = Windows.Forms.DialogResult.OK

                        Me.Close()
                    End If
                Else
                    MsgBox("Please select a folder where you want the email to be filed!", MsgBoxStyle.Information, "Select folder - " & g_AppTitle)
                    Me.cboFolder.Focus()
                End If

            End If
        Catch ex As Exception
            MessageBox.Show("Error " & Err.Number & ": " & ex.Message, "Unable to move email - " & g_AppTitle)
        Finally
            myTargetFolder = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' When blnFileOriginal is set, tags and files the original item that the reply's
    ''' ETFileOriginalReplies property points to, passing False where the other callers pass True.
    ''' The property is then removed from the reply whether or not filing succeeded, but only when
    ''' it was non-blank. All errors are cleared silently.
    ''' </summary>
    Private Sub FileOriginal(ByVal blnFileOriginal As Boolean, ByRef Item As Outlook.MailItem, ByVal strTags As String, ByVal oFolder As Outlook.Folder)

        Try

            Dim strPropertyValue As String = ""
            Dim Oid As String = ""
            Dim Ost As String = ""
            Dim omiOrigMailItem As Outlook.MailItem = Nothing

            ' Read the user property from the main item from which the mail originated from
            strPropertyValue = GetUserProperty(Item, "ETFileOriginalReplies")

            If Not strPropertyValue.Trim.Equals("") Then

                If blnFileOriginal Then
                    Oid = ParameterGet(strPropertyValue, "O_ID")
                    Ost = ParameterGet(strPropertyValue, "O_STORE")
                    Try
                        ' A failed lookup is caught here, and DeleteUserProperty still runs
                        ' afterwards.
                        omiOrigMailItem = golApp.GetNamespace("MAPI").GetItemFromID(Oid, Ost)
                        If Not omiOrigMailItem Is Nothing Then TagAndFile(strTags, omiOrigMailItem, False, oFolder)

                    Catch ex As Exception
                        omiOrigMailItem = Nothing
                    End Try
                End If
                DeleteUserProperty(Item, "ETFileOriginalReplies", True)

            End If
        Catch ex As Exception
            ' not much to do here
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' A new message filter for pnlRecentlyUsed is registered on each activation and removed on
    ''' deactivation, so it is only in effect while this form is active.
    ''' </summary>
    Private filter As ScrollPanelMessageFilter

    Private Sub frmTagEmail_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        filter = New ScrollPanelMessageFilter(pnlRecentlyUsed)
        Application.AddMessageFilter(filter)

    End Sub


    Private Sub frmTagEmail_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        Application.RemoveMessageFilter(filter)
    End Sub


    ''' <summary>
    ''' Stores the inverse of the don't-show box, matching how Mode set it from SendPromptGet.
    ''' Equals makes the mode test case-sensitive.
    ''' </summary>
    Private Sub frmTagEmail_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        'Save state of "Do not Show this screen on Send"
        If Me.Mode.Equals("SEND") Or Me.Mode.Equals("SENDnTAG") Then SendPromptSet(Not chkDoNotShowOnSend.Checked)

    End Sub

    ''' <summary>
    ''' Fills the panel with the counterpart's recent tag combinations first, then a "Recently used
    ''' tags:" header, then recent combinations for all addresses. y carries the next free vertical
    ''' position through each step.
    ''' </summary>
    Private Sub frmTagEmail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim dtmStart As Date = Date.Now
        Dim strEmailAddress As String = ""
        Dim strFilter As String = ""
        Dim y As Integer = 1

        Try

            If Not mMailItem Is Nothing Then

                ' The counterpart is the sender for received mail and the first recipient
                ' otherwise. Single quotes are doubled for the DataTable.Select expression; for
                ' example a'b@host becomes 'a''b@host'.
                If IsReceivedMail(mMailItem) Then
                    strEmailAddress = SenderEmail(mMailItem, True)

                    ' For received mail with no sender address, no filter is built and the
                    ' counterpart section is skipped.
                    If Not strEmailAddress.Equals("") Then strFilter = "strEmailAddress = '" & Replace(strEmailAddress, "'", "''") & "'"
                Else
                    strEmailAddress = GetFirstRecipient(mMailItem)
                    strFilter = "strEmailAddress = '" & Replace(strEmailAddress, "'", "''") & "'"
                End If

                ' Returns the y position below the last row drawn, so the header is placed after
                ' it.
                If Not strFilter.Equals("") Then y = LoadResentlyUsedSearch(strFilter, y)
                strFilterUsed = strFilter

            End If


            Dim _Label As New Label()
            _Label.Text = "Recently used tags:"
            _Label.BackColor = Color.LightGray
            pnlRecentlyUsed.Controls.Add(_Label)
            _Label.Width = _Label.PreferredWidth
            _Label.Location = New System.Drawing.Point(0, y)
            ' The label first takes its preferred width, then AutoSize is turned off so it can be
            ' stretched to the panel width minus 20.
            _Label.AutoSize = False
            _Label.Height = _Label.PreferredHeight
            _Label.Width = pnlRecentlyUsed.Width - 20
            y = y + _Label.ClientSize.Height + 2
            LoadResentlyUsedSearch("", y)
            _Label.Width = pnlRecentlyUsed.Width - 20


            If pnlRecentlyUsed.Controls.Count = 0 Then
                Dim _NewLabel As New Label()
                pnlRecentlyUsed.Controls.Add(_NewLabel)
                _NewLabel.Text = "No recently used tags available!"
                _NewLabel.ForeColor = Color.Red
                _NewLabel.Width = _NewLabel.PreferredWidth
                _NewLabel.Location = New System.Drawing.Point(10, 10)
            End If

            ' Restores the stored preference for filing originals of replies.
            chkFileOriginalReplies.Checked = FileOriginalRepliesGet()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Draws one line per unique tag combination found in suggestion rows matching strFilter,
    ''' newest first by dtmLastUsed, and returns the y position below the last line. An empty filter
    ''' selects all rows. Each line has an "(All)" link carrying the whole combination, shown only
    ''' for combinations of two or more tags, followed by one link per tag. For example, rows "Work,
    ''' Finance", "Finance,Work" and "Travel" give "(All) Finance Work" and then "Travel", because
    ''' the second row duplicates the first.
    ''' </summary>
    Private Function LoadResentlyUsedSearch(ByVal strFilter As String, ByVal y As Integer) As Integer

        Dim lnklblTemp As LinkLabel
        Dim strCategory As String = ""
        Dim x As Integer = 1
        Dim dtRows() As DataRow
        Dim strCats() As String = Nothing
        Dim strSplitArr() As String
        Dim strCat As String = ""
        Dim i As Integer

        Try

            ' With no suggestion store, y is returned unchanged.
            If g_clsSuggestions Is Nothing Then Exit Try

            dtRows = g_clsSuggestions.DataTable.Select(strFilter, "dtmLastUsed DESC")
            If dtRows.Length > 0 Then

                For i = 1 To dtRows.Length
                    strCategory = dtRows(i - 1).Item("strCategories")
                    ' Removes the space after each comma, then sorts and rejoins the tags, so "B,
                    ' A" and "A,B" give the same key "A,B".
                    strCategory = strCategory.Replace(", ", ",")
                    strSplitArr = strCategory.Split(",")
                    If strSplitArr.Length > 0 Then

                        Array.Sort(strSplitArr)
                        strCat = Join(strSplitArr, ",")

                        If strCats Is Nothing Then
                            ReDim strCats(0)
                            strCats(strCats.Length - 1) = strCat

                        Else
                            ' Duplicate check uses an exact match against keys already drawn
                            ' during this call only. The counterpart section and the general
                            ' section can therefore show the same combination.
                            If Array.IndexOf(strCats, strCat) > -1 Then

                                ' Already exists
                                GoTo NextRow
                            Else
                                ReDim Preserve strCats(strCats.Length)
                                strCats(strCats.Length - 1) = strCat
                            End If
                        End If
                        ' j = -1 is the "(All)" slot, which is skipped when the combination has a
                        ' single tag.
                        For j As Integer = -1 To strSplitArr.Length - 1
                            If j.Equals(-1) Then

                                If strSplitArr.Length.Equals(1) Then Continue For
                            End If

                            lnklblTemp = New LinkLabel

                            If j.Equals(-1) Then
                                lnklblTemp.Text = "(All)"
                                lnklblTemp.Links.Add(0, Len(lnklblTemp.Text), strCat)
                            Else
                                lnklblTemp.Text = strSplitArr(j).Trim()
                                lnklblTemp.Links.Add(0, Len(lnklblTemp.Text), strSplitArr(j).Trim())
                            End If


                            pnlRecentlyUsed.Controls.Add(lnklblTemp)
                            lnklblTemp.Width = lnklblTemp.PreferredWidth
                            lnklblTemp.Location = New System.Drawing.Point(x, y)
                            lnklblTemp.BackColor = Color.Transparent
                            AddHandler lnklblTemp.LinkClicked, AddressOf lnkRecentlyUsedClick
                            x = x + lnklblTemp.Width + 5
                        Next

                    End If
                    ' Moves down one line only after a new combination is drawn. Duplicates jump
                    ' straight to NextRow.
                    y = y + lnklblTemp.ClientSize.Height + 2
                    x = 1

NextRow:
                    ' At most 8 unique combinations are drawn per call. The check also runs after
                    ' a skipped duplicate.
                    If strCats.Length >= 8 Then
                        Exit For
                    End If
                Next

            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Return y

    End Function

    ''' <summary>
    ''' Appends the clicked link's tags to txtTag1, skipping any tag already present in the text
    ''' split on commas. The pieces are not trimmed before they are compared. For example, text "A"
    ''' and an "(All)" link carrying "A,C" give "A,C".
    ''' </summary>
    Private Sub lnkRecentlyUsedClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)

        Dim strCategory As String = ""
        Dim strSplitArray() As String
        Dim strCatArray() As String
        Dim strCat As String = ""
        Dim x As Integer = 0

        Try

            strCategory = e.Link.LinkData

            strSplitArray = Split(txtTag1.Text, strDelimeter)

            If strCategory.Contains(strDelimeter) Then

                'Process each category seperately 
                strCatArray = Split(strCategory, strDelimeter)

                For x = 0 To strCatArray.Length - 1
                    strCat = strCatArray(x)

                    If Array.IndexOf(strSplitArray, strCat) < 0 Then

                        ' Adds no comma when the box is blank and no second comma when the text
                        ' already ends in one; for example "A," plus "B" gives "A,B".
                        txtTag1.Text = IIf(txtTag1.Text.Trim.Equals(""), strCat, IIf(txtTag1.Text.EndsWith(","), txtTag1.Text.Trim & strCat, txtTag1.Text.Trim & strDelimeter & strCat))

                        ' Splits the text again after each append, so a tag repeated inside the
                        ' link data is added only once.
                        strSplitArray = Split(txtTag1.Text, strDelimeter)

                    End If
                Next

            Else

                ' Category may not exist in array due to shift operations
                If Array.IndexOf(strSplitArray, strCategory) < 0 Then

                    ' If Text is already ending in a comma then Text.Trim & strCategory else,  Text.Trim & "," & strCategory
                    txtTag1.Text = IIf(txtTag1.Text.Trim.Equals(""), strCategory, IIf(txtTag1.Text.EndsWith(","), txtTag1.Text.Trim & strCategory, txtTag1.Text.Trim & strDelimeter & strCategory))

                End If

            End If

            ' Returns focus to the inner text box with the caret at the end, ready for more input.
            txtTag1.txtMain.Focus()
            txtTag1.txtMain.SelectionStart = txtTag1.txtMain.Text.Length

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the trimmed text-box contents. A leading comma is added and then removed by Mid(…,
    ''' 2), so " A,B " becomes "A,B" and a blank box gives "".
    ''' </summary>
    Private Function CategoriesString() As String

        Dim strCategories As String = ""

        If Not txtTag1.Text.Trim = "" Then strCategories = strCategories & "," & txtTag1.Text.Trim

        If Not strCategories = "" Then strCategories = Mid(strCategories, 2)

        Return strCategories

    End Function

    ''' <summary>
    ''' When auto-suggest is on and the given categories are blank, looks up a stored suggestion by
    ''' the counterpart's address. If one is found, its categories replace the blank ones and its
    ''' folder is preselected in cboFolder. The result is written to txtTag1, with Nothing becoming
    ''' "".
    ''' </summary>
    Private Sub CategoriesLoad(ByVal strCategories As String, ByVal boolAutoSuggest As Boolean, Optional ByVal boolShiftCursor As Boolean = False)

        Dim strAutoSuggest As String

        Try
            If boolAutoSuggest = True Then

                If Trim(strCategories) = "" Then

                    'Use suggestions
                    If IsReceivedMail(mMailItem) Then
                        strAutoSuggest = SenderEmail(mMailItem, True)
                    Else
                        strAutoSuggest = GetFirstRecipient(mMailItem)
                    End If

                    ' Find loads the matched suggestion into g_clsSuggestions, and its Categories,
                    ' FolderType, FolderID and StoreID are read right after.
                    If g_clsSuggestions.Find(strAutoSuggest) Then

                        mSuggestionFound = True
                        strCategories = g_clsSuggestions.Categories
                        FolderIDSet(g_clsSuggestions.FolderType, g_clsSuggestions.FolderID, g_clsSuggestions.StoreID, cboFolder)

                    End If

                End If

            End If

            txtTag1.Text = IIf(strCategories Is Nothing, "", strCategories)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, g_AppTitle)

        End Try

    End Sub

    ''' <summary>
    ''' Passes False for auto-suggest, so this only rewrites the text box with its own trimmed text
    ''' and never applies a suggestion.
    ''' </summary>
    Public Sub TagsShiftAfterDel(ByVal boolShiftCursor As Boolean)

        'Instead of calling CategoriesLoad directly, this sub is used to track
        'or pre-process something before calling CategoriesLoad

        CategoriesLoad(CategoriesString(), False, boolShiftCursor)

    End Sub

    Private Sub txtTag1_ControlValidated(ByVal EnterPressed As Boolean) Handles txtTag1.ControlValidated

        ' With each new tag added display highlighted suggestion, for optional user selection
        TagsShiftAfterDel(EnterPressed)

    End Sub
    Private Sub txtTags_DeleteClicked() Handles txtTag1.DeleteClicked
        TagsShiftAfterDel(True)
    End Sub


    ''' <summary>
    ''' Hides the suggestion label and the show-all link while the autocomplete list is dropped
    ''' down.
    ''' </summary>
    Private Sub txtTag1_ListDown(ByVal ListDown As Boolean) Handles txtTag1.ListDown

        ' replace suggestion text with autocomplete list
        lblSuggestions.Visible = Not ListDown
        lnklblShowAll.Visible = Not ListDown
    End Sub

    Private Sub txtTag1_RefreshAllAutoCompleteList() Handles txtTag1.RefreshAllAutoCompleteList
        txtTag1.ReloadAutoCompleteList()
    End Sub

    Private Sub txtTags_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTag1.Validated

        'Only display suggestions if user has left textbox blank (user may clear a
        'single category which would cause categories list to reload)

        If sender.text.ToString.Trim = "" Then
            TagsShiftAfterDel(False)
        End If

    End Sub

    Private Sub cmdCancelSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancelSend.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' In SENDnTAG mode stores only "PromptOnSend:=False;" and saves the item. In SEND mode writes
    ''' nothing. The dialog returns OK in both modes, even when saving fails.
    ''' </summary>
    Private Sub cmdSendOnly_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendOnly.Click

        Dim strSendTagProp As String = ""

        ' Save required details in custom property on mail item
        Try

            If Me.Mode.Equals("SENDnTAG") Then
                strSendTagProp = "PromptOnSend:=False;"

                SetSendingUserProperty(mMailItem, "ETSendnTag", strSendTagProp, False)

                ' Using Save rather than Send
                mMailItem.Save()

            End If

        Catch ex As Exception
            ' Intentionally not taking care of this error.

        End Try

        Me.DialogResult = Windows.Forms.DialogResult.OK

        Me.Close()
    End Sub

    ''' <summary>
    ''' Untyped (Object) property. Its value is compared with "EXPLORER" by the tag and archive
    ''' handlers.
    ''' </summary>
    Public Property CalledFrom()

        Get
            Return mCalledFrom

        End Get
        Set(ByVal value)

            mCalledFrom = value

        End Set
    End Property

    ''' <summary>
    ''' Builds the same ETSendnTag value as cmdSendTag_Click but with the default Deleted Items
    ''' folder as target, and it never adds a Copy entry. Any error is swallowed and the dialog
    ''' stays open.
    ''' </summary>
    Private Sub cmdSendDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendDelete.Click

        Dim targetFolder As Outlook.Folder
        Dim strSendTagProp As String

        Try

            targetFolder = golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems)
            If Not targetFolder Is Nothing Then

                If Not txtTag1.Text.Trim = "" Then strSendTagProp = strSendTagProp & "Tags:=" & CategoriesString() & ";"
                strSendTagProp = strSendTagProp & "Folder:=" & targetFolder.EntryID & ";" & "Store:=" & targetFolder.StoreID & ";"

                If Me.Mode.Equals("SENDnTAG") Then strSendTagProp = strSendTagProp & "PromptOnSend:=False;"

                SetSendingUserProperty(mMailItem, "ETSendnTag", strSendTagProp, False)

                ' Using Save rather than Send
                mMailItem.Save()

                Me.DialogResult = Windows.Forms.DialogResult.OK

                Me.Close()
            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub cboFolder_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFolder.DropDown
        ' Stops any drag in progress when the folder list opens.
        blnFormDragging = False
    End Sub

    ''' <summary>
    ''' Lets FolderChanged react to the new selection, then hides the save-copy option for the
    ''' TAG_ONLY entry, where no folder is involved.
    ''' </summary>
    Private Sub cboFolder_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboFolder.SelectedValueChanged
        Dim lid As ListItemData

        FolderChanged(cboFolder)
        lid = cboFolder.SelectedItem
        If lid.ItemData = "TAG_ONLY" Then
            chkCopy.Visible = False
        Else
            chkCopy.Visible = True
        End If

    End Sub

    Private blnFormDragging As Boolean = False

    Private Sub frmTagEmail_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown, lblTitle.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            blnFormDragging = True
            mouseoffset = e.Location
        End If

    End Sub

    Private Sub frmTagEmail_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove, lblTitle.MouseMove
        'This routine makes it possible to drag the form around from the label
        'explorer bar instead of the top of the form.

        If e.Button = Windows.Forms.MouseButtons.Left AndAlso blnFormDragging Then

            ' Moves the form by how far the cursor has moved from the grab point. For example, a
            ' press at (30,10) followed by a move to (35,12) shifts the form 5 right and 2 down.
            Location = New Point(Location.X + e.X - mouseoffset.X, Location.Y + e.Y - mouseoffset.Y)

        End If

    End Sub

    Private Sub frmTagEmail_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        blnFormDragging = False
    End Sub

    Private Sub frmTagEmail_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' Sets the initial focus on the tag box. Any failure is ignored.
            txtTag1.Focus()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub pnlRecentlyUsed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlRecentlyUsed.Click
        ' Gives the panel focus when its background is clicked.
        pnlRecentlyUsed.Select()
    End Sub

    ''' <summary>
    ''' Opens the tag maintenance dialog modally. Afterwards the all-tags panel and the autocomplete
    ''' list are rebuilt, but only while the panel is showing all tags (Tag equals SHOW_ALL).
    ''' </summary>
    Private Sub tsmnuMaintainTagsList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuMaintainTagsList.Click
        Dim objfrmMaintainTags As frmTagList

        Try
            objfrmMaintainTags = New frmTagList
            objfrmMaintainTags.MaintenanceMode = True
            objfrmMaintainTags.ShowDialog()
            objfrmMaintainTags.Close()

            If Not lnklblShowAll.Tag Is Nothing Then
                If lnklblShowAll.Tag.Equals(SHOW_ALL) Then
                    LoadAllTags()
                    txtTag1.ReloadAutoCompleteList()
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            objfrmMaintainTags = Nothing
        End Try
    End Sub


    Private Sub tsmnuSyncTags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmnuSyncTags.Click
        ' Same refresh rule as for the maintenance menu, after the modal sync dialog closes.
        Dim objCategoryTagConfirm As New frmCategoryTagConfirm
        Try
            objCategoryTagConfirm.ShowDialog()
            If Not lnklblShowAll.Tag Is Nothing Then
                If lnklblShowAll.Tag.Equals(SHOW_ALL) Then
                    LoadAllTags()
                    txtTag1.ReloadAutoCompleteList()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            objCategoryTagConfirm = Nothing
        End Try

    End Sub


    ''' <summary>
    ''' Switches the panel between the full tag list and the suggestion view. Tag holds the view the
    ''' next click will switch to, so Nothing (the first click) shows all tags. The suggestion view
    ''' is rebuilt the same way as in Load, using the saved strFilterUsed.
    ''' </summary>
    Private Sub lnklblShowAll_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklblShowAll.LinkClicked

        Try
            If lnklblShowAll.Tag Is Nothing OrElse lnklblShowAll.Tag.Equals(SHOW_SUGGESTION_ONLY) Then ' Flipping of the link; first time. 
                LoadAllTags()
                lnklblShowAll.Text = SHOW_SUGGESTION_ONLY
                lnklblShowAll.Tag = SHOW_ALL
                lblSuggestions.Text = "All Tags (Click to choose)"
            Else
                ClearPanelControls()

                Dim y As Integer = 1

                If Not strFilterUsed.Equals("") Then
                    y = LoadResentlyUsedSearch(strFilterUsed, y)
                End If

                Dim _Label As New Label()
                _Label.Text = "Recently used tags:"
                _Label.BackColor = Color.LightGray
                pnlRecentlyUsed.Controls.Add(_Label)
                _Label.Width = _Label.PreferredWidth
                _Label.Location = New System.Drawing.Point(0, y)
                _Label.AutoSize = False
                _Label.Height = _Label.PreferredHeight
                _Label.Width = pnlRecentlyUsed.Width - 20
                y = y + _Label.Height + 1
                LoadResentlyUsedSearch("", y)
                _Label.Width = pnlRecentlyUsed.Width - 20


                If pnlRecentlyUsed.Controls.Count = 0 Then
                    Dim _NewLabel As New Label()
                    pnlRecentlyUsed.Controls.Add(_NewLabel)
                    _NewLabel.Text = "No recently used tags available!"
                    _NewLabel.ForeColor = Color.Red
                    _NewLabel.Width = _NewLabel.PreferredWidth
                    _NewLabel.Location = New System.Drawing.Point(10, 10)
                End If

                lnklblShowAll.Text = SHOW_ALL
                lnklblShowAll.Tag = SHOW_SUGGESTION_ONLY
                lblSuggestions.Text = "Suggestions (Click to choose)"
            End If

        Catch ex As Exception

            MsgBox(ex.Message, , g_AppTitle)
        End Try


        ' Runs whichever branch was taken, putting the caret back at the end of the tag text.
        ' Errors here are cleared.
        Try
            'reset focus after click
            txtTag1.txtMain.Focus()
            txtTag1.txtMain.SelectionStart = txtTag1.txtMain.Text.Length

        Catch ex As Exception
            Err.Clear()
        End Try


    End Sub

    ''' <summary>
    ''' Clears the panel and lists every tag from g_clsTags in ascending order, one link per line.
    ''' Each link's data is the tag itself, so a click appends it through lnkRecentlyUsedClick.
    ''' </summary>
    Private Sub LoadAllTags()

        Dim strCategory As String = ""
        Dim lnklblTemp As LinkLabel
        Dim x As Integer = 1
        Dim y As Integer = 1
        Dim dtRows() As DataRow
        Try
            ClearPanelControls()

            dtRows = g_clsTags.DataTable.Select("", "strTag ASC")

            If dtRows.Length > 0 Then

                For i As Integer = 1 To dtRows.Length
                    strCategory = dtRows(i - 1).Item("strTag").ToString.Trim

                    lnklblTemp = New LinkLabel
                    lnklblTemp.Text = strCategory
                    lnklblTemp.Links.Add(0, Len(lnklblTemp.Text), strCategory)
                    pnlRecentlyUsed.Controls.Add(lnklblTemp)
                    lnklblTemp.Width = lnklblTemp.PreferredWidth
                    lnklblTemp.Location = New System.Drawing.Point(x, y)
                    AddHandler lnklblTemp.LinkClicked, AddressOf lnkRecentlyUsedClick
                    y = y + lnklblTemp.Height

                Next

            End If


            If pnlRecentlyUsed.Controls.Count = 0 Then
                Dim _NewLabel As New Label()
                pnlRecentlyUsed.Controls.Add(_NewLabel)
                _NewLabel.Text = "No tags are available!"
                _NewLabel.ForeColor = Color.Red
                _NewLabel.Width = _NewLabel.PreferredWidth
                _NewLabel.Location = New System.Drawing.Point(10, 10)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, , g_AppTitle)
        End Try

    End Sub

    ''' <summary>
    ''' Removes and disposes every control in the panel, detaching the click handler from link
    ''' labels first. The loop runs from the last index down so that each removal does not shift
    ''' controls not yet visited.
    ''' </summary>
    Private Sub ClearPanelControls()

        Dim oControl As Control = Nothing
        Dim lnkLbl As LinkLabel = Nothing

        Try

            For i As Integer = pnlRecentlyUsed.Controls.Count - 1 To 0 Step -1

                oControl = pnlRecentlyUsed.Controls.Item(i)
                If TypeOf oControl Is LinkLabel Then
                    lnkLbl = pnlRecentlyUsed.Controls.Item(i)
                    RemoveHandler lnkLbl.LinkClicked, AddressOf lnkRecentlyUsedClick
                    lnkLbl = Nothing
                End If

                pnlRecentlyUsed.Controls.Remove(oControl)
                oControl.Dispose()
                oControl = Nothing
            Next

        Catch ex As Exception
            MsgBox(ex.Message, , g_AppTitle)
        End Try

    End Sub

End Class
