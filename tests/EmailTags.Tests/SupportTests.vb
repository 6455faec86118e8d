Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>Contact support, the new-mail balloon and the system details.</summary>
Public Class SupportTests

    <Fact>
    Public Sub ContactSupportOpensMailToSupportWithVersionAndSystem()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            addin.cmdETContactSupportRibbon_Click(TestHost.Control("cmdETContactSupport_veldebextab"))

            ' The mail opened last sits at the highest index of the 1-based Inspectors collection.
            Dim mail As Outlook.MailItem = TestHost.App.Inspectors(TestHost.App.Inspectors.Count).CurrentItem
            Assert.Equal(gEmailAddress, mail.To)
            ' The expected line is built from the same version and system helpers the add-in uses,
            ' so no version number is written into the test.
            Assert.Contains("Version: " & App_Major() & "." & App_Minor() & "." & App_Revision(), mail.HTMLBody)
            Assert.Contains("Operating System: " & OSGetDetails(), mail.HTMLBody)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Theory>
    <InlineData(1)>
    <InlineData(2)>
    Public Sub ContactSupportListsCurrentUserAddinsWithoutMachineKey(ByVal intCount As Integer)
        ' Mono's machine store has no Outlook add-ins key; the current-user add-ins must still be listed.
        Ui.Reset()
        Dim addin = TestHost.Start()
        ' CreateSubKey opens the key if it is already there and creates it otherwise.
        Dim objKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Microsoft\Office\Outlook\Addins")
        Try
            For i As Integer = 1 To intCount
                objKey.CreateSubKey("Test" & i & ".Connect").SetValue("FriendlyName", "Test Addin " & i)
            Next
            addin.cmdETContactSupportRibbon_Click(TestHost.Control("cmdETContactSupport_veldebextab"))

            Dim mail As Outlook.MailItem = TestHost.App.Inspectors(TestHost.App.Inspectors.Count).CurrentItem
            ' Keeps only the text after "Current User Add-ins:" and before "Local Machine
            ' Add-ins:", so a name listed only in the machine section does not pass.
            Dim strCurrentUser As String = Split(Split(mail.HTMLBody, "Local Machine Add-ins:")(0), "Current User Add-ins:")(1)
            For i As Integer = 1 To intCount
                ' The > and < around the name require it to be the whole text of an HTML element.
                Assert.Contains(">Test Addin " & i & "<", strCurrentUser)
                Assert.Contains("Name: Test Addin " & i & vbNewLine, AddinsGetList())
            Next
        Finally
            For i As Integer = 1 To intCount
                ' The False argument lets cleanup go on without an error when a subkey was never
                ' created because the test failed partway.
                objKey.DeleteSubKeyTree("Test" & i & ".Connect", False)
            Next
            objKey.Close()
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub NewMailShowsBalloonOnceIn30MinutesAndNoneWhenTurnedOff()
        Ui.Reset()
        TestHost.Start()
        Try
            TestHost.Receive("first", "a@example.com")
            ' Both mails arrive within 30 minutes, so only one balloon may be open.
            TestHost.Receive("second", "b@example.com")
            Dim balloons = Application.OpenForms.OfType(Of frmBalloonTip).ToList()
            Assert.Equal(1, balloons.Count)

            balloons(0).chkShowReminders.Checked = True     ' "Do not show this reminder again"
            balloons(0).Close()
            ' Moves the last-shown time an hour back, past the 30-minute wait, so only the
            ' turned-off box can stop the third mail's balloon.
            gReminderLastShown = Now.AddHours(-1)
            TestHost.Receive("third", "c@example.com")
            Assert.Empty(Application.OpenForms.OfType(Of frmBalloonTip))
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub OSGetDetailsNamesRunningSystem()
        ' The code knows Windows releases only; any other system is reported as unknown.
        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            Assert.StartsWith("Windows", OSGetDetails())
        Else
            Assert.Equal("Failed to get Operating System", OSGetDetails())
        End If
        ' The add-in's 64-bit check must agree with the runtime's own answer.
        Assert.Equal(Environment.Is64BitOperatingSystem, IsOS64Bit())
    End Sub

End Class
