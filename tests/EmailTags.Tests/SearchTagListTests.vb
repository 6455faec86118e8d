Imports Microsoft.Office.Interop
Imports EmailTags

''' <summary>
''' Search by tag, Goto Bucket, adding a bucket, the tag list and the sync with
''' Outlook's categories, through the add-in's ribbon callbacks and the forms' own buttons.
''' </summary>
Public Class SearchTagListTests

    ' The tags as saved in the Tags settings mail.
    Private Function SavedTags() As String()
        ' A new clsTags is loaded instead of reading g_clsTags, so the result reflects what was
        ' saved to the Tags mail, sorted by strTag.
        Dim t As New clsTags
        t.Load()
        Return t.DataTable.Select("", "strTag ASC").Select(Function(r) CStr(r("strTag"))).ToArray()
    End Function

    <Fact>
    Public Sub SearchInChosenBucket()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim bucket = AddBucket("Projects")
            Ui.Answer(Of frmSearch)(Sub(f)
                                        ' The first OK is clicked with the tag box empty. It must
                                        ' give the "enter a tag" message and leave the dialog
                                        ' open.
                                        f.cmdOK.PerformClick()
                                        ' The input has blanks and empty parts between its commas.
                                        ' The expected query shows each tag trimmed, the empty
                                        ' parts dropped, and the tags joined as " Work, ,Home,," →
                                        ' category:="Work" category:="Home".
                                        f.txtTag1.Text = " Work, ,Home,,"
                                        f.optFolder.Checked = True
                                        ' FindStringExact picks the bucket by its exact name.
                                        f.cboFolder.SelectedIndex = f.cboFolder.FindStringExact("Projects")
                                        f.cmdOK.PerformClick()
                                    End Sub)

            addin.cmdTagSearchExplorer_Click(TestHost.Control("HcmdTagSearchExplorer"))

            Assert.True(Ui.Said("Please enter a tag that you wish to search for!"))
            Dim expl = TestHost.App.ActiveExplorer
            Assert.Equal("category:=""Work"" category:=""Home""", expl.SearchQuery)
            Assert.Equal(Outlook.OlSearchScope.olSearchScopeCurrentFolder, expl.SearchScope)
            ' The search must run in the chosen bucket, with the scope set to the current folder.
            Assert.Same(bucket, expl.CurrentFolder)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' The bucket for the mail's own role (2 received, 1 sending) wins over one for both (3).
    <Fact>
    Public Sub TagDialogPreselectsTheDefaultBucket()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            ' "Both" is added first, so a plain first-match rule would pick it. The role-specific
            ' bucket must win instead.
            AddBucket("Both", 3)
            AddBucket("In", 2)
            Dim chosen As New List(Of String)
            ' Selecting a received mail should make the tag dialog preselect "In".
            TestHost.App.ActiveExplorer.SelectItems(TestHost.Receive("Hi", "ann@example.com"))
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          chosen.Add(f.cboFolder.SelectedItem.ToString())
                                          f.cmdClose.PerformClick()
                                      End Sub)
            addin.cmdEmailTagsExplorer_Click(TestHost.Control("cmdEmailTags"))

            ' A mail being sent has no role-1 bucket to match, so the dialog falls back to "Both".
            Dim m As Outlook.MailItem = TestHost.App.CreateItem(Outlook.OlItemType.olMailItem)
            m.To = "bob@example.com"
            TestHost.App.OpenItem(m)
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          chosen.Add(f.cboFolder.SelectedItem.ToString())
                                          ' Cancel closes the dialog without sending the mail.
                                          f.cmdCancelSend.PerformClick()
                                      End Sub)
            addin.cmdETComposeSendnTag_Click(TestHost.Control("cmdETComposeSendnTag"))

            Assert.Equal({"In", "Both"}, chosen)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub GotoBucketAndOneThatIsGone()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim bucket = AddBucket("Clients")
            ' A bucket is identified in the menu by its EntryID and StoreID, separated by a
            ' semicolon.
            Dim strTag = bucket.EntryID & ";" & bucket.StoreID

            ' The check also fixes the attribute order in the menu XML: the label comes before the
            ' tag.
            Assert.Contains("label=""Clients"" tag=""" & strTag & """", addin.OnGetContent(TestHost.Control("mnuGotoBucket")))
            addin.btnETGotoBucket_Click(TestHost.Control("btnETGotoBucket1", strTag))
            Assert.Same(bucket, TestHost.App.ActiveExplorer.CurrentFolder)

            ' An unknown entry ID with a real store ID must give the not-found message and leave
            ' the current folder unchanged.
            addin.btnETGotoBucket_Click(TestHost.Control("btnETGotoBucket2", "00000000GONE;" & bucket.StoreID))
            Assert.True(Ui.Said("The Bucket/Folder could not be found."))
            Assert.Same(bucket, TestHost.App.ActiveExplorer.CurrentFolder)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' The picker is cancelled first, so OK finds no folder, says so once and opens the picker again.
    <Fact>
    Public Sub AddNewBucketFromGotoBucket()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Dim picks As New Queue(Of Outlook.MAPIFolder)
        Try
            Dim folder = TestHost.App.Session.Folders.Item(1).Folders.Add("Archive 2024")
            ' The first pick returns Nothing, as a cancelled picker does, and the second returns
            ' the new folder.
            picks.Enqueue(Nothing)
            picks.Enqueue(folder)
            ' The hook replaces the folder picker for this test and is cleared in Finally, so
            ' other tests get the normal picker.
            Outlook.NameSpace.PickFolderHook = Function(ns) picks.Dequeue()
            Ui.Answer(Of frmFolderAdd)(Sub(f)
                                           Application.DoEvents() ' lets Shown open the picker first
                                           ' The first OK finds no folder, shows the message and
                                           ' opens the picker again, which returns the folder. The
                                           ' second OK then saves the bucket.
                                           f.cmdOK.PerformClick()
                                           f.cmdOK.PerformClick()
                                       End Sub)

            addin.btnETGotoBucket_Click(TestHost.Control("btnETGotoAddNewBucket1", "ADD_NEW_BUCKET"))

            ' The message must appear exactly once, not once for each OK.
            Assert.Equal(1, Ui.Messages.Where(Function(m) m.Contains("Please select a folder and enter the name first!")).Count())
            Dim saved As New clsArchiveFolder
            saved.Load()
            ' The saved row must carry the folder's entry ID, its name, and strDefaultFor '3', the
            ' default for both roles.
            Assert.Equal(1, saved.DataTable.Select("strFolderID = '" & folder.EntryID & "' AND strName = 'Archive 2024' AND strDefaultFor = '3'").Length)
            Dim favs = CType(TestHost.App.ActiveExplorer.NavigationPane.Modules.GetNavigationModule(Outlook.OlNavigationModuleType.olModuleMail), Outlook.MailModule) _
                       .NavigationGroups.GetDefaultNavigationGroup(Outlook.OlGroupType.olFavoriteFoldersGroup).NavigationFolders
            ' The new bucket is added as the last Favorite Folder in the Mail module.
            Assert.Same(folder, favs.Item(favs.Count).Folder)
            Assert.Same(folder, TestHost.App.ActiveExplorer.CurrentFolder)
        Finally
            Outlook.NameSpace.PickFolderHook = Nothing
            TestHost.StopAddin()
        End Try
    End Sub

    ' Maintain Tags List from the search dialog: add a tag, refuse its deletion once, then delete it.
    <Fact>
    Public Sub AddAndDeleteTagInTagList()
        Ui.Reset()
        TestHost.Start()
        Try
            Dim blnAdded As Boolean
            Dim blnKept As Boolean
            Ui.Answer(Of frmSearch)(Sub(s)
                                        ' The tag list is opened from the search dialog's menu.
                                        ' Once the tag list closes, Cancel closes the search
                                        ' dialog.
                                        s.tsmnuMaintainTagsList.PerformClick()
                                        s.cmdCancel.PerformClick()
                                    End Sub)
            Ui.Answer(Of frmTagList)(Sub(f)
                                         ' The add-tag answer is registered inside the tag list
                                         ' handler, because that dialog only appears when Add is
                                         ' clicked.
                                         Ui.Answer(Of frmAddNewTag)(Sub(a)
                                                                        a.txtNewTag.Text = "Travel"
                                                                        a.cmdOK.PerformClick()
                                                                    End Sub)
                                         f.cmdAdd.PerformClick()
                                         ' The tag is checked through a fresh load from the Tags
                                         ' mail, so this shows that Add saved it.
                                         blnAdded = SavedTags().Contains("Travel")
                                         Dim cell = New DataGridViewCellEventArgs(2, f.dgTags.CurrentCell.RowIndex)
                                         ' OnCellClick is protected, so it is invoked by
                                         ' reflection to raise CellClick on column 2 of the
                                         ' current row, as a user click would.
                                         Dim click = GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                         ' The next confirmation is answered No, so the tag must
                                         ' still be saved afterwards.
                                         Ui.AnswerMsgBox(DialogResult.No)
                                         click.Invoke(f.dgTags, {cell})
                                         blnKept = SavedTags().Contains("Travel")
                                         ' A second click answered Yes deletes the tag.
                                         Ui.AnswerMsgBox(DialogResult.Yes)
                                         click.Invoke(f.dgTags, {cell})
                                         f.cmdCancel.PerformClick()
                                     End Sub)

            Dim frm As New frmSearch
            ' The dialog is shown modally, and the handlers registered above run once it appears.
            frm.ShowDialog()

            Assert.True(blnAdded)
            Assert.True(Ui.Said("Do you wish to delete the tag ""Travel"" from the list?"))
            Assert.True(blnKept)
            Assert.DoesNotContain("Travel", SavedTags())
            ' No form or message box may have appeared without an answer.
            Assert.Empty(Ui.Messages.Where(Function(m) m.StartsWith("Unanswered")))
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub SyncTagsWithCategories()
        Ui.Reset()
        TestHost.Start()
        Try
            ' "Finance" exists only as a category and "Travel" only as a tag, so each direction of
            ' the sync has something to copy.
            TestHost.App.Session.Categories.Add("Finance", Outlook.OlCategoryColor.olCategoryColorNone)
            TagsUpdate("Travel", Now)
            Ui.Answer(Of frmCategoryTagConfirm)(Sub(f)
                                                    ' The first OK is clicked with no box ticked, which
                                                    ' must bring the prompt. Both directions are then
                                                    ' ticked and OK is clicked again.
                                                    f.cmdOK.PerformClick()
                                                    f.chkMasterToTags.Checked = True
                                                    f.chkTagsToMaster.Checked = True
                                                    f.cmdOK.PerformClick()
                                                End Sub)

            Dim frm As New frmTagList
            frm.Show()
            ' The load button opens the confirmation dialog that the handler above answers.
            frm.cmdLoadMasterCategories.PerformClick()
            frm.Close()

            Assert.True(Ui.Said("Please tick the boxes to indicate what action you would like taken"))
            Assert.True(Ui.Said("The action(s) completed successfully."))
            Assert.Contains("Finance", SavedTags())
            Dim cats = TestHost.App.Session.Categories
            ' The Categories collection is indexed from 1, hence Range(1, Count).
            Assert.Contains("Travel", Enumerable.Range(1, cats.Count).Select(Function(i) cats.Item(i).Name))
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' A sync that fails (here the Tags settings mail no longer holds a table) says so and gives the
    ' dialog's choices and buttons back.
    <Fact>
    Public Sub SyncFailureIsToldAndTheDialogCanClose()
        Ui.Reset()
        TestHost.Start()
        Try
            Dim objItems As Outlook.Items = CreateProgSettingsFolder().Items
            ' The Tags mail is found by its subject, and its body is overwritten so that it no
            ' longer holds a table.
            Dim objTags As Outlook.MailItem = Enumerable.Range(1, objItems.Count).Select(Function(i) objItems.Item(i)).First(Function(x) x.Subject = "Tags")
            objTags.Body = "damaged"
            objTags.Save()
            ' g_clsTags is rebuilt from the damaged mail, so the sync works on that state.
            g_clsTags = New clsTags
            g_clsTags.Load()
            Dim blnChoicesBack As Boolean
            Ui.Answer(Of frmCategoryTagConfirm)(Sub(f)
                                                    f.chkMasterToTags.Checked = True
                                                    f.cmdOK.PerformClick()
                                                    ' And evaluates both sides. After the failure, the
                                                    ' choices panel must be visible again and OK must be
                                                    ' enabled.
                                                    blnChoicesBack = f.pnlCheckBoxed.Visible And f.cmdOK.Enabled
                                                    f.cmdCancel.PerformClick()
                                                End Sub)

            Dim frm As New frmCategoryTagConfirm
            frm.ShowDialog()

            Assert.True(Ui.Said("Error occurred while syncing tags and categories."))
            Assert.True(blnChoicesBack)
            Assert.Empty(Ui.Messages.Where(Function(m) m.StartsWith("Unanswered")))
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

End Class
