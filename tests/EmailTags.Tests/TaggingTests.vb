Imports Microsoft.Office.Interop
Imports EmailTags

''' <summary>
''' Tagging and filing through the add-in's ribbon callbacks and frmTagEmail's own buttons.
''' </summary>
Public Class TaggingTests

    ''' <summary>
    ''' FindStringExact returns -1 when no entry has that exact name, and setting SelectedIndex to
    ''' -1 leaves no bucket chosen.
    ''' </summary>
    Private Sub ChooseBucket(ByVal f As frmTagEmail, ByVal strName As String)
        f.cboFolder.SelectedIndex = f.cboFolder.FindStringExact(strName)
    End Sub

    <Fact>
    Public Sub TagTwoSelectedMails()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim m1 = TestHost.Receive("One", "ann@example.com")
            Dim m2 = TestHost.Receive("Two", "bob@example.com")
            TestHost.App.ActiveExplorer.SelectItems(m1, m2)
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          ' The comma-separated list is written as it stands into
                                          ' each selected mail's Categories.
                                          f.txtTag1.Text = "Work,Home"
                                          f.cmdTag.PerformClick()
                                      End Sub)

            addin.cmdEmailTagsExplorer_Click(TestHost.Control("cmdEmailTags"))

            Assert.Equal("Work,Home", m1.Categories)
            Assert.Equal("Work,Home", m2.Categories)
            ' Two rows: one per tag, not one per mail tagged.
            Assert.Equal(2, g_clsTags.DataTable.Select("strTag IN ('Work','Home')").Length)
            ' Each mail's sender gets the suggestion, not only the first selected one's.
            Assert.True(g_clsSuggestions.Find("bob@example.com"))
            Assert.True(g_clsSuggestions.Find("ann@example.com"))
            ' The suggestion holds the tag list as it was entered.
            Assert.Equal("Work,Home", g_clsSuggestions.Categories)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub TagAndFileMovesIntoBucketAndMarksRead()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim bucket = AddBucket("Projects")
            Dim m = TestHost.Receive("Plan", "ann@example.com")
            TestHost.App.ActiveExplorer.SelectItems(m)
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          f.txtTag1.Text = "Plans"
                                          ChooseBucket(f, "Projects")
                                          f.chkMarkRead.Checked = True
                                          f.cmdArchive.PerformClick()
                                      End Sub)

            addin.cmdEmailTagsExplorer_Click(TestHost.Control("cmdEmailTags"))

            Assert.Same(bucket, m.Parent)
            Assert.Equal("Plans", m.Categories)
            Assert.False(m.UnRead)
            Assert.True(g_clsSuggestions.Find("ann@example.com"))
            ' The sender's suggestion remembers the bucket by its EntryID, for use the next time.
            Assert.Equal(bucket.EntryID, g_clsSuggestions.FolderID)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' From an open mail the dialog ends first, giving the other windows back; the add-in then tags and files the mail
    ' (TagnFileOnInspector).
    <Fact>
    Public Sub TagAndFileFromAnOpenMail()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim bucket = AddBucket("Projects")
            Dim m = TestHost.Receive("Plan", "ann@example.com")
            Dim insp = TestHost.App.OpenItem(m)
            ' A plain window shown next to the open mail; it is checked afterwards to show that
            ' the other windows respond again once the dialog ends.
            Dim frmWindow As New Form
            frmWindow.Show()
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          f.txtTag1.Text = "Plans"
                                          ChooseBucket(f, "Projects")
                                          f.cmdArchive.PerformClick()
                                      End Sub)

            ' context:=insp makes the control's context the open mail's inspector, as for a button
            ' on that mail's ribbon; without it Control would use the active explorer.
            addin.cmdEmailTagsInspector_Click(TestHost.Control("cmdEmailTagsInspector", context:=insp))

            Assert.Same(bucket, m.Parent)
            Assert.Equal("Plans", m.Categories)
            Assert.True(frmWindow.Enabled) ' the other windows respond again
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub TagAndFileIntoBucketWhoseFolderIsGone()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            With g_clsArchiveFolders
                .Add()
                ' This ID matches no folder in the session, so filing into the bucket has to fail.
                .FolderID = "00000000DEADFOLDER"
                .StoreID = TestHost.App.Session.Folders.Item(1).StoreID
                .Name = "Old"
                .Path = "\\Personal Folders\Old"
                ' Upate is the method name as the settings class declares it.
                .Upate()
            End With
            Dim m = TestHost.Receive("Plan", "ann@example.com")
            TestHost.App.ActiveExplorer.SelectItems(m)
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          f.txtTag1.Text = "Plans"
                                          ChooseBucket(f, "Old")
                                          f.cmdArchive.PerformClick()
                                          ' After Archive fails, the dialog is expected to stay
                                          ' open, so Close ends it; without that, Ui would close
                                          ' it after 10 s and record it as unanswered.
                                          f.cmdClose.PerformClick()
                                      End Sub)

            addin.cmdEmailTagsExplorer_Click(TestHost.Control("cmdEmailTags"))

            Assert.True(Ui.Said("the chosen folder could not be found"))
            Assert.Equal("Inbox", m.Parent.Name)
            ' The failed filing applies no tags either.
            Assert.Equal("", m.Categories)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub OneClickSuggestionIsAppliedWithItsFolder()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim bucket = AddBucket("Clients")
            With g_clsSuggestions
                .Add()
                .EmailAddress = "ann@example.com"
                .Categories = "Client"
                .FolderType = "Clients"
                .FolderID = bucket.EntryID
                .StoreID = bucket.StoreID
                .Upate()
            End With
            Dim m = TestHost.Receive("Order", "ann@example.com")
            TestHost.App.ActiveExplorer.SelectItems(m)
            ' The id and tag "0" address the first one-click entry, whose label must come from the
            ' stored suggestion.
            Dim ctl = TestHost.Control("H0cmdEmailTagOneClickSplit", "0")

            Assert.Equal("Client", addin.cmdEmailTagOneClickExplorer_Label(ctl))
            addin.cmdEmailTagOneClickExplorer_Click(ctl)

            Assert.Equal("Client", m.Categories)
            Assert.Same(bucket, m.Parent)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' Send & Tag: the dialog stores ETSendnTag on the mail; once the mail lands in Sent Items the
    ' stored actions are read back, cleared, and the mail is tagged and filed.
    <Fact>
    Public Sub SendAndFileFilesTheSentMail()
        Ui.Reset()
        ' Send & Tag on a new mail: the mail must be sent, filed, tagged, cleared of ETSendnTag
        ' and remembered as a suggestion for the recipient.
        Dim addin = TestHost.Start()
        Try
            Dim bucket = AddBucket("Outgoing")
            Dim m As Outlook.MailItem = TestHost.App.CreateItem(Outlook.OlItemType.olMailItem)
            m.To = "bob@example.com"
            ' The mail is opened first, so the compose callback can act on the open mail.
            TestHost.App.OpenItem(m)
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          f.txtTag1.Text = "Quote"
                                          ChooseBucket(f, "Outgoing")
                                          f.chkCopy.Checked = False
                                          f.cmdSendTag.PerformClick()
                                      End Sub)

            addin.cmdETComposeSendnTag_Click(TestHost.Control("cmdETComposeSendnTag"))

            Assert.True(m.Sent)
            Assert.Same(bucket, m.Parent)
            Assert.Equal("Quote", m.Categories)
            ' Find returns Nothing because the stored actions are removed once they have been
            ' carried out.
            Assert.Null(m.UserProperties.Find("ETSendnTag"))
            Assert.True(g_clsSuggestions.Find("bob@example.com"))
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' A reply sent through the send prompt files its original into the same bucket.
    <Fact>
    Public Sub ReplyFilesItsOriginal()
        Ui.Reset()
        ' The reply is sent through the send prompt with chkFileOriginalReplies checked, so both
        ' the reply and the mail it answers end up in the bucket.
        Dim addin = TestHost.Start()
        Try
            Dim bucket = AddBucket("Support")
            Dim orig = TestHost.Receive("Help", "ann@example.com")
            TestHost.App.ActiveExplorer.SelectItems(orig)
            Dim reply = orig.ReplyTo(False)
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          f.txtTag1.Text = "Case1"
                                          ChooseBucket(f, "Support")
                                          f.chkFileOriginalReplies.Checked = True
                                          f.cmdSendTag.PerformClick()
                                      End Sub)

            ' Send raises the send prompt, which is the frmTagEmail answered above.
            reply.Send()

            Assert.Same(bucket, reply.Parent)
            Assert.Same(bucket, orig.Parent)
            Assert.Equal("Case1", orig.Categories)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub SendAndTagWithoutRecipientsSaysSo()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim m As Outlook.MailItem = TestHost.App.CreateItem(Outlook.OlItemType.olMailItem)
            TestHost.App.OpenItem(m)

            addin.cmdETComposeSendnTag_Click(TestHost.Control("cmdETComposeSendnTag"))

            Assert.True(Ui.Said("Please enter a recipient first."))
            ' The mail stays unsent.
            Assert.False(m.Sent)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' Send & Delete: the entered tags go into ETSendnTag with the Deleted Items folder, so the sent mail is tagged
    ' there.
    <Fact>
    Public Sub SendAndDeleteTagsTheSentMail()
        Ui.Reset()
        ' Send & Delete: the sent mail must end up in Deleted Items with the entered tags.
        Dim addin = TestHost.Start()
        Try
            Dim m As Outlook.MailItem = TestHost.App.CreateItem(Outlook.OlItemType.olMailItem)
            m.To = "bob@example.com"
            TestHost.App.OpenItem(m)
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          f.txtTag1.Text = "Quote"
                                          f.cmdSendDelete.PerformClick()
                                      End Sub)

            addin.cmdETComposeSendnTag_Click(TestHost.Control("cmdETComposeSendnTag"))

            Assert.True(m.Sent)
            ' Deleted Items, not a bucket, because Send & Delete records that folder with the
            ' tags.
            Assert.Same(TestHost.App.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderDeletedItems), m.Parent)
            Assert.Equal("Quote", m.Categories)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' A suggestion or tag whose text cannot be written as XML (a lone surrogate) is reported, and the
    ' suggestions and tags already stored in the settings mails stay.
    <Fact>
    Public Sub SuggestionThatCannotBeWrittenKeepsTheStoredOnes()
        Ui.Reset()
        ' Stores one good and one bad suggestion, then one good and one bad tag, and checks that
        ' the bad ones are reported while the good ones stay saved.
        TestHost.Start()
        Try
            SuggestionUpdate("Client", "", "", "", TestHost.Receive("Order", "ann@example.com"))
            ' ChrW(&HD800) is a high surrogate with nothing after it, which XML cannot hold.
            SuggestionUpdate("Bad" & ChrW(&HD800), "", "", "", TestHost.Receive("Offer", "bob@example.com"))

            TagsUpdate("Client", Now)
            TagsUpdate("Bad" & ChrW(&HD800), Now)

            ' Said matches any recorded message containing the word.
            Assert.True(Ui.Said("surrogate"))
            Dim objItems As Outlook.Items = CreateProgSettingsFolder().Items
            ' Goes through the items from index 1 as Outlook counts them; First throws, and so
            ' fails the test, when no Suggestions mail exists.
            Dim strBody As String = Enumerable.Range(1, objItems.Count).Select(Function(i) objItems.Item(i)).First(Function(x) x.Subject = "Suggestions").Body
            Assert.Contains("ann@example.com", strBody)
            strBody = Enumerable.Range(1, objItems.Count).Select(Function(i) objItems.Item(i)).First(Function(x) x.Subject = "Tags").Body
            Assert.Contains("Client", strBody)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

End Class
