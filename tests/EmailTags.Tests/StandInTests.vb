Imports Microsoft.Office.Interop
Imports EmailTags

''' <summary>
''' Jobs whose result rests on a rule of the stand-in Outlook: the category search filter (one click on a
''' recent tag) and Send (the send prompt's Cancel, Sent Items, delivery to the store's own address).
''' </summary>
Public Class StandInTests

    <Fact>
    Public Sub RecentTagSearchFindsTheTaggedMailInEveryFolder()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim bucket = AddBucket("Projects")
            Dim m = TestHost.Receive("Plan", "ann@example.com")
            ' A second mail with another category shows that the search does not simply match
            ' every mail.
            TestHost.Receive("Other", "bob@example.com").Categories = "Home"
            TestHost.App.ActiveExplorer.SelectItems(m)
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          f.txtTag1.Text = "Work"
                                          f.cboFolder.SelectedIndex = f.cboFolder.FindStringExact("Projects")
                                          f.cmdArchive.PerformClick()
                                      End Sub)
            addin.cmdEmailTagsExplorer_Click(TestHost.Control("cmdEmailTags"))

            ' The id and tag "1" pick the first recent-tag entry, here Work, the only tag used in
            ' this test.
            addin.cmdRecentSearch_Click(TestHost.Control("HcmdSRecentSearch1", "1"))

            Dim expl = TestHost.App.ActiveExplorer
            ' The doubled quotes are VB escapes: the query text is category:="Work".
            Assert.Equal("category:=""Work""", expl.SearchQuery)
            Assert.Same(m, Assert.Single(expl.SearchResults))
            Assert.Same(bucket, m.Parent)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub SendPromptCancelKeepsTheMailAndSendOnlyDeliversToSelf()
        Ui.Reset()
        TestHost.Start()
        Try
            Dim ns = TestHost.App.Session
            Dim m As Outlook.MailItem = TestHost.App.CreateItem(Outlook.OlItemType.olMailItem)
            m.To = ns.CurrentUser.Address
            m.Subject = "Note to self"
            Ui.Answer(Of frmTagEmail)(Sub(f) f.cmdCancelSend.PerformClick())
            m.Send()
            Assert.False(m.Sent)

            Ui.Answer(Of frmTagEmail)(Sub(f) f.cmdSendOnly.PerformClick())
            m.Send()

            Assert.Same(ns.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail), m.Parent)
            ' Looks up the delivered copy in the Inbox by subject; it must be unread and sent from
            ' the current user's own address.
            Dim copy As Outlook.MailItem = ns.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items("Note to self")
            Assert.True(copy.UnRead)
            Assert.Equal(ns.CurrentUser.Address, copy.SenderEmailAddress)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

End Class
