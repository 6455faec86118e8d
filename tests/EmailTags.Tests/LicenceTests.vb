Imports Microsoft.Office.Interop
Imports Office = Microsoft.Office.Core
Imports EmailTags

''' <summary>
''' Trial screen at start-up, register, about and the first-run tour with the
''' default "Email Archive" bucket.
''' </summary>
Public Class LicenceTests

    <Fact>
    Public Sub FreshCopyShowsFourteenTrialDaysAndTryLetsJobsRun()
        Ui.Reset()
        Dim strDemo As String = ""
        ' The handler reads the trial label before clicking Try, because the form is closed once
        ' Try is clicked.
        Ui.Answer(Of frmEvalVersion)(Sub(f)
                                         strDemo = f.lblDemo.Text
                                         f.cmdTry.PerformClick()
                                     End Sub)
        TestHost.Start()
        Try
            ' A fresh copy counts 14 trial days, and the label text is compared word for word.
            Assert.Equal("Demo Version: 14 Trial Days Remaining", strDemo)
            ' While trial days remain, the licence check passes after Try.
            Assert.True(LicenseCheck())
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub AfterTheTrialTheCheckFailsAndTheScreenSaysExpired()
        Ui.Reset()
        TestHost.ResetSettings()
        ' The trial is reset with 15, one more than the 14 days a fresh copy shows, so the check
        ' must find it expired.
        CYLALIAEmailTags.CopyProtect.ResetTrialForTests(15)
        ' reset:=False keeps that trial state instead of clearing the settings again.
        TestHost.Start(reset:=False)
        Try
            Dim strDemo As String = ""
            Ui.Answer(Of frmEvalVersion)(Sub(f)
                                             strDemo = f.lblDemo.Text
                                             f.cmdTry.PerformClick()
                                         End Sub)
            ' LicenseCheckAndDisplay both returns False and shows the trial screen, which the
            ' handler registered above reads.
            Assert.False(LicenseCheckAndDisplay())
            Assert.Equal("Your Trial has expired!", strDemo)
            Assert.True(Ui.Said("Demo Period has Expired"))
        Finally
            TestHost.StopAddin()
            ' Called with no argument, ResetTrialForTests restores the default trial, so later
            ' tests see a fresh copy.
            CYLALIAEmailTags.CopyProtect.ResetTrialForTests()
        End Try
    End Sub

    <Fact>
    Public Sub MadeUpKeyIsRefusedAndNothingStored()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            ' The handler clicks Cancel after Activate, because a refused key leaves the dialog
            ' open.
            Ui.Answer(Of frmActivate)(Sub(f)
                                          f.txtName.Text = "Test User"
                                          f.txtKey.Text = "ABCD-1234-EFGH-5678"
                                          f.cmdActivate.PerformClick()
                                          f.cmdCancel.PerformClick()
                                      End Sub)
            addin.cmdRegisterEmailTagsRibbon_Click(TestHost.Control("cmdRegisterEmailTagsRibbon"))
            Assert.True(Ui.Said("not valid"))
            ' A refused key must store nothing under UserKey and must leave gDemo True.
            Assert.Equal("", GetSetting(gAppName, gSectionName, "UserKey", ""))
            Assert.True(gDemo)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsVersionAndTrialDays()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            Dim strSeen As String = ""
            Ui.Answer(Of frmAbout)(Sub(f)
                                       strSeen = f.lblVersion.Text & "|" & f.lblDemo.Text
                                       f.cmdOK.PerformClick()
                                   End Sub)
            addin.cmdAboutEmailTagsRibbon_Click(TestHost.Control("cmdAboutEmailTagsRibbon"))
            Dim v = GetType(Connect).Assembly.GetName().Version
            Assert.Equal("Version " & v.Major & "." & v.Minor & "." & v.Build & "|Unregistered Copy :  14 days left.", strSeen)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' The first-run tour, answered with its last page's Finish (the bucket offer left at Yes).
    Private Sub FinishTour()
        ' ShowPage(5) jumps straight to the last page, where Finish is available, and leaves the
        ' bucket offer at its default.
        Ui.Answer(Of frmTour)(Sub(f)
                                  f.ShowPage(5)
                                  f.cmdFinish.PerformClick()
                              End Sub)
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheEmailArchiveBucketOnce()
        Ui.Reset()
        TestHost.ResetSettings()
        ' Setting StartUpDoNotShowSet to False makes the tour appear on start.
        StartUpDoNotShowSet(False)
        FinishTour()
        Dim blnFits As Boolean
        Ui.Answer(Of frmCreateDefaultArchive)(Sub(f)
                                                  ' The link fits only if its Bottom does not exceed
                                                  ' the form's ClientSize.Height.
                                                  blnFits = f.lnkOtherFolders.Bottom <= f.ClientSize.Height
                                                  f.cmdOK.PerformClick()
                                              End Sub)
        TestHost.Start(reset:=False)
        Try
            Assert.True(blnFits) ' the link to the second page is not cut off
            Dim intStores As Integer = TestHost.App.Session.Stores.Count
            ' The new "Email Archive" store is expected last in the Stores collection.
            Assert.Equal("Email Archive", TestHost.App.Session.Stores.Item(intStores).DisplayName)
            Assert.Equal(1, g_clsArchiveFolders.DataTable.Rows.Count)
            ' strDefaultFor "3" makes the bucket the default for both received and sent mail.
            Assert.Equal("3", g_clsArchiveFolders.DataTable.Rows(0)("strDefaultFor"))

            ' Second start of the same Outlook: the tour no longer offers the bucket.
            TestHost.StopAddin()
            FinishTour()
            Ui.Answer(Of frmEvalVersion)(Sub(f) f.cmdTry.PerformClick())
            TestHost.Addin = New Connect
            ' OnConnection is called again on the same App, so the stores and settings from the
            ' first start stay in place.
            TestHost.Addin.OnConnection(TestHost.App, Extensibility.ext_ConnectMode.ext_cm_Startup, New Office.COMAddIn("EmailTags.Connect"), Nothing)
            Assert.Equal(intStores, TestHost.App.Session.Stores.Count)
            Assert.Equal(1, g_clsArchiveFolders.DataTable.Rows.Count)
            ' No "Unanswered" message means no form appeared without a handler, so the bucket
            ' screen was not offered again.
            Assert.False(Ui.Said("Unanswered"))
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' The archive screen's second page opens Settings at the buckets, without the tour button: the tour is running.
    <Fact>
    Public Sub ArchiveScreenOpensSettingsAtTheBuckets()
        Ui.Reset()
        TestHost.ResetSettings()
        StartUpDoNotShowSet(False)
        FinishTour()
        Ui.Answer(Of frmCreateDefaultArchive)(Sub(f)
                                                  ' Clicking the link moves the screen to its second
                                                  ' page, where the Settings button is.
                                                  Ui.ClickLink(f.lnkOtherFolders)
                                                  f.cmdSettings.PerformClick()
                                              End Sub)
        Dim strSeen As String = ""
        Ui.Answer(Of frmSettings)(Sub(f)
                                      ' The expected value "False|1" means the tour button is
                                      ' hidden and the second tab, the buckets, is selected.
                                      strSeen = f.cmdShowTour.Visible & "|" & f.tbCtlSettings.SelectedIndex
                                      f.cmdCancel.PerformClick()
                                  End Sub)
        TestHost.Start(reset:=False)
        Try
            Assert.Equal("False|1", strSeen)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub OldTagsFileMovesIntoTheTagsMail()
        Ui.Reset()
        Dim strFile As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Veldebex Settings", "EmailTags", "Tags.xml")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strFile))
        ' The old file holds a single tag row in the DataSet XML layout.
        IO.File.WriteAllText(strFile, "<NewDataSet><tblTags><strTag>Old Tag</strTag></tblTags></NewDataSet>")
        TestHost.Start()
        Try
            Assert.Equal(1, g_clsTags.DataTable.Select("strTag = 'Old Tag'").Length)
            ' After migration the tag must be in the table and the file must be gone.
            Assert.False(IO.File.Exists(strFile))
        Finally
            TestHost.StopAddin()
            ' The file is deleted here as well in case the migration failed. File.Delete does not
            ' throw when the file is already gone.
            IO.File.Delete(strFile)
        End Try
    End Sub
End Class
