Imports Microsoft.Office.Interop
Imports Office = Microsoft.Office.Core
Imports EmailTags

''' <summary>
''' Start-up, the ribbon XML a host reads, and the Outlook 2007 toolbar path.
''' </summary>
Public Class ConnectTests

    <Fact>
    Public Sub StartUpCreatesTheSettingsMails()
        ' Start-up must leave three settings mails, with the subjects ArchiveFolders, Suggestions
        ' and Tags, in the folder that CreateProgSettingsFolder returns.
        Ui.Reset()
        TestHost.Start()
        Try
            Dim items = CreateProgSettingsFolder().Items
            Dim subjects As New List(Of String)
            ' The Items collection is indexed from 1, so the loop runs from 1 to Count and not
            ' from 0.
            For i As Integer = 1 To items.Count
                subjects.Add(items(i).Subject)
            Next
            ' The subjects are sorted before they are compared, so the order in which the folder
            ' returns its items does not matter. A missing or duplicated subject still fails,
            ' because the whole array is compared.
            Assert.Equal({"ArchiveFolders", "Suggestions", "Tags"}, subjects.OrderBy(Function(s) s).ToArray())
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub OutlookBelow2007IsRefused()
        Ui.Reset()
        ' The version string is older than the 12.x and 14.x strings the other tests start Outlook
        ' with, so the add-in must refuse it.
        Dim objApp As New Outlook.Application("11.0.0.8000")
        Dim addin As New Connect
        ' OnConnection is called directly instead of through TestHost.Start, because a refused
        ' add-in leaves nothing running for StopAddin to stop.
        addin.OnConnection(objApp, Extensibility.ext_ConnectMode.ext_cm_Startup, New Office.COMAddIn("EmailTags.Connect"), Nothing)
        Assert.True(Ui.Said("EmailTags currently supports Outlook 2007 and later only."))
        ' The lookup of the settings folder beside the Inbox must throw, which shows that the
        ' refusal happens before any settings are created.
        Assert.ThrowsAny(Of Exception)(Function() objApp.Session.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Parent.Folders.Item("EmailTags Settings"))
    End Sub

    <Fact>
    Public Sub EveryRibbonCallbackExistsOnConnect()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            For Each strRibbon In {"Microsoft.Outlook.Explorer", "Microsoft.Outlook.Mail.Read", "Microsoft.Outlook.Mail.Compose"}
                Dim doc = XDocument.Parse(addin.GetCustomUI(strRibbon))
                ' An attribute whose name starts with "on" or "get" is treated as a callback, such
                ' as onAction or getContent. Attributes such as id or label are skipped.
                Dim callbacks = doc.Descendants().Attributes().Where(Function(a) a.Name.LocalName.StartsWith("on") OrElse a.Name.LocalName.StartsWith("get"))
                ' Without this check, a ribbon XML that had lost all its callbacks would pass the
                ' loop below with nothing tested.
                Assert.NotEmpty(callbacks)
                For Each a In callbacks
                    ' A host binds each callback by name, so every callback must resolve to a
                    ' method of Connect. A renamed or removed method fails here, and the message
                    ' names the ribbon and the callback.
                    Assert.True(GetType(Connect).GetMethod(a.Value) IsNot Nothing, strRibbon & ": " & a.Value)
                Next
            Next
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub Outlook2007ToolbarTagsAndOpensSettings()
        Ui.Reset()
        ' A 12.x version takes the add-in down its toolbar path instead of the ribbon.
        TestHost.Start("12.0.0.6423")
        Try
            ' On this path, start-up must not show any message.
            Assert.Empty(Ui.Messages)
            Dim objExpl = TestHost.App.ActiveExplorer()
            Dim m = TestHost.Receive("Toolbar", "ann@example.com")
            objExpl.SelectItems(m)
            ' The answer is registered before Execute, because the button opens the tag dialog
            ' modally. The handler fills the first tag box and clicks Tag.
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          f.txtTag1.Text = "Bar"
                                          f.cmdTag.PerformClick()
                                      End Sub)
            DirectCast(objExpl.CommandBars("EmailTags for Outlook").Controls("Tag It!"), Office.CommandBarButton).Execute()
            Assert.Equal("Bar", m.Categories)

            Dim blnOpened As Boolean
            Ui.Answer(Of frmSettings)(Sub(f)
                                          blnOpened = True
                                          f.Close()
                                      End Sub)
            ' The Settings button is reached by caption: Tools, then a fixed submenu, then the
            ' popup titled g_AppTitle. Renaming any of these captions breaks the lookup.
            Dim popET = DirectCast(DirectCast(objExpl.CommandBars("Menu Bar").Controls("&Tools"), Office.CommandBarPopup).Controls("Veldebex"), Office.CommandBarPopup).Controls(g_AppTitle)
            DirectCast(DirectCast(popET, Office.CommandBarPopup).Controls("Settings..."), Office.CommandBarButton).Execute()
            ' blnOpened only becomes True if the button actually showed the Settings form.
            Assert.True(blnOpened)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' Send To > Mail Recipient: Outlook starts with one compose window and no explorer. The add-in opens an
    ' explorer on the Inbox, loads its tables and hooks Sent Items, so Send & Tag tags the sent mail.
    <Fact>
    Public Sub SendToStartWithoutExplorerLoadsTablesAndSendAndTagWorks()
        Ui.Reset()
        ' The settings are reset, so the add-in treats this as a fresh copy and shows the trial
        ' screen, which is answered with Try below.
        TestHost.ResetSettings()
        ' The application is built by hand instead of through TestHost.Start, so that its only
        ' explorer can be closed before the add-in connects.
        TestHost.App = New Outlook.Application("14.0.0.7015")
        TestHost.App.ActiveExplorer().CloseExplorer()
        Dim m As Outlook.MailItem = TestHost.App.CreateItem(Outlook.OlItemType.olMailItem)
        m.To = "bob@example.com"
        TestHost.App.OpenItem(m)
        TestHost.Addin = New Connect
        ' The trial screen's answer must be registered before OnConnection, which shows it.
        Ui.Answer(Of frmEvalVersion)(Sub(f) f.cmdTry.PerformClick())
        Try
            TestHost.Addin.OnConnection(TestHost.App, Extensibility.ext_ConnectMode.ext_cm_Startup, New Office.COMAddIn("EmailTags.Connect"), Nothing)
            ' The add-in itself must have opened exactly one explorer.
            Assert.Equal(1, TestHost.App.Explorers.Count)
            Ui.Answer(Of frmTagEmail)(Sub(f)
                                          f.txtTag1.Text = "Quote"
                                          f.cmdSendTag.PerformClick()
                                      End Sub)
            ' The dialog's Send & Tag button both tags the mail and sends it.
            TestHost.Addin.cmdETComposeSendnTag_Click(TestHost.Control("cmdETComposeSendnTag"))
            Assert.True(m.Sent)
            Assert.Equal("Quote", m.Categories)
            ' The new tag must appear in the recent-search menu, which shows that the tag table
            ' was loaded and saved even though no explorer existed at start.
            Assert.Contains("Quote", TestHost.Addin.myRibbonGetContent(TestHost.Control("cmdTagSearch")))
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' Tag and folder names with & " < > show as written in the recent-search and Goto Bucket menus.
    <Fact>
    Public Sub DynamicMenusShowNamesWithXmlCharacters()
        Ui.Reset()
        Dim addin = TestHost.Start()
        Try
            ' The tag contains an ampersand, quotes and angle brackets. LastUsed is set to Now so
            ' that, once Upate saves the row, the tag shows among the recent searches.
            g_clsTags.Tag = "R&D ""<2>"""
            g_clsTags.LastUsed = Now
            g_clsTags.Upate()
            AddBucket("Bills & ""Tax""")
            AddBucket("<Clients>", 2)
            ' XDocument.Parse fails if the names were not escaped. Reading the label back
            ' unescapes it once, so an exact match shows the names were escaped once and not
            ' twice.
            Dim recent = XDocument.Parse(addin.myRibbonGetContent(TestHost.Control("cmdTagSearch")))
            Assert.Contains("R&D ""<2>""", recent.Descendants().Select(Function(e) CStr(e.Attribute("label"))))
            Dim buckets = XDocument.Parse(addin.OnGetContent(TestHost.Control("btnETGotoBucket")))
            Dim labels = buckets.Descendants().Select(Function(e) CStr(e.Attribute("label"))).ToList()
            Assert.Contains("Bills & ""Tax""", labels)
            ' A bucket added with role 2 is labelled with strDefaultINTag in front of its name.
            Assert.Contains(strDefaultINTag & "<Clients>", labels)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' From Outlook 2010 the explorer has no add-in toolbar; its settings routine leaves it at that.
    <Fact>
    Public Sub ToolbarSettingsWithoutToolbarFromOutlook2010()
        Ui.Reset()
        TestHost.Start()
        Try
            ' SetToolbarUserSettings must return without error on each explorer wrapper even
            ' though no toolbar exists. The count then shows the one wrapper is still there.
            For Each w As clsExplWrap In g_colExplWrap
                w.SetToolbarUserSettings()
            Next
            Assert.Equal(1, g_colExplWrap.Count)
        Finally
            TestHost.StopAddin()
        End Try
    End Sub

    ' Buy, Help, the trial screen's Order Online and About's home-page link hand their address to the system opener
    ' (a recording xdg-open put first on PATH), and the program goes on.
    <Fact>
    Public Sub BuyHelpOrderAndHomePageOpenWithTheSystemOpener()
        Ui.Reset()
        ' A new temporary directory holds a script named xdg-open, which appends its first
        ' argument as one line of opened.txt.
        Dim strDir = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim strLog = IO.Path.Combine(strDir, "opened.txt")
        IO.File.WriteAllText(strLog, "")
        IO.File.WriteAllText(IO.Path.Combine(strDir, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & strLog & vbLf)
        ' WaitForExit makes sure the script is executable before any opener is started.
        Process.Start("chmod", "+x " & IO.Path.Combine(strDir, "xdg-open")).WaitForExit()
        Dim strPath = Environment.GetEnvironmentVariable("PATH")
        ' Putting the directory first on PATH means this script is found before the system one.
        ' The old PATH is restored in Finally.
        Environment.SetEnvironmentVariable("PATH", strDir & ":" & strPath)
        ' The trial screen clicks Order Online and then Try, so one address is opened during
        ' start-up itself.
        Ui.Answer(Of EmailTags.frmEvalVersion)(Sub(f)
                                                   f.cmdOrder.PerformClick()
                                                   f.cmdTry.PerformClick()
                                               End Sub)
        Dim addin = TestHost.Start()
        Try
            Ui.Answer(Of EmailTags.frmAbout)(Sub(f)
                                                 Ui.ClickLink(f.lblHomePage)
                                                 f.cmdOK.PerformClick()
                                             End Sub)
            addin.cmdBuyEmailTagsRibbon_Click(TestHost.Control("cmdBuyEmailTags"))
            addin.cmdETHelpRibbon_Click(TestHost.Control("cmdETHelp"))
            addin.cmdAboutEmailTagsRibbon_Click(TestHost.Control("cmdAboutEmailTagsRibbon"))
            ' The openers run as separate processes, so the log is polled up to 50 times at 100 ms
            ' each, about 5 seconds, until it has four lines.
            For i As Integer = 1 To 50
                If IO.File.ReadAllLines(strLog).Length >= 4 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Dim opened = IO.File.ReadAllLines(strLog)
            ' Four entries are expected: two order addresses, a help path ending in EmailTags.chm
            ' and the home page. Contains ignores the order in which they arrived.
            Assert.Contains("http://www.veldebexapps.com/sr/et1/order.asp", opened)
            Assert.Contains("http://www.orders.example/sr/et1/order.asp", opened)
            Assert.Contains(opened, Function(l) l.EndsWith("EmailTags.chm"))
            Assert.Contains("http://www.vendor.example/sr/et1/home.asp", opened)
            ' No message box may appear, which shows that none of the four openings reported an
            ' error.
            Assert.Empty(Ui.Messages)
        Finally
            Environment.SetEnvironmentVariable("PATH", strPath)
            TestHost.StopAddin()
        End Try
    End Sub
End Class
