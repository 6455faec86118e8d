Imports Microsoft.Office.Interop
Imports EmailTags

''' <summary>
''' The Settings dialog through Connect's settings callback.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Checks both ways out of the dialog with one stored preference: flipping the box and pressing
    ''' Cancel must leave the value read before, while the same flip with OK must store the
    ''' opposite.
    ''' </summary>
    <Fact>
    Public Sub OKSavesAPreferenceAndCancelLeavesIt()
        ' Clears answers and messages left by an earlier test, so the first frmSettings shown runs
        ' this test's action.
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim was As Boolean = MarkReadGet()
            ' The answer is queued before the click because cbbSettings_Click shows frmSettings
            ' modally and does not return until it closes; Ui runs the action inside that modal
            ' loop.
            Ui.Answer(Of frmSettings)(Sub(f)
                                          f.chkMarkRead.Checked = Not was
                                          f.cmdCancel.PerformClick()
                                      End Sub)
            addin.cbbSettings_Click(TestHost.Control("cbbSettings"))
            ' Read only after the click returns, so it sees what Cancel left in place.
            Assert.Equal(was, MarkReadGet())

            Ui.Answer(Of frmSettings)(Sub(f)
                                          f.chkMarkRead.Checked = Not was
                                          f.cmdOK.PerformClick()
                                      End Sub)
            addin.cbbSettings_Click(TestHost.Control("cbbSettings"))
            Assert.Equal(Not was, MarkReadGet())
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub BucketAddedAndRemovedChangeTheArchiveFoldersMail()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            ' A new folder under the first store's root; giving it to PickFolderAnswer lets the
            ' folder picker return it without a user.
            Dim folder As Outlook.MAPIFolder = TestHost.App.Session.Folders.Item(1).Folders.Add("Projects")
            TestHost.App.Session.PickFolderAnswer = folder
            ' Queued before the settings answer, yet Ui matches answers by form type, so this one
            ' runs only once cmdAdd opens frmFolderAdd.
            Ui.Answer(Of frmFolderAdd)(Sub(f) f.cmdOK.PerformClick())
            Ui.Answer(Of frmSettings)(Sub(f)
                                          f.tbCtlSettings.SelectedIndex = 1
                                          f.cmdAdd.PerformClick()
                                          f.cmdOK.PerformClick()
                                      End Sub)
            addin.cbbSettings_Click(TestHost.Control("cbbSettings"))
            ' The bucket list is read back from the ArchiveFolders settings mail, so the check
            ' covers what OK wrote out, not only the list in memory.
            Assert.Contains(folder.EntryID, ArchiveFoldersBody())

            Ui.Answer(Of frmSettings)(Sub(f)
                                          f.tbCtlSettings.SelectedIndex = 1
                                          ' Items(0) is expected to be the bucket added above,
                                          ' since Start opened a new Outlook application for this
                                          ' test.
                                          f.lvwBuckets.Items(0).Selected = True
                                          f.cmdRemove.PerformClick()
                                          f.cmdOK.PerformClick()
                                      End Sub)
            addin.cbbSettings_Click(TestHost.Control("cbbSettings"))
            Assert.DoesNotContain(folder.EntryID, ArchiveFoldersBody())
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub TourButtonRunsTheTourAgain()
        ' Both answers are queued up front: cmdShowTour opens frmTour from inside the settings
        ' dialog, and each answer runs when a form of its type is the open modal one.
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Ui.Answer(Of frmSettings)(Sub(f) f.cmdShowTour.PerformClick())
            Ui.Answer(Of frmTour)(Sub(f)
                                      f.ShowPage(5)
                                      f.optNo.Checked = True
                                      f.chkShowAtStartUp.Checked = False
                                      f.cmdFinish.PerformClick()
                                  End Sub)
            addin.cbbSettings_Click(TestHost.Control("cbbSettings"))
            ' Finish saved the tour's start-up box, which TestHost had left True.
            Assert.False(StartUpDoNotShowGet())
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' Delete removes the bucket whose IDs it is given, not the entry last edited.
    <Fact>
    Public Sub DeleteRemovesTheBucketWithTheGivenIDs()
        Ui.Reset()
        TestHost.Start()
        Try
            ' Two buckets are added so that the last one added, New, is not the one Delete is
            ' asked to remove.
            Dim objOld = AddBucket("Old")
            AddBucket("New")

            ' Delete is given Old's IDs after New was added, and must return True.
            Assert.True(g_clsArchiveFolders.Delete(objOld.EntryID, objOld.StoreID))

            ' Old's row must be gone while New's row stays exactly once.
            Assert.Empty(g_clsArchiveFolders.DataTable.Select("strName = 'Old'"))
            Assert.Single(g_clsArchiveFolders.DataTable.Select("strName = 'New'"))
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ''' <summary>
    ''' Finds the ArchiveFolders mail by Subject among the settings folder's items, using Outlook's
    ''' 1-based indexes; returns "" when no such mail exists, which also makes DoesNotContain pass.
    ''' </summary>
    Private Function ArchiveFoldersBody() As String
        Dim objItems As Outlook.Items = CreateProgSettingsFolder().Items
        For i As Integer = 1 To objItems.Count
            If objItems.Item(i).Subject = "ArchiveFolders" Then Return objItems.Item(i).Body
        Next
        Return ""
    End Function
End Class
