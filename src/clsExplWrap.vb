' Wraps one Outlook Explorer window. For Outlook versions below 14 it builds a command-bar toolbar
' and a Tools submenu, then keeps their buttons and three dropdowns in step with the current
' folder and selection. Setting Explorer arms a startup flag, so the next InitButton call builds
' the menus once. Activate and SelectionChange then call ShowToolBar, which enables or disables
' buttons and rebuilds any dropdown whose Updated flag is False. Key is appended to every control
' tag, so the controls of different windows stay distinct. The selected MailItem is tracked so
' that its Reply and ReplyAll events can stamp the reply with the original item's entry and store
' IDs.
Option Compare Text

Imports EmailTags.basGlobals
Imports EmailTags.DBCommon
Imports EmailTags.clsDBCom
Imports System.Windows.Forms
Imports Microsoft.Office.Core
Imports Office = Microsoft.Office.Core
Imports Outlook = Microsoft.Office.Interop.Outlook

Class clsExplWrap
    ''' <summary>
    ''' Freshness flags for the Goto Bucket, recent-search and one-click dropdowns. Each Initialize
    ''' method sets its flag True when the rebuild completes. Whenever a flag is False, the next
    ''' ShowToolBar call on an Outlook version below 14 rebuilds that dropdown.
    ''' </summary>
    Public blnGotoBucketDropdownUpdated As Boolean = True
    Public blnRecentSearchBucketDropdownUpdated As Boolean = True
    Public blnOneClickSuggestionDropdownUpdated As Boolean = True

    ''' <summary>
    ''' Declared WithEvents so that Activate, SelectionChange, FolderSwitch and Close are handled
    ''' below. The handlers attach when the Explorer property is set.
    ''' </summary>
    Private WithEvents m_objExpl As Outlook.Explorer
    Private m_ID As Integer
    Private m_blnStartup As Boolean
    ''' <summary>
    ''' Set on the first Close so that the teardown in m_objExpl_Close runs at most once per
    ''' wrapper.
    ''' </summary>
    Private m_blnKilled As Boolean = False
    Private m_cbrBar As Office.CommandBar
    Private m_pop As Office.CommandBarPopup
    Private WithEvents gcmdEmailTags As Office.CommandBarButton
    Private WithEvents gcmdEmailTagOneClick As Office.CommandBarButton
    Private WithEvents cbrpopEmailTagOneClickDrop As Office.CommandBarPopup
    Private WithEvents cbrpopETSearch As Office.CommandBarPopup
    Private WithEvents cbrpopETGotoBucket As Office.CommandBarPopup
    ''' <summary>
    ''' Each collection holds one DynamicMenuItem per dynamic control, filled by the Initialize
    ''' methods through the two Add...ButtonHandler helpers.
    ''' </summary>
    Private ETRecentSearchButtons As Collection
    Private ETGotoBucketButtons As Collection
    Private ETOneClickButtons As Collection

    Private WithEvents gcmdTools_ETSettings As CommandBarButton
    Private WithEvents gcmdTools_ETCheckUpdate As CommandBarButton
    Private WithEvents gcmdTools_ETBuyNow As CommandBarButton
    Private WithEvents gcmdTools_ETRegister As CommandBarButton
    Private WithEvents gcmdTools_ETSupport As CommandBarButton
    Private WithEvents gcmdTools_ETHelp As CommandBarButton
    Private WithEvents gcmdTools_ETAbout As CommandBarButton

    ''' <summary>
    ''' Assigned by SelectionChange only when the selected item is mail. Because it is declared
    ''' WithEvents, reassigning it moves the Reply and ReplyAll handlers to the new item, and
    ''' setting it to Nothing detaches them.
    ''' </summary>
    Private WithEvents m_objMail As Outlook.MailItem

    Property Explorer() As Outlook.Explorer
        Get
            Return Me.m_objExpl
        End Get

        Set(Expl As Outlook.Explorer)
            Me.m_objExpl = Expl
            ' Arms the one-time build in ExplorerMenuMake. That method clears the flag after its
            ' attempt, whether or not the build succeeded, so a failed build is not retried until
            ' Explorer is set again.
            Me.m_blnStartup = True

        End Set
    End Property

    ''' <summary>
    ''' Appended to control tags and to the tag of every generated command-bar control. For example,
    ''' with Key 3 the Settings button gets the tag "ETSettings...3".
    ''' </summary>
    Property Key() As Integer
        Get
            Return Me.m_ID
        End Get

        Set(ID As Integer)
            Me.m_ID = ID
        End Set
    End Property

    ''' <summary>
    ''' Only clears the explorer reference. Callers must set Explorer and Key before InitButton,
    ''' because the build reads both.
    ''' </summary>
    Public Sub New()
        Try
            Me.m_objExpl = Nothing
        Catch ex As Exception
            MsgBox("Error " & Err.Number & ": " & ex.Message, vbExclamation, "ExplorerWrap.New - " & g_AppTitle)
        End Try
    End Sub

    Private Sub m_objExpl_Activate() Handles m_objExpl.Activate
        logLineAdd("m_objExpl_Activate", 0)
        Try
            ' Refreshes button states each time this window gains focus, so they match this
            ' window's folder and selection.
            ShowToolBar()

            Exit Sub
        Catch ex As Exception
            logLineAdd("m_objExpl_Activate" & " - Error", 10000)
        End Try
    End Sub

    Private Sub m_objExpl_SelectionChange() Handles m_objExpl.SelectionChange
        logLineAdd("m_objExpl_SelectionChange", 0)
        Try
            ' On newer versions the ribbon is invalidated before the toolbar work, so its state is
            ' refreshed even when the rest of this handler throws.
            If Not m_ERibbon Is Nothing Then
                m_ERibbon.Invalidate()
            End If
            ' ShowToolBar runs here and again after the Try block. The second call also runs when
            ' reading the selection throws, and it comes after the one-click flag is cleared.
            ShowToolBar()
            ' Reading Selection(1) throws when nothing is selected, and the Catch
            ' below handles that case.
            If m_objExpl.Selection(1).Class = Outlook.OlObjectClass.olMail Then 'Mail.
                ' Assigning the WithEvents field here subscribes to Reply and ReplyAll on the
                ' newly selected mail.
                m_objMail = m_objExpl.Selection(1)
            Else
                ' A non-mail selection stops reply tracking, because the old item's handlers
                ' detach.
                m_objMail = Nothing
            End If
        Catch ex As Exception
            logLineAdd("m_objExpl_SelectionChange" & " - Error", 10000)
        End Try
        ' On versions below 14, a changed selection marks the one-click suggestions stale, since
        ' they depend on the selected item's sender or recipient. The ShowToolBar call below then
        ' rebuilds them.
        If g_OutlookVersion < 14 Then blnOneClickSuggestionDropdownUpdated = False
        ShowToolBar()
    End Sub
    Public Function InitButton() As Boolean
        ' Any error raised while building the menus is swallowed here, so callers see no
        ' exception.
        On Error Resume Next
        ExplorerMenuMake()
    End Function

    ''' <summary>
    ''' Builds the toolbar, its three popups and the Tools submenu items, once per startup flag.
    ''' Existing bars and menus are found by name and reused rather than duplicated.
    ''' </summary>
    Private Sub ExplorerMenuMake()
        Dim strIDTag As String = ""
        Dim clsCombars As clsCommandBarsMaker
        Dim cbrhelp As CommandBarControl

        ' From version 14 onward no command bars are built. ShowToolBar and SetToolbarUserSettings
        ' hide any bar that is referenced.
        If g_OutlookVersion >= 14 Then Exit Sub

        If m_blnStartup Then
            Try
                Dim iCntr, lngID As Integer
                Dim strObjKey As String
                Dim mStyle As Office.MsoButtonStyle

                mStyle = Office.MsoButtonStyle.msoButtonCaption
                clsCombars = New clsCommandBarsMaker
                lngID = Key
                strObjKey = lngID.ToString


                Me.m_cbrBar = Nothing
                ' Searches the explorer's command bars by name, so a bar left from an earlier
                ' window or session is reused instead of a second one being created.
                For iCntr = 1 To m_objExpl.CommandBars.Count
                    If m_objExpl.CommandBars(iCntr).Name = "EmailTags for Outlook" Then
                        m_cbrBar = m_objExpl.CommandBars(iCntr)
                        Exit For
                    End If
                Next
                If m_cbrBar Is Nothing Then
                    m_cbrBar = clsCombars.NewBar(m_objExpl.CommandBars, "EmailTags for Outlook", True, True)
                End If
                ' The tag is the fixed prefix plus Key, so each window's button is distinct. The
                ' caption and style are set again after creation.
                Me.gcmdEmailTags = clsCombars.NewButton(m_cbrBar, "ScmdEmailTags", "EmailTags" & strObjKey, True, g_strProgID, mStyle, False, "Tag It!", True, ImageConverter.Convert(My.Resources.et_16x16))
                With gcmdEmailTags
                    .Caption = "Tag It!"
                    .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
                End With

                ' Starts blank and disabled. ShowToolBar later sets its caption, tooltip and
                ' enabled state from OneClickRefresh.
                Me.gcmdEmailTagOneClick = clsCombars.NewButton(m_cbrBar, "ScmdEmailTagOneClick", "EmailTagOneClick" & strObjKey, True, g_strProgID, mStyle, False, "", True, Nothing)
                With gcmdEmailTagOneClick
                    .Caption = ""
                    .Style = Office.MsoButtonStyle.msoButtonIconAndCaption
                    .FaceId = 346
                    .Enabled = False
                End With

                ' Each popup is fetched by caption if present, otherwise created. Its items are
                ' then filled by the matching Initialize method, which first deletes old items.
                Me.cbrpopEmailTagOneClickDrop = ExplorerMenuPopUpAdd(m_cbrBar, " ", "More one-click suggestions", False, -1)
                Call InitializeEmailTagOneClickDrop()

                Me.cbrpopETSearch = ExplorerMenuPopUpAdd(m_cbrBar, "Search", "Search for email(s) with a particular tag", True, -1)
                Call InitializeRecentSearch()

                Me.cbrpopETGotoBucket = ExplorerMenuPopUpAdd(m_cbrBar, "Goto Bucket", "Goto Bucket/Folder", True, -1)
                Call InitializeGotoBucket()

                Try
                    ' A missing Help menu throws here. The Catch leaves cbrhelp as Nothing, and
                    ' that later decides where a new Tools menu goes.
                    cbrhelp = m_objExpl.CommandBars("Menu Bar").Controls("Help")
                Catch ex As Exception
                    Err.Clear()
                End Try

                Dim popToolsAdd As CommandBarPopup
                Dim popTools As CommandBarPopup

                Try
                    popTools = m_objExpl.CommandBars("Menu Bar").Controls("&Tools")
                Catch ex As Exception
                    Err.Clear()
                End Try

                ' The Catch blocks clear Err, so in practice the popTools Is Nothing test decides.
                ' A missing Tools menu is created before Help when Help exists, otherwise at the
                ' position given by the menu bar's control count.
                If Err.Number <> 0 Or popTools Is Nothing Then
                    If cbrhelp Is Nothing Then
                        popTools = clsCombars.NewMenu(m_objExpl.CommandBars("Menu Bar"), "&Tools", "", False, g_strProgID, False, "", True, m_objExpl.CommandBars("Menu Bar").Controls.Count)
                    Else
                        popTools = clsCombars.NewMenu(m_objExpl.CommandBars("Menu Bar"), "&Tools", "", False, g_strProgID, False, "", True, cbrhelp.Index)
                    End If
                End If
                ' Under Option Compare Text this test ignores case, so only a caption that differs
                ' in more than case is rewritten.
                If popTools.Caption <> "&Tools" Then
                    popTools.Caption = "&Tools"
                End If
                Try
                    ' Looks up the shared submenu under Tools by its caption. When the lookup
                    ' throws, the Catch creates it through NewMenu, using the same caption plus
                    ' Key as its tag.
                    popToolsAdd = popTools.Controls("Veldebex")
                Catch ex As Exception
                    If Err.Number <> 0 Then
                        If popToolsAdd Is Nothing Then
                            popToolsAdd = clsCombars.NewMenu(popTools.CommandBar, "Veldebex", "Veldebex" & strObjKey, True, g_strProgID, False, "", True, 0)
                        End If
                        Err.Clear()
                    End If
                End Try

                Dim popETAdd As CommandBarPopup

                ' This application's own submenu goes inside the shared submenu, and all seven
                ' Tools buttons are placed in it.
                popETAdd = clsCombars.NewMenu(popToolsAdd.CommandBar, g_AppTitle, g_AppTitle & strObjKey, True, g_strProgID, False, "", True, 0)

                If popETAdd IsNot Nothing Then
                    ' Each of the seven buttons gets a caption-based tag plus Key. Their Click
                    ' handlers are attached through the WithEvents fields.
                    Me.gcmdTools_ETSettings = clsCombars.NewButton(popETAdd.CommandBar, "Settings...", "ETSettings..." & strObjKey, True, g_strProgID, Office.MsoButtonStyle.msoButtonIconAndCaption, True, "Settings...", True, Nothing)
                    Me.gcmdTools_ETCheckUpdate = clsCombars.NewButton(popETAdd.CommandBar, "Check for Updates...", "ETCheck for Updates..." & strObjKey, True, g_strProgID, Office.MsoButtonStyle.msoButtonIconAndCaption, True, "Check for Updates...", True, Nothing)
                    Me.gcmdTools_ETBuyNow = clsCombars.NewButton(popETAdd.CommandBar, "Buy " & g_AppTitle, "Buy" & g_AppTitle & strObjKey, True, g_strProgID, Office.MsoButtonStyle.msoButtonIconAndCaption, False, "Buy " & g_AppTitle, True, Nothing)
                    Me.gcmdTools_ETRegister = clsCombars.NewButton(popETAdd.CommandBar, "Register " & g_AppTitle, "Register" & g_AppTitle & strObjKey, True, g_strProgID, Office.MsoButtonStyle.msoButtonIconAndCaption, True, "Register " & g_AppTitle, True, Nothing)
                    Me.gcmdTools_ETSupport = clsCombars.NewButton(popETAdd.CommandBar, "Contact Support", "ETContact Support" & strObjKey, True, g_strProgID, Office.MsoButtonStyle.msoButtonIconAndCaption, False, "Contact Support", True, Nothing)
                    Me.gcmdTools_ETHelp = clsCombars.NewButton(popETAdd.CommandBar, "Help", "ETHelp2" & strObjKey, True, g_strProgID, Office.MsoButtonStyle.msoButtonIconAndCaption, False, "Help", True, Nothing)
                    Me.gcmdTools_ETAbout = clsCombars.NewButton(popETAdd.CommandBar, "About EmailTags", "About EmailTags" & strObjKey, True, g_strProgID, Office.MsoButtonStyle.msoButtonIconAndCaption, True, "About EmailTags", True, Nothing)
                End If
                ShowToolBar()
                mStyle = Office.MsoButtonStyle.msoButtonAutomatic
                clsCombars = Nothing


            Catch ex As Exception
                ' Any failure in the build is reported once. The startup flag is still cleared
                ' below, so the build is not retried on the next InitButton call.
                MessageBox4Word("Error " & Err.Number & ": " & Err.Description, vbExclamation, "clsExplWrap.ExplorerMenuMake - " & g_AppTitle)
                Err.Clear()
            End Try
            Me.m_blnStartup = False
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the one-click dropdown from the suggestions for the selected item's correspondent.
    ''' A disabled "No Suggestions" entry is added whenever the folder, the selection, the address
    ''' or the suggestion source rules suggestions out.
    ''' </summary>
    Public Sub InitializeEmailTagOneClickDrop()
        Dim cbrctl As CommandBarControl
        Dim ii As Integer
        Dim strItemSender As String
        Dim blnNoSuggestedEmailTags As Boolean

        Try
            strItemSender = ""
            blnNoSuggestedEmailTags = False

            ' Deletes from the last index down, because deleting an item shifts the indices of the
            ' later ones.
            For ii = cbrpopEmailTagOneClickDrop.Controls.Count To 1 Step -1
                cbrpopEmailTagOneClickDrop.Controls(ii).Delete()
            Next
            ETOneClickButtons = New Collection

            Try
                ' In the Outbox folder, any thrown lookup, or any selection that is empty or not
                ' mail, resets the suggestion search and forces the placeholder entry.
                If (golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox).EntryID).ToString.Equals(golApp.ActiveExplorer.CurrentFolder.EntryID.ToString) Then
                    g_clsSuggestions.FindAll_Reset()
                    blnNoSuggestedEmailTags = True
                End If
                Try
                    If Not golApp.ActiveExplorer.Selection(1).class = Microsoft.Office.Interop.Outlook.OlObjectClass.olMail Then
                        g_clsSuggestions.FindAll_Reset()
                        blnNoSuggestedEmailTags = True
                    End If
                Catch ex As Exception
                    g_clsSuggestions.FindAll_Reset()
                    blnNoSuggestedEmailTags = True
                End Try
            Catch ex As Exception
                g_clsSuggestions.FindAll_Reset()
                blnNoSuggestedEmailTags = True
            End Try

            If blnNoSuggestedEmailTags Then
                cbrctl = cbrpopEmailTagOneClickDrop.Controls.Add(Office.MsoControlType.msoControlButton, 1)
                With cbrctl
                    .Caption = "No Suggestions"
                    ' Tags follow the pattern file-time, Key, ":OneClickSuggestion:", index. Index
                    ' -1 marks the placeholder; for example, with Key 2 the tag ends in
                    ' "2:OneClickSuggestion:-1".
                    .Tag = DateTime.Now.ToFileTime & Key.ToString & ":OneClickSuggestion:-1"
                    .Enabled = False
                End With
                Exit Sub
            End If

            ' For received mail the sender's address is used. For anything else the first
            ' recipient is used, so sent items suggest by recipient.
            If IsReceivedMail(golApp.ActiveExplorer.Selection(1)) Then
                strItemSender = SenderEmail(golApp.ActiveExplorer.Selection(1), True)
            Else
                strItemSender = GetFirstRecipient(golApp.ActiveExplorer.Selection(1))
            End If

            ' These placeholder exits leave blnOneClickSuggestionDropdownUpdated unchanged. A flag
            ' that was False stays False, so each ShowToolBar call retries the rebuild.
            If strItemSender.Equals("") Then
                cbrctl = cbrpopEmailTagOneClickDrop.Controls.Add(Office.MsoControlType.msoControlButton, 1)
                With cbrctl
                    .Caption = "No Suggestions"
                    .Tag = DateTime.Now.ToFileTime & Key.ToString & ":OneClickSuggestion:-1"
                    .TooltipText = "No suggestions available"
                    .Enabled = False
                End With
                Exit Sub
            End If
            ' With no suggestion source, the flag is cleared so that a later ShowToolBar retries
            ' once a source exists.
            If g_clsSuggestions Is Nothing Then
                cbrctl = cbrpopEmailTagOneClickDrop.Controls.Add(Office.MsoControlType.msoControlButton, 1)
                With cbrctl
                    .Caption = "No Suggestions"
                    .Tag = DateTime.Now.ToFileTime & Key.ToString & ":OneClickSuggestion:-1"
                    .TooltipText = "No suggestions available"
                    .Enabled = False
                End With
                blnOneClickSuggestionDropdownUpdated = False
                Exit Sub
            End If

            ' FindAll returns the number of matches. After each True from FindAll_GetItemAt(ii),
            ' the Categories and FolderType values become the caption and tooltip of entry ii.
            If g_clsSuggestions.FindAll(strItemSender) > 0 Then
                With g_clsSuggestions
                    For ii = 0 To .FindAll_GetCount - 1
                        If g_clsSuggestions.FindAll_GetItemAt(ii) Then
                            'Add the One Click Suggestion
                            cbrctl = cbrpopEmailTagOneClickDrop.Controls.Add(Office.MsoControlType.msoControlButton)
                            With cbrctl
                                .Caption = g_clsSuggestions.Categories
                                ' The trailing index is the suggestion's position in the FindAll
                                ' results, so that a click can be mapped back to it.
                                .Tag = DateTime.Now.ToFileTime & Key.ToString & ":OneClickSuggestion:" & ii.ToString
                                .TooltipText = g_clsSuggestions.FolderType
                            End With
                            ETOneClickButtons.Add(New DynamicMenuItem With {.aControl = cbrctl})
                        End If
                    Next ii
                End With
            Else
                cbrctl = cbrpopEmailTagOneClickDrop.Controls.Add(Office.MsoControlType.msoControlButton, 1)
                With cbrctl
                    .Caption = "No Suggestions"
                    .Tag = DateTime.Now.ToFileTime & Key.ToString & ":OneClickSuggestion:-1"
                    .Enabled = False
                End With
            End If
            ' Reached only when suggestions were searched, whether or not any matched.
            blnOneClickSuggestionDropdownUpdated = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' Initialize ETSearch dropdown menu
    Public Sub InitializeRecentSearch()
        Dim cbrctl As CommandBarControl
        Dim ii As Integer
        Dim iMax As Integer

        Try
            ' Clears old entries from the end, then re-adds "Search" with index 0 and one entry
            ' per nonblank recent tag.
            For ii = cbrpopETSearch.Controls.Count To 1 Step -1
                cbrpopETSearch.Controls(ii).Delete()
            Next

            cbrctl = cbrpopETSearch.Controls.Add(Office.MsoControlType.msoControlButton, 1)
            With cbrctl
                .Caption = "Search"
                .Tag = DateTime.Now.ToFileTime & Key.ToString & ":ReacentSearch:" & 0
            End With
            ' Passing True starts a new ETRecentSearchButtons collection, discarding the entries
            ' of the previous build.
            AddButtonHandler(cbrctl, True)

            ' Checks recent-tag slots 1 through 8 and skips blank ones. Each tag keeps its slot
            ' number, so indices can have gaps, such as 1, 3 and 4. The separator only appears
            ' when slot 1 is nonblank.
            For iMax = 1 To 8
                If Not g_clsRecentTags.GetTag(iMax).ToString.Trim.Equals("") Then
                    cbrctl = cbrpopETSearch.Controls.Add(Office.MsoControlType.msoControlButton)
                    With cbrctl
                        .Caption = g_clsRecentTags.GetTag(iMax)
                        .Tag = DateTime.Now.ToFileTime & Key.ToString & ":ReacentSearch:" & iMax.ToString
                        If iMax = 1 Then .BeginGroup = True
                    End With
                    AddButtonHandler(cbrctl, False)
                End If
            Next iMax
            blnRecentSearchBucketDropdownUpdated = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ' Initialize GotoBucket dropdown menu
    Public Sub InitializeGotoBucket()
        Dim cbrctl As CommandBarControl
        Dim ii As Integer
        Dim myETBuckets As DataTable

        Try
            ' Deletes from the end for the same index-shifting reason as the other dropdowns.
            For ii = cbrpopETGotoBucket.Controls.Count To 1 Step -1
                cbrpopETGotoBucket.Controls(ii).Delete()
            Next

            ' Without archive folders the menu is left empty and the flag stays False, so
            ' ShowToolBar retries on later calls.
            If g_clsArchiveFolders Is Nothing Then
                blnGotoBucketDropdownUpdated = False
                Exit Sub
            End If

            ' "Inbox" is tagged -1 and starts a new ETGotoBucketButtons collection. Bucket rows
            ' use indices from 0 upward, and "Add New Bucket" uses -2.
            cbrctl = cbrpopETGotoBucket.Controls.Add(Office.MsoControlType.msoControlButton, 1)
            With cbrctl
                .Caption = "Inbox"
                .Tag = DateTime.Now.ToFileTime & Key.ToString & ":GotoBucket:" & -1
                .TooltipText = "Default Inbox"
            End With
            AddGotoBucketButtonHandler(cbrctl, True)

            If g_clsArchiveFolders IsNot Nothing Then
                myETBuckets = g_clsArchiveFolders.DataTable

                For ii = 0 To myETBuckets.Rows.Count - 1
                    cbrctl = cbrpopETGotoBucket.Controls.Add(Office.MsoControlType.msoControlButton)
                    With cbrctl
                        If ii.Equals(0) Then .BeginGroup = True
                        ' A nonzero strDefaultFor adds a prefix to the name. Str(2).Trim is "2",
                        ' which gives strDefaultINTag, and "1" gives strDefaultOUTTag. Any other
                        ' nonzero value gives strDefaultTag. For example, a row with strDefaultFor
                        ' "2" gets the caption strDefaultINTag followed by strName.
                        If myETBuckets.Rows(ii)("strDefaultFor") <> "0" Then
                            .Caption = IIf(myETBuckets.Rows(ii)("strDefaultFor") = Str(2).Trim, strDefaultINTag, IIf(myETBuckets.Rows(ii)("strDefaultFor") = Str(1).Trim, strDefaultOUTTag, strDefaultTag)) & myETBuckets.Rows(ii)("strName")
                        Else
                            .Caption = myETBuckets.Rows(ii)("strName")
                        End If
                        ' The trailing index is the row's position in the DataTable, and the
                        ' tooltip shows the row's strPath.
                        .Tag = DateTime.Now.ToFileTime & Key.ToString & ":GotoBucket:" & ii.ToString
                        .TooltipText = myETBuckets.Rows(ii)("strPath")
                    End With
                    AddGotoBucketButtonHandler(cbrctl, False)
                Next ii

                cbrctl = cbrpopETGotoBucket.Controls.Add(Office.MsoControlType.msoControlButton, 1)
                With cbrctl
                    ' The separator sets the add action apart from the bucket list that comes
                    ' before it.
                    .BeginGroup = True
                    .Caption = "Add New Bucket"
                    .Tag = DateTime.Now.ToFileTime & Key.ToString & ":GotoBucket:" & -2
                    .TooltipText = "Add New Bucket/Folder"
                End With
                AddGotoBucketButtonHandler(cbrctl, False)

                blnGotoBucketDropdownUpdated = True
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub AddButtonHandler(ByVal aButton As CommandBarControl, Optional ByVal reInit As Boolean = False)
        Try
            ' A True reInit, or a collection not yet created, starts a new collection before the
            ' control is wrapped and added.
            If reInit Or ETRecentSearchButtons Is Nothing Then
                ETRecentSearchButtons = New Collection
            End If

            Dim aMenuItem As New DynamicMenuItem

            aMenuItem.aControl = aButton
            ETRecentSearchButtons.Add(aMenuItem)
            aMenuItem = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Public Sub AddGotoBucketButtonHandler(ByVal aButton As CommandBarControl, Optional ByVal reInit As Boolean = False)
        Try
            ' Same pattern as AddButtonHandler, for the Goto Bucket controls.
            If reInit Or ETGotoBucketButtons Is Nothing Then
                ETGotoBucketButtons = New Collection
            End If

            Dim aMenuItem As New DynamicMenuItem

            aMenuItem.aControl = aButton
            ETGotoBucketButtons.Add(aMenuItem)
            aMenuItem = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the popup in cbrMenu with the given caption, creating it when the lookup raises an
    ''' error. A lngBefore of -1 appends it at the end. The popup is made visible in both cases.
    ''' </summary>
    Public Function ExplorerMenuPopUpAdd(ByVal cbrMenu As CommandBar, ByVal strCaption As String, Optional ByVal strToolTipText As String = "", Optional ByVal blnBeginGroup As Boolean = False, Optional ByVal lngBefore As Long = -1) As CommandBarControl
        logLineAdd("ExplorerMenuPopUpAdd", 0)
        On Error Resume Next
        Dim cbrPopup As CommandBarControl

        cbrPopup = cbrMenu.Controls(strCaption)

        If Err.Number <> 0 Then
            Err.Clear()
            With cbrMenu
                If lngBefore = -1 Then
                    ' The final True creates a temporary control, which Office discards when the
                    ' application closes. Tooltip, group separator and priority are set only on
                    ' newly created popups.
                    cbrPopup = .Controls.Add(Office.MsoControlType.msoControlPopup, , , , True)
                Else
                    cbrPopup = .Controls.Add(Office.MsoControlType.msoControlPopup, , , lngBefore, True)
                End If
                With cbrPopup
                    .Caption = strCaption
                    .TooltipText = strToolTipText
                    .BeginGroup = blnBeginGroup
                    .Priority = 1
                End With
            End With
        End If
        cbrPopup.Visible = True
        ExplorerMenuPopUpAdd = cbrPopup
        cbrPopup = Nothing
    End Function

    Public Sub SetToolbarUserSettings()
        ' From version 14 onward the toolbar is only hidden.
        If g_OutlookVersion >= 14 Then
            If m_cbrBar IsNot Nothing Then m_cbrBar.Visible = False
            Exit Sub
        End If

        gcmdTools_ETSettings.Visible = True
        gcmdTools_ETCheckUpdate.Visible = True
        gcmdTools_ETBuyNow.Visible = True
        gcmdTools_ETRegister.Visible = True
        gcmdTools_ETSupport.Visible = True
        gcmdTools_ETHelp.Visible = True
        gcmdTools_ETAbout.Visible = True

        ' The toolbar is shown only in folders whose default item type is mail or post, and hidden
        ' everywhere else.
        Select Case m_objExpl.CurrentFolder.DefaultItemType
            Case Outlook.OlItemType.olMailItem, Outlook.OlItemType.olPostItem
                m_cbrBar.Visible = True
            Case Else
                m_cbrBar.Visible = False
                m_cbrBar.Visible = False
        End Select
    End Sub

    Private Sub m_objExpl_Close() Handles m_objExpl.Close
        ' Guards against running twice. It passes this wrapper's Key to KillExpl before dropping
        ' the Office references.
        If Not Me.m_blnKilled Then
            Me.m_blnKilled = True
            KillExpl(Me.m_ID)
            If Not m_objExpl Is Nothing Then
                Me.m_objExpl = Nothing
                Me.m_cbrBar = Nothing
                Me.gcmdEmailTags = Nothing
                Me.gcmdEmailTagOneClick = Nothing
                Me.gcmdTools_ETSettings = Nothing
                Me.gcmdTools_ETCheckUpdate = Nothing
                Me.gcmdTools_ETBuyNow = Nothing
                Me.gcmdTools_ETRegister = Nothing
                Me.gcmdTools_ETSupport = Nothing
                Me.gcmdTools_ETHelp = Nothing
                Me.gcmdTools_ETAbout = Nothing
                Me.m_pop = Nothing
            End If
            ' Runs even when the explorer reference was already Nothing. It also clears m_objMail,
            ' which detaches its reply handlers.
            Me.ClearObjects()
        End If
    End Sub

    Public Sub ClearObjects()
        ' Errors are ignored so that teardown always reaches every assignment.
        On Error Resume Next
        m_cbrBar = Nothing
        gcmdEmailTags = Nothing
        gcmdEmailTagOneClick = Nothing
        m_pop = Nothing
        m_objMail = Nothing
    End Sub

    Private Sub gcmdTools_About_Click(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles gcmdTools_ETAbout.Click
        Dim pForm As frmAbout
        Try
            ' Shows the About dialog, then calls DisplayDeactivationEmailNoNetConnection. Errors
            ' from either step are swallowed independently.
            pForm = New frmAbout
            pForm.ShowDialog()
        Catch
            Err.Clear()
        Finally
            pForm = Nothing
        End Try

        Try
            DisplayDeactivationEmailNoNetConnection()
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub gcmdTools_Settings_Click(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles gcmdTools_ETSettings.Click
        ' Does nothing when LicenseCheckAndDisplay returns False.
        If Not LicenseCheckAndDisplay() Then Exit Sub
        Dim frmSettings As frmSettings
        Try
            frmSettings = New frmSettings
            frmSettings.ShowDialog()
            ' After the dialog closes, a cmdShowTour tag of "True" leads to CreateDefaultPST(True,
            ' False). Under Option Compare Text the match ignores case.
            If frmSettings.cmdShowTour.Tag = "True" Then
                frmSettings.Close()
                CreateDefaultPST(True, False)
            End If
        Catch
        Finally
            frmSettings = Nothing
        End Try
    End Sub

    Private Sub gcmdTools_CheckUpdate_Click(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles gcmdTools_ETCheckUpdate.Click
        Dim pForm As frmConfirmCheckUpdate
        Try
            ' Lets pending window messages run before the modal confirmation dialog is shown.
            System.Windows.Forms.Application.DoEvents()

            pForm = New frmConfirmCheckUpdate
            pForm.ShowDialog()
        Catch
        Finally
            pForm = Nothing
        End Try
    End Sub

    Private Sub gcmdTools_BuyNow_Click(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles gcmdTools_ETBuyNow.Click
        Try
            ' Opens the fixed order page through OpenURL, and ignores any failure.
            OpenURL("http://www.veldebexapps.com/sr/et1/order.asp")
        Catch
        End Try
    End Sub

    Private Sub gcmdTools_Register_Click(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles gcmdTools_ETRegister.Click
        Dim pForm As frmActivate = Nothing
        Try
            ' Shows the activation dialog, then runs the same
            ' DisplayDeactivationEmailNoNetConnection step as About.
            pForm = New frmActivate
            pForm.ShowDialog()
        Catch
            Err.Clear()
        Finally
            pForm.Close()
            pForm = Nothing
        End Try
        Try
            DisplayDeactivationEmailNoNetConnection()
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub gcmdTools_Support_Click(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles gcmdTools_ETSupport.Click
        ContactSupportHTML()
    End Sub

    Private Sub gcmdTools_Help_Click(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles gcmdTools_ETHelp.Click
        ' Passes golApp.Parent to ShowHelp.
        ShowHelp(golApp.Parent)
    End Sub

    Public Sub SetCorrectItemSelection()
        On Error Resume Next
        ' Replays the SelectionChange handler so that external callers can refresh the tracked
        ' mail and the toolbar. Errors are ignored.
        m_objExpl_SelectionChange()
    End Sub

    Private Sub m_objExpl_FolderSwitch() Handles m_objExpl.FolderSwitch
        logLineAdd("m_objExpl_FolderSwitch", 0)
        Try
            ' On newer versions a folder switch only invalidates the ribbon. The command-bar
            ' refresh happens through Activate and SelectionChange instead.
            If g_OutlookVersion >= 14 Then
                If Not m_ERibbon Is Nothing Then
                    m_ERibbon.Invalidate()
                End If
            End If
        Catch ex As Exception
            logLineAdd("m_objExpl_FolderSwitch", 10000)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the visibility and enabled state of the toolbar buttons from the version, the current
    ''' folder and the first selected item. It then rebuilds any dropdown whose Updated flag is
    ''' False.
    ''' </summary>
    Public Sub ShowToolBar()
        logLineAdd("ExplorerWrap_ShowToolBar", 0)
        Dim strSender As String = ""
        Dim blnStopEnabled As Boolean = False

        Dim strtips As String = ""
        Dim strDescriptiontips As String = ""
        Dim objMail As Outlook.MailItem = Nothing

        Try
            ' If m_cbrBar is Nothing, this throws into the Catch below. The dropdown refresh
            ' further down still runs, but skips newer versions.
            If g_OutlookVersion >= 14 Then
                m_cbrBar.Visible = False
                Exit Sub
            End If

            m_cbrBar.Visible = True

            Try
                ' In the Outbox both buttons are disabled. Exit Sub leaves the whole method, so
                ' the stale-dropdown refresh at the end is skipped.
                If golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox).EntryID.ToString.Equals(m_objExpl.CurrentFolder.EntryID.ToString) Then
                    gcmdEmailTags.Enabled = False
                    gcmdEmailTagOneClick.Enabled = False
                    Exit Sub
                End If
                gcmdEmailTags.Enabled = True
            Catch
            End Try

            Try
                ' Assigning to a MailItem throws when nothing is selected or the item is not mail,
                ' and objMail is then Nothing.
                objMail = m_objExpl.Selection(1)
            Catch
                objMail = Nothing
            End Try

            Select Case m_objExpl.CurrentFolder.DefaultItemType
                Case Outlook.OlItemType.olMailItem, Outlook.OlItemType.olPostItem
                    If objMail Is Nothing Then
                        gcmdEmailTags.Enabled = False
                        gcmdEmailTagOneClick.Enabled = False
                    Else
                        Me.gcmdEmailTags.Enabled = True

                        ' The enable state, tooltip and caption come from three OneClickRefresh
                        ' calls. Each call fills one of blnStopEnabled, strtips or
                        ' strDescriptiontips, and the code then uses those values.
                        OneClickRefresh(objMail, "", "", blnStopEnabled, "", "")
                        gcmdEmailTagOneClick.Enabled = blnStopEnabled

                        OneClickRefresh(objMail, "", strtips, False, "", "")
                        OneClickRefresh(objMail, strDescriptiontips, "", False, "", "")
                        gcmdEmailTagOneClick.Caption = strDescriptiontips
                        gcmdEmailTagOneClick.TooltipText = strtips
                    End If
                Case Else
                    gcmdEmailTags.Enabled = False
                    gcmdEmailTagOneClick.Enabled = False
            End Select

            ' Tools items are shown again after every successful refresh. A failure anywhere above
            ' skips this block.
            gcmdTools_ETSettings.Visible = True
            gcmdTools_ETCheckUpdate.Visible = True
            gcmdTools_ETBuyNow.Visible = True
            gcmdTools_ETRegister.Visible = True
            gcmdTools_ETSupport.Visible = True
            gcmdTools_ETHelp.Visible = True
            gcmdTools_ETAbout.Visible = True


        Catch
            Err.Clear()
        End Try

        Try

            ' Kept in its own Try so that dropdown rebuilds still run when the button-state block
            ' failed.
            If g_OutlookVersion < 14 Then
                If Me.blnGotoBucketDropdownUpdated.Equals(False) Then
                    InitializeGotoBucket()
                End If
                If Me.blnRecentSearchBucketDropdownUpdated.Equals(False) Then
                    InitializeRecentSearch()
                End If
                If Me.blnOneClickSuggestionDropdownUpdated.Equals(False) Then
                    InitializeEmailTagOneClickDrop()
                End If
            End If
        Catch
        End Try


    End Sub

    Private Sub gcmdEmailTags_Click(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles gcmdEmailTags.Click
        Try
            ' Does nothing when LicenseCheckAndDisplay returns False. Otherwise tagging is
            ' delegated to EmailTagsExplorer_Click.
            If Not LicenseCheckAndDisplay() Then Exit Sub
            EmailTagsExplorer_Click()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub gcmdEmailTagOneClick_Click(Ctrl As Office.CommandBarButton, ByRef CancelDefault As Boolean) Handles gcmdEmailTagOneClick.Click
        Try
            If Not LicenseCheckAndDisplay() Then Exit Sub
            ' Same license gate. EmailTagOneClick_Click is called with False.
            EmailTagOneClick_Click(False)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub m_objMail_Reply(Response As Object, ByRef Cancel As Boolean) Handles m_objMail.Reply
        Try
            ' Skips the stamp silently when LicenseCheck returns False.
            If Not LicenseCheck() Then Exit Sub

            Dim objReply As Outlook.MailItem
            objReply = Response
            ' Response is MailItem.
            ' Add O_ID:= & entryid;O_STORE:= & storeid.
            SetUserProperty(objReply, "ETFileOriginalReplies", "O_ID:=" & m_objMail.EntryID & ";O_STORE:=" & m_objMail.Parent.StoreID, False)
            Response = objReply
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, g_AppTitle)
        End Try
    End Sub

    Private Sub m_objMail_ReplyAll(Response As Object, ByRef Cancel As Boolean) Handles m_objMail.ReplyAll
        Try
            ' Same as the Reply handler: it returns early when LicenseCheck returns False, and
            ' otherwise stamps the reply-all item with the original's entry and store IDs.
            If Not LicenseCheck() Then Exit Sub

            Dim objReply As Outlook.MailItem
            objReply = Response
            ' Response is MailItem.
            ' Add O_ID:= & entryid;O_STORE:= & storeid.
            SetUserProperty(objReply, "ETFileOriginalReplies", "O_ID:=" & m_objMail.EntryID & ";O_STORE:=" & m_objMail.Parent.StoreID, False)
            Response = objReply
        Catch ex As Exception
            MsgBox(ex.Message, vbInformation, g_AppTitle)
        End Try
    End Sub

End Class
