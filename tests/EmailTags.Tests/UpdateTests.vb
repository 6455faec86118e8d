Imports EmailTags

''' <summary>
''' Check for updates against the stand-in update server (stubs/UpdateServer), which each test starts on a
''' free local port and stops again; the add-in's "UpdateServer" setting points at it.
''' </summary>
Public Class UpdateTests

    ''' <summary>
    ''' Binding a loopback listener to port 0 lets the system choose an unused port, which is read
    ''' and released at once; every call also repoints the "UpdateServer" setting at that port, even
    ''' when no server is then started.
    ''' </summary>
    Private Function UseFreePort() As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        UseFreePort = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        SaveSetting(gAppName, gSectionName, "UpdateServer", "http://127.0.0.1:" & UseFreePort)
    End Function

    ' The server announces this copy's version bumped by the given minor and revision steps.
    Private Function StartServer(ByVal intMinor As Integer, ByVal intRevision As Integer) As Process
        Dim strExe As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(UpdateTests).Assembly.Location), "UpdateServer.exe")
        ' The server takes the port, the version to announce, a download address and a message,
        ' run under mono; the doubled quotes keep a path or message with spaces as one argument.
        Dim psi As New ProcessStartInfo("mono", """" & strExe & """ " & UseFreePort() & " " & BumpedVersion(intMinor, intRevision) & " http://127.0.0.1/get ""Faster tagging""")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        StartServer = Process.Start(psi)
        ' Reading the first output line blocks until the server has printed it, so no test queries
        ' the port before the server is listening; this is why standard output is redirected.
        StartServer.StandardOutput.ReadLine() ' "Listening on ..."
    End Function

    Private Function BumpedVersion(ByVal intMinor As Integer, ByVal intRevision As Integer) As String
        ' Only minor and revision change: for a copy at 2.3.4, BumpedVersion(1, 0) gives "2.4.4"
        ' and BumpedVersion(0, 1) gives "2.3.5".
        Return App_Major() & "." & (CInt(App_Minor()) + intMinor) & "." & (CInt(App_Revision()) + intRevision)
    End Function

    <Fact>
    Public Sub RibbonCheckOpensDownloadForNewerVersion()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Dim p = StartServer(1, 0)
        Dim strSeen As String = ""
        Try
            ' The answers are registered before the ribbon click, so each dialog is handled as it
            ' opens.
            Ui.Answer(Of frmConfirmCheckUpdate)(Sub(f)
                                                    f.chkDoNotAsk.Checked = False ' ticked: TestHost stored "DoNotCheck"
                                                    f.cmdYes.PerformClick()
                                                End Sub)
            Ui.Answer(Of frmDownload)(Sub(f)
                                          strSeen = f.lblVersion.Text & "|" & f.lblMessage.Text
                                          f.cmdClose.PerformClick()
                                      End Sub)

            ' The click drives the whole path: confirmation, the request to the server, then the
            ' download form, whose labels are captured.
            addin.cmdCheckForUpdatesRibbon_Click(TestHost.Control("cmdETCheckForUpdates_veldebextab"))

            Assert.Equal("Version " & BumpedVersion(1, 0) & " of EmailTags is available.|Faster tagging", strSeen)
            ' After a newer version is found, the next check is expected six days from today,
            ' stored as a date string.
            Assert.Equal(CStr(DateAdd("d", 6, Today)), GetSetting(gAppName, gSectionName, "LastCheckUpdateDate"))
        Finally
            ' Killing the server in Finally stops it even when an assertion fails.
            p.Kill()
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub SameVersionIsUpToDate()
        Ui.Reset()
        Dim p = StartServer(0, 0)
        Try
            ' The check form is opened directly, skipping confirmation; an equal version must be
            ' reported as no update.
            Call New frmCheckUpdate().ShowDialog()
            Assert.True(Ui.Said("There is no free update for this version of EmailTags."))
        Finally
            p.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub NoServerSaysSoAndDoNotAskIsKept()
        Ui.Reset()
        ' The setting now points at a port on which this test starts no server.
        UseFreePort()
        Ui.Answer(Of frmConfirmCheckUpdate)(Sub(f)
                                                f.chkDoNotAsk.Checked = True
                                                f.cmdYes.PerformClick()
                                            End Sub)

        Call New frmConfirmCheckUpdate().ShowDialog()

        Assert.True(Ui.Said("The update server could not be reached."))
        ' With "do not ask" ticked, a failed check must still store "DoNotCheck" rather than a
        ' next date.
        Assert.Equal("DoNotCheck", GetSetting(gAppName, gSectionName, "LastCheckUpdateDate"))
    End Sub

    <Theory>
    <InlineData(1, 0)>
    <InlineData(0, 1)>
    Public Sub MinorOrRevisionBumpIsOffered(ByVal intMinor As Integer, ByVal intRevision As Integer)
        Dim p = StartServer(intMinor, intRevision)
        Try
            ' Either bump alone must make UpdateAvailable return the announced version string.
            Assert.Equal(BumpedVersion(intMinor, intRevision), New clsAutoUpdate().UpdateAvailable())
        Finally
            p.Kill()
        End Try
    End Sub
End Class
