' Builds the ribbon XML that Outlook loads for compose, read and explorer windows, and runs the
' tagging actions those ribbons start. Each Get* function joins a full customUI document from
' literal markup and from the split-menu builders, and passes each builder a prefix so every copy
' of a group gets its own control ids. InvalidateQuickSearchButtons rebuilds ids with the same
' pattern SearchSplitMenus uses, so the two must stay in step. The click handlers act on the
' active explorer's selection or the active inspector's item. They take categories and a target
' folder either from g_clsSuggestions or from OneClickRefresh, then hand each mail item to
' TagAndFile.
Option Compare Text
Option Explicit On

Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports System.Text
Imports System.Runtime.InteropServices


Module basRibbon

    ''' <summary>
    ''' Returns the ribbon for a new-mail inspector: one large send-and-tag button on the built-in
    ''' TabNewMailMessage tab, plus a copy on the shared tab. It uses the 2006/01 schema and
    ''' Ribbon_OnLoad, unlike the explorer ribbon.
    ''' </summary>
    Public Function GetRibbonMailCompose() As String
        Dim strRibbon As String = ""

        ' The nsVeldebex prefix declared on customUI is what lets the later idQ tab resolve. Both
        ' copies of the button share every callback, so a handler cannot tell which tab was
        ' clicked unless it reads the control id.
        strRibbon = "<customUI xmlns=""http://schemas.microsoft.com/office/2006/01/customui"" onLoad=""Ribbon_OnLoad"" xmlns:nsVeldebex=""Veldebex Outlook Addins"">" & _
        "<ribbon startFromScratch=""false"">" & _
        "<tabs>" & _
            "<tab idMso=""TabNewMailMessage"" >" & _
                "<group id=""EmailTags_Compose"" label=""EmailTags"">" & _
                    "<button id=""cmdETComposeSendnTag"" onAction=""cmdETComposeSendnTag_Click"" getLabel=""cmdETComposeSendnTag_Label"" getSupertip=""cmdETComposeSendnTag_GetSupertip"" size =""large"" getImage=""getETCustomImageEmailTags"" />" & _
                "</group >" & _
            "</tab>"

        ' The same group appears a second time on a shared tab. Control ids must be unique across
        ' the whole XML, so copies carry a "_veldebextab" suffix or prefix. The idQ tab in the
        ' nsVeldebex namespace is one any add-in declaring that same namespace can merge into.
        strRibbon = strRibbon & _
            "<tab idQ=""nsVeldebex:tbVeldebex"" label=""Veldebex Outlook Addins"" visible=""true"">" & _
                "<group id=""cgEmailTags"" label=""EmailTags"" getImage=""getETCustomImageEmailTags"">" & _
                    "<button id=""cmdETComposeSendnTag_veldebextab"" onAction=""cmdETComposeSendnTag_Click"" getLabel=""cmdETComposeSendnTag_Label"" getSupertip=""cmdETComposeSendnTag_GetSupertip"" size =""large"" getImage=""getETCustomImageEmailTags"" />" & _
                "</group>" & _
            "</tab>"

        ' Closing tags go on last, so any new tab must be appended before this step or the XML
        ' will not parse and the ribbon customization is not applied.
        strRibbon = strRibbon & _
        "</tabs>" & _
    "</ribbon>" & _
"</customUI>"
        Return strRibbon
    End Function

    ''' <summary>
    ''' Returns the read-message ribbon: the tagging button, the one-click split button and a
    ''' settings launcher on TabReadMessage, repeated on the shared tab.
    ''' </summary>
    Public Function GetRibbonMailRead(ByVal strDisplay As String) As String
        Dim strRibbon As String

        ' The prefixes "I" and "I_veldebextab" keep the split-button ids of the two copies apart,
        ' for example "I00EmailTagOneClick" against "I_veldebextab00EmailTagOneClick".
        strRibbon = "<customUI xmlns=""http://schemas.microsoft.com/office/2006/01/customui"" onLoad=""Ribbon_OnLoad"" xmlns:nsVeldebex=""Veldebex Outlook Addins"">" & _
    "<ribbon startFromScratch=""false"">" & _
        "<tabs>" & _
            "<tab idMso=""TabReadMessage"" >" & _
                "<group id=""EmailTags"" label=""EmailTags"" getImage=""getETCustomImageEmailTags"">" & _
                    "<button id=""cmdEmailTagsInspector"" onAction=""cmdEmailTagsInspector_Click"" getLabel=""cmdEmailTagsInspector_Label"" getSupertip=""cmdEmailTagsInspector_GetSupertip"" getEnabled= ""cmdIEmailTagsInspector_GetEnabled"" size = ""large"" getImage=""getETCustomImageEmailTags"" />" & _
                    EmailTagOneClickSplitMenusInspt("I") & _
                    "<dialogBoxLauncher>" & _
      "<button id=""Settings"" screentip=""EmailTags Settings"" onAction=""cbbSettings_Click"" />" & _
    "</dialogBoxLauncher>" & _
                "</group >" & _
                    "</tab>"

        ' The launcher button id is "Settings_veldebextab" here because "Settings" is already
        ' taken by the TabReadMessage copy in this same document.
        strRibbon = strRibbon & _
            "<tab idQ=""nsVeldebex:tbVeldebex"" label=""Veldebex Outlook Addins"" visible=""true"">" & _
                "<group id=""cgEmailTags"" label=""EmailTags"" getImage=""getETCustomImageEmailTags"">" & _
                    "<button id=""cmdEmailTagsInspector_veldebextab"" onAction=""cmdEmailTagsInspector_Click"" getLabel=""cmdEmailTagsInspector_Label"" getSupertip=""cmdEmailTagsInspector_GetSupertip"" getEnabled= ""cmdIEmailTagsInspector_GetEnabled"" size = ""large"" getImage=""getETCustomImageEmailTags"" />" & _
                    EmailTagOneClickSplitMenusInspt("I_veldebextab") & _
                    "<dialogBoxLauncher>" & _
      "<button id=""Settings_veldebextab"" screentip=""EmailTags Settings"" onAction=""cbbSettings_Click"" />" & _
    "</dialogBoxLauncher>" & _
                "</group>" & _
            "</tab>"

        ' Closing tags are appended after both tabs; moving them earlier would leave the shared
        ' tab outside the tabs element.
        strRibbon = strRibbon & _
                "</tabs>" & _
            "</ribbon>" & _
        "</customUI>"
        Return strRibbon


    End Function
    ''' <summary>
    ''' Each of the three copies holds the tagging button, a one-click split button, a search split
    ''' button and a "Goto Bucket" dynamic menu. The dynamic menu ids differ per copy
    ''' (ETSearchGotoBucket, ETGotoBucket, ETGotoBucket_veldebextab), but all of them draw their
    ''' items from OnGetContent.
    ''' </summary>
    Public Function GetRibbonExplorerFolder() As String
        Dim strRibbon As String

        ' The explorer ribbon uses the 2009/07 schema and its own onLoad (ERibbon_OnLoad). It
        ' places the group three times: on the search contextual tab (prefix "S"), on TabMail
        ' (prefix "H") and on the shared tab ("veldebextab_"). invalidateContentOnDrop makes the
        ' ribbon fetch "Goto Bucket" content from OnGetContent again each time the menu opens.
        strRibbon = "<customUI xmlns=""http://schemas.microsoft.com/office/2009/07/customui"" onLoad=""ERibbon_OnLoad"" xmlns:nsVeldebex=""Veldebex Outlook Addins"">" & _
        "<ribbon startFromScratch=""false"">" & _
        "<contextualTabs>" & _
            "<tabSet idMso=""TabSetSearch"">" & _
                    "<tab idMso=""TabSearchQuery"" >" & _
                        "<group id=""SEmailTags"" label=""EmailTags"" getImage=""getETCustomImageEmailTags"">" & _
                            "<button id=""ScmdEmailTags"" onAction=""cmdEmailTagsExplorer_Click"" getLabel=""cmdEmailTagsExplorer_Label"" getSupertip=""cmdEmailTagsInspector_GetSupertip"" getEnabled=""cmdEmailTags_GetEnabled"" size = ""large"" getImage=""getETCustomImageEmailTags"" />" & _
                            EmailTagOneClickSplitMenus("S") & _
                            SearchSplitMenus("S") & _
                            "<dynamicMenu id=""ETSearchGotoBucket"" label=""Goto Bucket"" invalidateContentOnDrop=""true"" getContent=""OnGetContent"" size=""normal"" imageMso=""SearchStoresToSearchGallery"" />" & _
                            "<dialogBoxLauncher><button id=""SSettings"" screentip=""EmailTags Settings"" onAction=""cbbSettings_Click"" /></dialogBoxLauncher>" & _
        "</group >" & _
    "</tab>" & _
    "</tabSet>" & _
"</contextualTabs>" & _
"<tabs>" & _
"<tab idMso=""TabMail"" >" & _
"<group id=""EmailTags"" label=""EmailTags"" getImage=""getETCustomImageEmailTags"">" & _
                    "<button id=""cmdEmailTags"" onAction=""cmdEmailTagsExplorer_Click"" getLabel=""cmdEmailTagsExplorer_Label"" getSupertip=""cmdEmailTagsInspector_GetSupertip"" getEnabled=""cmdEmailTags_GetEnabled"" size = ""large"" getImage=""getETCustomImageEmailTags"" />" & _
                    EmailTagOneClickSplitMenus("H") & _
                    SearchSplitMenus("H") & _
                    "<dynamicMenu id=""ETGotoBucket"" label=""Goto Bucket"" invalidateContentOnDrop=""true"" getContent=""OnGetContent"" size=""normal"" imageMso=""SearchStoresToSearchGallery"" />" & _
        "<dialogBoxLauncher><button id=""Settings"" screentip=""EmailTags Settings"" onAction=""cbbSettings_Click"" /></dialogBoxLauncher>" & _
"</group >" & _
"</tab>"

        ' The "More" menu appears only on the shared tab, and every id there ends in
        ' "_veldebextab".
        strRibbon = strRibbon & _
            "<tab idQ=""nsVeldebex:tbVeldebex"" label=""Veldebex Outlook Addins"" visible=""true"">" & _
                "<group id=""cgEmailTags"" label=""EmailTags"" getImage=""getETCustomImageEmailTags"">" & _
                    "<button id=""cmdEmailTagsInspector_veldebextab"" onAction=""cmdEmailTagsExplorer_Click"" getLabel=""cmdEmailTagsExplorer_Label"" getSupertip=""cmdEmailTagsInspector_GetSupertip"" getEnabled=""cmdEmailTags_GetEnabled"" size = ""large"" getImage=""getETCustomImageEmailTags"" />" & _
                    EmailTagOneClickSplitMenus("veldebextab_") & _
                    SearchSplitMenus("veldebextab_") & _
                    "<dynamicMenu id=""ETGotoBucket_veldebextab"" label=""Goto Bucket"" invalidateContentOnDrop=""true"" getContent=""OnGetContent"" size=""normal"" imageMso=""SearchStoresToSearchGallery"" />" & _
                    "<menu id=""SMnuMore_veldebextab"" label=""More"" getEnabled =""SMnuMoreExplorer_GetEnabled"" size = ""large"" imageMso = ""ApplicationOptionsDialog"" >" & _
                    "<menuSeparator id=""cbbS_veldebextab""/>" & _
                    "<button id=""cmdETSettings_veldebextab"" onAction=""cbbSettings_Click"" label=""Settings..."" />" & _
                    "<menuSeparator id=""cbbS2_veldebextab""/>" & _
                    "<button id=""cmdETCheckForUpdates_veldebextab"" onAction=""cmdCheckForUpdatesRibbon_Click"" label=""Check for Updates..."" />" & _
                    "<button id=""cmdBuyEmailTags_veldebextab"" onAction=""cmdBuyEmailTagsRibbon_Click"" label=""Buy EmailTags"" />" & _
                    "<button id=""cmdRegisterEmailTags_veldebextab"" onAction=""cmdRegisterEmailTagsRibbon_Click"" label=""Register EmailTags"" getVisible =""cmdRegisterEmailTagsRibbon_GetVisible""/>" & _
                    "<button id=""cmdETContactSupport_veldebextab"" onAction=""cmdETContactSupportRibbon_Click"" label=""Contact Support"" />" & _
                    "<button id=""cmdETHelp_veldebextab"" onAction=""cmdETHelpRibbon_Click"" label=""&amp;Help"" imageMso=""Help"" />" & _
                    "<menuSeparator id=""cbbS3_veldebextab""/>" & _
                    "<button id=""cmdETAbout_veldebextab"" onAction=""cmdAboutEmailTagsRibbon_Click"" label=""About EmailTags for Outlook"" />" & _
                    "</menu>" & _
                    "<dialogBoxLauncher><button id=""ETSettings_veldebextab"" screentip=""EmailTags Settings"" onAction=""cbbSettings_Click"" /></dialogBoxLauncher>" & _
                "</group>" & _
            "</tab>"

        ' The contextualTabs block was already closed above, so only tabs, ribbon and customUI
        ' remain to close here.
        strRibbon = strRibbon & _
            "</tabs>" & _
        "</ribbon>" & _
    "</customUI>"

        ' The ids "S", "H" and "veldebextab_" used in this string are the prefixes
        ' InvalidateQuickSearchButtons expects when it refreshes the recent-search slots.
        Return strRibbon

    End Function


    ''' <summary>
    ''' finds a Outlook Inspector Wrapper based on the Outlook Inspector COM Window passed,
    ''' and returns it if it finds it else returns null
    ''' </summary>
    ''' <param name="window">Outlook Inspector COM Window</param>
    ''' <returns>Outlook Inspector Wrapper if found ; Nothing if not found</returns>
    ''' <remarks></remarks>
    Public Function FindOutlookInspector(ByVal window As Object) As clsInspWrap
        ' Walks every wrapper in g_colInspWrap and compares each one's Inspector to window by
        ' object reference. The loop does not stop at a match, so if two wrappers hold the same
        ' inspector, the last one visited is returned. An empty collection or no match returns
        ' Nothing.
        Dim objInsWrapTmp As clsInspWrap
        Dim objItem As Object
        Dim objInsWrapFound As clsInspWrap = Nothing
        Dim objInsWrap As clsInspWrap
        ' find temp inspector wrapper object

        For Each objItem In g_colInspWrap

            objInsWrapTmp = CType(objItem, clsInspWrap)
            ' The wrapper is fetched again from the collection under its own Key, so the object
            ' compared is the one stored under that key.
            objInsWrap = CType(g_colInspWrap(CStr(objInsWrapTmp.Key)), clsInspWrap)

            ' "Is" tests reference identity, so a match needs the very inspector object the
            ' wrapper holds, not just an equal one.
            If objInsWrap.Inspector Is window Then
                ' found the inspector
                objInsWrapFound = objInsWrap
            End If

        Next
        Return objInsWrapFound
    End Function
    ''' <summary>
    ''' Builds up to eight plain XML buttons for the most recently used tags, newest first, each
    ''' carrying the tag text as both label and tag.
    ''' </summary>
    Public Function SearchMenus() As String
        Dim dv As DataView = New DataView(g_clsTags.DataTable)

        Dim drTags() As DataRow
        Dim intCount As Integer
        Dim strRecentMenus As String = ""

        'Get all the entries and cat's and add it to the list
        drTags = g_clsTags.DataTable.Select("", "dtmLastUsed DESC")
        Dim strTag As String = ""

        ' An empty table skips the loop and returns an empty string, so the caller gets no buttons
        ' rather than an error.
        If drTags.Length > 0 Then
            ' Caps the count at eight. With 12 rows the loop runs 1 to 8; with 3 rows it runs 1 to
            ' 3 and reads rows 0 to 2 through intCount - 1.
            For intCount = 1 To CInt(IIf(drTags.Length > 8, 8, drTags.Length))
                ' Column 0 of the row is taken as the tag text. Escape turns characters such as &
                ' < > and quotes into entities, so a tag like A&B cannot break the attribute it is
                ' placed in.
                strTag = System.Security.SecurityElement.Escape(CStr(drTags(intCount - 1).Item(0)))
                strRecentMenus = strRecentMenus & " <button id=""cmdRecentSearch" & intCount.ToString & """ onAction=""cmdRecentSearch_Click"" label=""" & strTag & """ tag=""" & strTag & """ /> "
            Next
        End If

        SearchMenus = strRecentMenus
    End Function

    ''' <summary>
    ''' Builds the explorer one-click split button: a top button and a first menu item, both tagged
    ''' "0", a separator, then seven slots tagged 1 to 7 whose visibility comes from
    ''' cmdEmailTagOneClick_Visible. The shared click handler can tell slots apart by that tag. With
    ''' prefix "H" the ids are "H00EmailTagOneClick", "H0cmdEmailTagOneClickSplit",
    ''' "HcmdEmailTagOneClickSplit0" and "HcmdSEmailTagOneClick1" to "HcmdSEmailTagOneClick7".
    ''' </summary>
    Public Function EmailTagOneClickSplitMenus(ByVal strPrefix As String) As String

        Dim sb As StringBuilder = New StringBuilder
        Dim intCount As Integer = 0
        Dim strMenuItemRecent As String = ""

        Try

            ' intCount is still 0 at this point, so the top button and the first menu item both
            ' get tag "0"; only the loop below moves it to 1 to 7.
            sb.Append("<splitButton id=""" & strPrefix & "00EmailTagOneClick"" getEnabled=""cmdEmailTagsOneClick_GetEnabled"" size=""normal"">")

            'Add the first start up button with the default image

            sb.Append("<button id=""" & strPrefix & "0cmdEmailTagOneClickSplit"" onAction=""cmdEmailTagOneClickExplorer_Click"" tag=""" & intCount.ToString & """ getLabel=""cmdEmailTagOneClickExplorer_Label"" getSupertip=""cmdEmailTagOneClickExplorer_GetSupertip"" imageMso=""CreateQuickStep"" />")
            sb.Append("<menu id=""" & strPrefix & "EmailTagOneClick"" itemSize=""normal"">")
            sb.Append(" <button id=""" & strPrefix & "cmdEmailTagOneClickSplit" & intCount.ToString & """ onAction=""cmdEmailTagOneClickExplorer_Click"" getSupertip=""cmdEmailTagOneClickExplorer_GetSupertip"" getLabel=""cmdEmailTagOneClickMenu_Label"" tag=""" & intCount.ToString & """ />")
            sb.Append(" <menuSeparator id=""" & strPrefix & "ETOneClickSep1"" />")

            ' The slot count is fixed at seven here, no matter how many suggestions exist; the
            ' getVisible callback hides the slots that are not needed.
            For intCount = 1 To 7
                sb.Append(" <button id=""" & strPrefix & "cmdSEmailTagOneClick" & intCount.ToString & """ onAction=""cmdEmailTagOneClickExplorer_Click"" getSupertip=""cmdEmailTagOneClickExplorer_GetSupertip"" getLabel=""cmdEmailTagOneClickMenu_Label"" tag=""" & intCount.ToString & """ getVisible=""cmdEmailTagOneClick_Visible""/>")
            Next
            sb.Append("</menu>")
            sb.Append("</splitButton>")

            EmailTagOneClickSplitMenus = sb.ToString

        Catch ex As Exception
            ' On failure the function shows the message and returns an empty string, so the ribbon
            ' is built without this split button.
            MsgBox(ex.Message)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Inspector twin of EmailTagOneClickSplitMenus with the same id pattern and slot tags. It
    ''' differs in three ways: a large size, the Inspt click and label callbacks, and an icon that
    ''' depends on g_OutlookVersion.
    ''' </summary>
    Public Function EmailTagOneClickSplitMenusInspt(ByVal strPrefix As String) As String

        Dim sb As StringBuilder = New StringBuilder
        Dim intCount As Integer = 0
        Dim strMenuItemRecent As String = ""

        Try

            sb.Append("<splitButton id=""" & strPrefix & "00EmailTagOneClick"" getEnabled=""cmdEmailTagsOneClick_GetEnabled"" size=""large"">")

            'Add the first start up button with the default image
            sb.Append("<button id=""" & strPrefix & "0cmdEmailTagOneClickSplit"" onAction=""cmdEmailTagOneClickInspt_Click"" tag=""" & intCount.ToString & """ getLabel=""cmdEmailTagOneClickInspt_Label"" getSupertip=""cmdEmailTagOneClickExplorer_GetSupertip"" imageMso=""" & IIf(g_OutlookVersion = 12, "CreateMailRule", "CreateQuickStep") & """ />")
            sb.Append("<menu id=""" & strPrefix & "EmailTagOneClick"" itemSize=""normal"">")
            sb.Append(" <button id=""" & strPrefix & "cmdEmailTagOneClickSplit" & intCount.ToString & """ onAction=""cmdEmailTagOneClickInspt_Click"" getSupertip=""cmdEmailTagOneClickExplorer_GetSupertip"" getLabel=""cmdEmailTagOneClickMenu_Label"" tag=""" & intCount.ToString & """ />")
            sb.Append(" <menuSeparator id=""" & strPrefix & "ETOneClickSep1"" />")

            For intCount = 1 To 7
                sb.Append(" <button id=""" & strPrefix & "cmdSEmailTagOneClick" & intCount.ToString & """ onAction=""cmdEmailTagOneClickInspt_Click"" getSupertip=""cmdEmailTagOneClickExplorer_GetSupertip"" getLabel=""cmdEmailTagOneClickMenu_Label"" tag=""" & intCount.ToString & """ getVisible=""cmdEmailTagOneClick_Visible""/>")
            Next
            sb.Append("</menu>")
            sb.Append("</splitButton>")

            EmailTagOneClickSplitMenusInspt = sb.ToString

        Catch ex As Exception
            MsgBox(ex.Message)
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' Builds the search split button: a top search button and a menu with a tag-0 search item, a
    ''' separator, and eight recent-search slots filled through cmdRecentSearch_Label and
    ''' cmdRecentSearch_Visible. strPrefix is an Object, but &amp; turns it into text. With prefix
    ''' "S" the slot ids are "ScmdSRecentSearch1" to "ScmdSRecentSearch8". Unlike the one-click
    ''' builders, this one has no error handler.
    ''' </summary>
    Public Function SearchSplitMenus(ByVal strPrefix As Object) As String

        Dim sb As StringBuilder = New StringBuilder
        Dim intCount As Integer = 0
        Dim strMenuItemRecent As String = ""

        sb.Append("<splitButton id=""" & strPrefix & "mySplit"" size=""normal"">")
        sb.Append("<button id=""" & strPrefix & "cmdTagSearchSplit"" onAction=""cmdTagSearchExplorer_Click"" getLabel=""cmdTagSearchExplorer_Label"" getSupertip=""cmdTagsSearchExplorer_GetSupertip"" imageMso=""AutoPreview"" />")
        sb.Append("<menu id=""" & strPrefix & "splitMenu"" itemSize=""normal"">")
        sb.Append(" <button id=""" & strPrefix & "cmdTagSearchSplit" & intCount.ToString & """ onAction=""cmdTagSearchExplorer_Click"" getLabel=""cmdTagSearchExplorer_Label"" tag=""" & intCount.ToString & """ imageMso=""AutoPreview"" />")
        sb.Append(" <menuSeparator id=""" & strPrefix & "ETRecentSearchSep1"" />")

        ' Eight slots matches both the cap in SearchMenus and the loop in
        ' InvalidateQuickSearchButtons, so all three must change together.
        For intCount = 1 To 8
            sb.Append(" <button id=""" & strPrefix & "cmdSRecentSearch" & intCount.ToString & """ onAction=""cmdRecentSearch_Click"" getLabel=""cmdRecentSearch_Label"" tag=""" & intCount.ToString & """ getVisible=""cmdRecentSearch_Visible""/>")
        Next

        sb.Append("</menu>")
        sb.Append("</splitButton>")

        SearchSplitMenus = sb.ToString
    End Function

    ''' <summary>
    ''' These ids must match what SearchSplitMenus built for the same prefix ("S", "H" or
    ''' "veldebextab_"), or nothing is refreshed. Invalidating makes the ribbon call getLabel and
    ''' getVisible again for the eight recent-search slots. This does nothing until ERibbon_OnLoad
    ''' has set m_ERibbon.
    ''' </summary>
    Public Sub InvalidateQuickSearchButtons(ByVal strPrefix As String)

        If Not m_ERibbon Is Nothing Then
            For intCount = 1 To 8
                m_ERibbon.InvalidateControl(strPrefix & "cmdSRecentSearch" & intCount.ToString)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Opens frmTagEmail modally in ARCHIVE mode, called from EXPLORER, for the first selected item
    ''' only. An empty selection does nothing. intLineNum records how far the code got, and it is
    ''' shown in any error message to locate the failing step.
    ''' </summary>
    Public Sub EmailTagsExplorer_Click()
        Dim intLineNum As Integer = 0
        Dim objForm As frmTagEmail

        Try
            gReminderLastShown = Now()
            intLineNum = 1

            If golApp.ActiveExplorer.Selection.Count > 0 Then

                intLineNum = 2
                Try

                    ' For versions above 14, the code reads Categories from the first selected
                    ' item as a probe. If either the MailItem cast or the read throws, the user is
                    ' told and the form is never opened. A selected item that is not a mail item
                    ' also ends up here.
                    If g_OutlookVersion > 14 Then
                        'This is to handle the Slow search error in Outlook 2013
                        Try
                            Dim objMailItemTemp As Outlook.MailItem = CType(golApp.ActiveExplorer.Selection.Item(1), Outlook.MailItem)
                            Dim tempCat As String = objMailItemTemp.Categories
                        Catch ex As Exception
                            MsgBox("EmailTags cannot tag emails from the Search Results due to a bug in Outlook 2013. We are contacting Microsoft to get this fixed in the next release." & vbNewLine & vbNewLine & _
                                   "You can still use Email Tags from the Search Results if you open the email and then click on the Email Tags button.", MsgBoxStyle.Information, g_AppTitle)
                            Exit Sub
                        End Try

                    End If
                    ' If MoreThanMaxCategories returns True for the first item, the form is not
                    ' shown.
                    If MoreThanMaxCategories(CType(golApp.ActiveExplorer.Selection.Item(1), Outlook.MailItem)) Then Exit Sub
                    intLineNum = 3
                    objForm = New frmTagEmail
                    intLineNum = 4
                    objForm.MailItem = CType(golApp.ActiveExplorer.Selection.Item(1), Outlook.MailItem)

                    intLineNum = 5
                    objForm.Mode = "ARCHIVE"
                    intLineNum = 6
                    objForm.CalledFrom = "EXPLORER"
                    intLineNum = 7

                    ' ShowDialog blocks until the form closes, so the Finally below runs only
                    ' after the user is done.
                    objForm.ShowDialog()
                    intLineNum = 8

                Catch ex As Exception
                    Err.Clear()
                    MsgBox(ex.Message & vbNewLine & vbNewLine & _
                   "intLineNum:" & intLineNum, MsgBoxStyle.Information, g_AppTitle)
                Finally
                    objForm = Nothing
                    intLineNum = 10
                End Try

            End If

        Catch ex As Exception
            MsgBox(ex.Message & vbNewLine & vbNewLine & _
                   "intLineNum:" & intLineNum, MsgBoxStyle.Information, g_AppTitle)
        End Try


    End Sub
    ''' <summary>
    ''' Applies one set of categories and one archive folder to every selected item. The values come
    ''' from g_clsSuggestions when blnAlreadyLoadedValues is True. Otherwise OneClickRefresh is
    ''' given the first selected item and the variables that later feed TagAndFile, so items after
    ''' the first get the values worked out for the first.
    ''' </summary>
    Public Sub EmailTagOneClick_Click(Optional ByVal blnAlreadyLoadedValues As Boolean = False)
        Dim intCount As Integer

        Dim strCats As String
        Dim strFolderType As String
        Dim strFolderID As String = ""
        Dim strStoreID As String
        Dim objArchiveFolder As Outlook.Folder
        gReminderLastShown = Now()

        If blnAlreadyLoadedValues Then
            strCats = g_clsSuggestions.Categories
            strFolderType = g_clsSuggestions.FolderType
            strFolderID = g_clsSuggestions.FolderID
            strStoreID = g_clsSuggestions.StoreID

        Else

            OneClickRefresh(CType(golApp.ActiveExplorer.Selection.Item(1), Outlook.MailItem), strCats, strFolderType, False, strFolderID, strStoreID)

        End If
        Try
            ' An empty folder ID leaves objArchiveFolder as Nothing, and TagAndFile receives
            ' Nothing as the folder. A failed lookup, by contrast, shows a message and exits
            ' before any item is touched.
            If Not strFolderID.Equals("") Then
                objArchiveFolder = CType(golApp.GetNamespace("MAPI").GetFolderFromID(strFolderID, strStoreID), Outlook.Folder)
            End If
        Catch ex As Exception
            MsgBox("The email was not archived as the chosen folder '" & strFolderType & "' could not be found!", MsgBoxStyle.Information, "Folder/Bucket not found" & " - " & g_AppTitle)
            objArchiveFolder = Nothing
            Exit Sub
        End Try

        ' This is the Windows Forms Application. The wait cursor stays on for the whole loop and
        ' is cleared only after the last item.
        Application.UseWaitCursor = True

        ' Selection is 1-based, so the loop runs 1 to Count.
        For intCount = 1 To golApp.ActiveExplorer.Selection.Count
            Try
            Catch Ex As Exception
                Continue For
            End Try

            Try

                ' When MarkReadGet returns True, the item is marked read before it is tagged.
                If MarkReadGet() Then
                    golApp.ActiveExplorer.Selection.Item(intCount).unread = False
                End If

                TagAndFile(strCats, CType(golApp.ActiveExplorer.Selection.Item(intCount), Outlook.MailItem), True, objArchiveFolder)

            Catch Ex As Exception
                ' An error on one item is shown and the loop moves on to the next one, so a single
                ' failing item does not stop the rest.
                MsgBox(Ex.Message, MsgBoxStyle.Exclamation, "cmdEmailTagOneClick_Click" & " - " & g_AppTitle)

            End Try
        Next
        Application.UseWaitCursor = False
    End Sub
    ''' <summary>
    ''' Inspector version of the one-click action for the single open item. It stops at once if
    ''' LicenseCheckAndDisplay returns False, before the reminder time is touched.
    ''' </summary>
    Public Sub IEmailTagOneClick_Click(Optional ByVal blnAlreadyLoadedValues As Boolean = False)
        If LicenseCheckAndDisplay() = False Then Exit Sub

        Dim strCats As String
        Dim strFolderType As String
        Dim strFolderID As String = ""
        Dim strStoreID As String
        Dim objArchiveFolder As Outlook.Folder
        gReminderLastShown = Now()

        If blnAlreadyLoadedValues Then
            strCats = g_clsSuggestions.Categories
            strFolderType = g_clsSuggestions.FolderType
            strFolderID = g_clsSuggestions.FolderID
            strStoreID = g_clsSuggestions.StoreID

        Else
            ' OneClickRefresh works from the inspector's CurrentItem here, rather than from an
            ' explorer selection.
            OneClickRefresh(CType(golApp.ActiveInspector.CurrentItem, Outlook.MailItem), strCats, strFolderType, False, strFolderID, strStoreID)
        End If
        ' Unlike the explorer version, a failed folder lookup only shows the message and carries
        ' on. TagAndFile then runs with Nothing as the folder.
        Try
            If Not strFolderID.Equals("") Then
                objArchiveFolder = CType(golApp.GetNamespace("MAPI").GetFolderFromID(strFolderID, strStoreID), Outlook.Folder)
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            objArchiveFolder = Nothing
        End Try

        Try
            ' unread is set late-bound on CurrentItem, before the MailItem cast that TagAndFile's
            ' argument performs.
            If MarkReadGet() Then
                golApp.ActiveInspector.CurrentItem.unread = False
            End If

            TagAndFile(strCats, CType(golApp.ActiveInspector.CurrentItem, Outlook.MailItem), True, objArchiveFolder)

        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation, "cmdIEmailTagOneClick_Click" & " - " & g_AppTitle)

        End Try
    End Sub
End Module
