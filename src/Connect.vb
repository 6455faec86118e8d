' Runs an Outlook 2007-or-later COM add-in. It connects and disconnects from Outlook, supplies
' ribbon XML and every ribbon and context-menu callback, and reacts to Outlook events.
' OnConnection fills the shared globals in a fixed order: application and namespace, Outlook
' version, the tag, recent-tag, suggestion and archive-folder tables, the explorer wrappers, and
' then the event sources. TearDown releases all of them once, guarded by m_blnTeardown. The
' one-click ribbon callbacks share the cursor kept in g_clsSuggestions: label callbacks run
' FindAll for the selected mail, and the later callbacks read entries by the index stored in each
' control's Tag. Option Compare Text makes every plain = and <> string comparison here
' case-insensitive.
Option Compare Text

Imports Microsoft.Office.Interop
Imports Microsoft.Office.Core
Imports Office = Microsoft.Office.Core
Imports System.Runtime.InteropServices
Imports Extensibility
Imports System.Reflection

''' <summary>
''' Outlook loads this class by its ProgId and GUID. g_strProgID, read from the COM add-in, also
''' builds the "!&lt;...&gt;" OnAction of the context menu button.
''' </summary>
<GuidAttribute("27B57C10-FB08-4E76-9D2D-30E0D03E0205"), _
ProgIdAttribute("EmailTags.Connect")> _
Public Class Connect
    Implements Extensibility.IDTExtensibility2
    Implements IRibbonExtensibility

    Private mblnTearDown As Boolean
    ''' <summary>
    ''' The COMAddIn passed to OnConnection. Its ProgId becomes g_strProgID, and its Object is set
    ''' to this instance. When the cast fails, the object is Nothing and OnConnection tears down.
    ''' </summary>
    Private addInInstance As COMAddIn

    ' Declarations for OL2007+ events
    Private WithEvents m_objOutlook As Outlook.Application
    ''' <summary>
    ''' Held in fields rather than locals so that the WithEvents ItemAdd handlers on the Sent Items
    ''' and Inbox collections stay attached for the whole connection. TearDown sets them to Nothing,
    ''' which detaches those handlers.
    ''' </summary>
    Private WithEvents m_objNS As Outlook.NameSpace
    Private WithEvents oSentItems As Outlook.Items
    Private WithEvents oInboxItems As Outlook.Items

    ' Declarations for Explorer events
    Private WithEvents m_colExplorers As Outlook.Explorers
    ''' <summary>
    ''' The explorer whose Close event is watched. It starts as the first explorer, is replaced by
    ''' each new explorer, and on close is replaced by whatever explorer is active.
    ''' </summary>
    Private WithEvents m_olExplorer As Outlook.Explorer

    ' Declarations for Inspector object
    Private WithEvents m_colInspectors As Outlook.Inspectors
    ''' <summary>
    ''' The inspector whose Close event is watched. It is set for every non-note inspector that
    ''' opens and is replaced by the active inspector when it closes.
    ''' </summary>
    Private WithEvents m_olInspector As Outlook.Inspector

    ''' <summary>
    ''' Set True only at the end of TearDown and reset in OnConnection. Every caller checks it, and
    ''' TearDown checks it itself, so the release runs at most once per connection.
    ''' </summary>
    Private m_blnTeardown As Boolean
    ''' <summary>
    ''' Set True only when InitHandler finishes its version mapping, and cleared by TearDown.
    ''' Explorers are wrapped with AddExpl only while it is True.
    ''' </summary>
    Private m_blnInit As Boolean

    ' Declarations for events of Outlook Explorer popup menu
    Private WithEvents oExpRightClick_ETTags As CommandBarButton
    Private WithEvents oExpRightClick_ETOneClickTag As CommandBarButton

    Public Sub OnBeginShutdown(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnBeginShutdown
    End Sub

    Public Sub OnAddInsUpdate(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnAddInsUpdate
        ' Do nothing.
    End Sub

    ''' <summary>
    ''' Removes the add-in's command bars and its Tools submenu, then releases everything through
    ''' TearDown. The removal step sits in its own Try, so a failing command-bar call still lets
    ''' teardown run. intErrLocation only marks the step that was reached.
    ''' </summary>
    Public Sub OnDisconnection(ByVal RemoveMode As Extensibility.ext_DisconnectMode, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnDisconnection
        Dim intErrLocation As Integer = 0

        Try
            intErrLocation = 1
            ' RemoveInspToolbar returns at once when g_OutlookVersion is 12 or higher, so this
            ' call changes nothing for the versions OnConnection accepts.
            RemoveInspToolbar("EmailTags for Outlook")

            intErrLocation = 2
            RemoveExplToolbar("EmailTags for Outlook")

            intErrLocation = 3
            ' The submenu is found by g_AppTitle, which OnConnection set to the assembly name.
            RemoveExplMenu(g_AppTitle)

            intErrLocation = 4

        Catch ex As Exception
            Err.Clear()
        End Try

        Try
            intErrLocation = 5

            Try
                ' Skips TearDown if an explorer or inspector Close handler has already run it.
                If m_blnTeardown = False Then
                    TearDown()
                End If
            Catch ex As Exception
                Err.Clear()
            End Try
        Catch ex As Exception
            Err.Clear()
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Deletes the named toolbar from each wrapped explorer. Each explorer is displayed first so
    ''' that its CommandBars can be reached. Under Resume Next, a missing toolbar makes Item raise.
    ''' objCBar then keeps the Nothing it was given before the loop or after the last delete, so
    ''' nothing is deleted and the loop moves on to the next wrapper.
    ''' </summary>
    Private Sub RemoveExplToolbar(ByVal strToolbarName As String)
        Dim objCBar As Office.CommandBar
        Dim olExpl As Outlook.Explorer
        Dim objExplWrap As New clsExplWrap

        On Error Resume Next

        objCBar = Nothing

        For Each objExplWrap In g_colExplWrap

            olExpl = objExplWrap.Explorer
            olExpl.Display()

            ' The lookup is by caption, so it matches the same name that OnDisconnection passes
            ' in.
            objCBar = olExpl.CommandBars.Item(strToolbarName)
            If objCBar Is Nothing = False Then
                objCBar.Delete()
                objCBar = Nothing
            End If

        Next

        objCBar = Nothing
        olExpl = Nothing
        objExplWrap = Nothing

    End Sub
    ''' <summary>
    ''' For each wrapped explorer, finds the "&amp;Tools" popup on the menu bar, deletes the submenu
    ''' named strMenuName, and deletes Tools itself if that leaves it with no controls. Errors from
    ''' an explorer without these menus are skipped by Resume Next.
    ''' </summary>
    Private Sub RemoveExplMenu(ByVal strMenuName As String)
        Dim objCBarToolsMenu As Office.CommandBarPopup
        Dim objCBarSubMenu As Office.CommandBarPopup
        Dim olExpl As Outlook.Explorer
        Dim objExplWrap As New clsExplWrap

        On Error Resume Next

        For Each objExplWrap In g_colExplWrap

            olExpl = objExplWrap.Explorer
            olExpl.Display()

            objCBarToolsMenu = DirectCast(olExpl.CommandBars.Item("Menu Bar").Controls.Item("&Tools"), CommandBarPopup)
            If objCBarToolsMenu Is Nothing = False Then
                objCBarSubMenu = DirectCast(objCBarToolsMenu.CommandBar.Controls.Item(strMenuName), CommandBarPopup)
                objCBarSubMenu.Delete()
                ' Deletes the popup only when the submenu was its last control. For example, an
                ' empty Tools popup is removed, while one that still holds Outlook's own entries
                ' stays.
                If objCBarToolsMenu.Controls.Count = 0 Then
                    objCBarToolsMenu.Delete()
                End If

            End If

        Next

        objExplWrap = Nothing
        olExpl = Nothing
        objCBarToolsMenu = Nothing
        objCBarSubMenu = Nothing
    End Sub

    ''' <summary>
    ''' Deletes the named toolbar from each wrapped inspector, displaying each one first. It does
    ''' this only for versions below 12, where inspectors still use command bars instead of the
    ''' ribbon.
    ''' </summary>
    Private Sub RemoveInspToolbar(ByVal strToolbarName As String)
        Dim objCBar As Office.CommandBar
        Dim olInsp As Outlook.Inspector
        Dim objInspWrap As New clsInspWrap

        If g_OutlookVersion >= 12 Then
            Exit Sub
        End If

        On Error Resume Next

        objCBar = Nothing

        'get the desired inspector window and make it active
        'then get the desired commandbar and delete it
        For Each objInspWrap In g_colInspWrap

            olInsp = objInspWrap.Inspector

            olInsp.Display()
            objCBar = olInsp.CommandBars.Item(strToolbarName)
            'if get then delete it
            If objCBar Is Nothing = False Then
                objCBar.Delete()
                objCBar = Nothing
            End If

        Next

        objCBar = Nothing
        olInsp = Nothing
        objInspWrap = Nothing

    End Sub

    Public Sub OnStartupComplete(ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnStartupComplete
        ' Do nothing
    End Sub

    ''' <summary>
    ''' Connects the add-in. Versions below 12 are refused, and one of two start paths is then set
    ''' up: a normal start with an explorer window, or a start without one, such as a Send To mail.
    ''' Both paths load the same data tables and hook the Inspectors and the Sent Items and Inbox
    ''' collections. Finally, the periodic update prompt runs. Any jump to L1 skips the remaining
    ''' steps but still clears the error and resets blnAddinOnConnectionAddExpl.
    ''' </summary>
    Public Sub OnConnection(ByVal application As Object, ByVal connectMode As Extensibility.ext_ConnectMode, _
    ByVal addInInst As Object, ByRef custom As System.Array) Implements Extensibility.IDTExtensibility2.OnConnection

        Dim dtmVerifyLastCheckUpdate As Date
        Dim objOL As Outlook.Application
        Dim strLastCheckUpdateVal As String

        Dim strConstErr As String = ""

        ' Resume Next covers only the version check. If Version cannot be read, execution falls
        ' through, and the error is cleared below before strict error handling resumes.
        On Error Resume Next

        objOL = DirectCast(application, Outlook.Application)

        ' The first two characters of Version give the major number. For example, "11.0.8217"
        ' gives 11, which is refused, and "14.0.4760" gives 14, which continues.
        If CInt(Left(objOL.Version, 2)) < 12 Then
            MsgBox(g_AppTitle & " currently supports Outlook 2007 and later only.", MsgBoxStyle.Information, "Installed Outlook Version not supported - zenrono")
            objOL = Nothing
            Exit Sub
        End If

        If Err.Number Then
            Err.Clear()
        End If

        objOL = Nothing

        On Error GoTo 0

        ' While this is True, the NewExplorer handler ignores explorers that appear during
        ' connection. The loop below wraps those explorers instead, so none is wrapped twice. It
        ' is reset after L1.
        blnAddinOnConnectionAddExpl = True

        m_blnTeardown = False

        addInInstance = Nothing
        addInInstance = TryCast(addInInst, COMAddIn)

        If addInInstance IsNot Nothing Then
            ' The same application goes into m_objOutlook, for events, and into the global golApp,
            ' which the ribbon callbacks use.
            m_objOutlook = DirectCast(application, Outlook.Application)
            golApp = DirectCast(application, Outlook.Application)

            If BigCompanyTestExpire() Then
                Exit Sub
            End If

            InitializeSetup()

            ' Read before the branch. Its Count decides whether Outlook started with an explorer
            ' window or without one.
            m_colExplorers = m_objOutlook.Explorers

            ' Standard initialization
            g_strProgID = addInInstance.ProgId
            ' Exposes this instance through the COMAddIn's Object property.
            addInInstance.Object = Me

            mblnTearDown = False
            ' The assembly name is used in message captions and as the Tools submenu name that
            ' RemoveExplMenu deletes.
            g_AppTitle = Assembly.GetExecutingAssembly().GetName().Name
            gRDOSession = CreateObject("etRedemption" & ".etRDOSession")
            ' The session object is created by ProgId and initialized before any data file is
            ' upgraded or loaded.
            Call InitializeRDOSession()
            gblnGoogleApp = False
            If GoogleAppConnected() Then
                gblnGoogleApp = True
            End If

            'check to see if setup is ok
            If m_colExplorers.Count > 0 Then

                Err.Clear()
                On Error Resume Next

                ' The object is created only to prove that it is registered, and it is released at
                ' once. On failure, a message is shown, and GoTo L1 skips every later setup step,
                ' including the update check.
                clsArmCopy = CreateObject("CYLALIAEmailTags.CopyProtect")
                If Err.Number Then
                    clsArmCopy = Nothing
                    MessageBox4Word(g_AppTitle & " is not installed correctly." & vbCrLf & vbCrLf & "Please try installing " & g_AppTitle & " again.", 16, "Installation Problem - " & g_AppTitle)
                    GoTo L1
                End If
                clsArmCopy = Nothing

                ' Explorers is 1-based, so this is the first open explorer, and its Close event is
                ' now watched.
                m_olExplorer = m_objOutlook.Explorers(1)

                ' Both data-file upgrades run before any of the Load calls below read the files.
                UpgradeDataFile()

                UpgradeArchiveFolderDataFile()

                g_clsTags = New clsTags
                g_clsTags.Load()

                g_clsRecentTags = New clsRecentTags
                g_clsRecentTags.Load()

                ' Loaded before the explorers are wrapped: the Outlook 2007 toolbar reads both.
                g_clsSuggestions = New clsSuggest
                g_clsSuggestions.Load()

                g_clsArchiveFolders = New clsArchiveFolder
                g_clsArchiveFolders.Load()

                ' InitHandler must succeed before wrapping, because it sets g_OutlookVersion and
                ' m_blnInit, which the loop depends on.
                InitHandler()

                If m_blnInit = True Then
                    ' Wraps every explorer that already existed before connection, since
                    ' NewExplorer is ignored during this call.
                    For idx As Integer = 1 To golApp.Explorers.Count
                        AddExpl(golApp.Explorers(idx))
                    Next
                End If

                m_objNS = m_objOutlook.GetNamespace("MAPI")
                m_colInspectors = m_objOutlook.Inspectors

                Me.oSentItems = m_objNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail).Items
                Me.oInboxItems = m_objNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items

                ' Backdates the last reminder by 59 minutes, so the 30-minute gate in
                ' oInboxItems_ItemAdd is already passed. For example, connecting at 10:00 stores
                ' 09:01. Because 09:31 is earlier than 10:00, the first new Inbox item can show
                ' the balloon straight away.
                gReminderLastShown = DateAdd(DateInterval.Minute, -59, Now)

                CreateDefaultPST(False, False)

                ' When VerifyOLVer reports False, everything set up so far is released, and the
                ' method exits before the update check.
                If VerifyOLVer() = False Then
                    TearDown()
                    Exit Sub
                End If
            Else
                ' Runs first on this path so that g_OutlookVersion is known for the Send To test
                ' below.
                InitHandler()

                ' The tables, the Inspectors and both Items collections are set up here as above:
                ' the compose window of a Send To start and any window opened later use them.
                UpgradeDataFile()
                UpgradeArchiveFolderDataFile()
                g_clsTags = New clsTags
                g_clsTags.Load()
                g_clsRecentTags = New clsRecentTags
                g_clsRecentTags.Load()
                g_clsSuggestions = New clsSuggest
                g_clsSuggestions.Load()
                g_clsArchiveFolders = New clsArchiveFolder
                g_clsArchiveFolders.Load()
                m_objNS = m_objOutlook.GetNamespace("MAPI")
                m_colInspectors = m_objOutlook.Inspectors
                Me.oSentItems = m_objNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderSentMail).Items
                Me.oInboxItems = m_objNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).Items

                ' Both operands of And are evaluated. Only a Send To start with a version above 10
                ' opens an explorer and goes on to the licence and startup-screen steps.
                If SendToMailRecipient() And g_OutlookVersion > 10 Then
                    ' Opens an explorer on the Inbox, then InitHandler runs again for it.
                    m_objNS.GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox).GetExplorer.Display()

                    InitHandler()

                    'if opened via the sendto mail recipient method
                    gLicenced = LicenseLoad()

                    If DisabledUnlockCode(GetSetting("zenrono", "0x541932171", "UserKey")) Then
                        gLicenced = False
                    End If

                    StartupScreens(True)
                End If

            End If

            ' From here, any error jumps to L1, so a bad stored value cannot stop the connection.
            On Error GoTo L1
            'check for software update every 7 days...

            strLastCheckUpdateVal = Trim(GetSetting("zenrono", "0x541932171", "LastCheckUpdateDate"))
            ' A Send To start without an explorer never shows the update prompt, because the value
            ' is replaced with the sentinel.
            If m_colExplorers.Count < 1 Then
                If SendToMailRecipient() And g_OutlookVersion > 10 Then
                    strLastCheckUpdateVal = "DoNotCheck"
                End If
            End If
            ' Because of Option Compare Text, a stored "donotcheck" in any letter case also
            ' disables the prompt.
            If strLastCheckUpdateVal = "DoNotCheck" Then GoTo L1

            ' A stored date at least one day in the past shows the confirmation dialog. A missing
            ' or non-date value instead stores today plus six days. For example, a first run on
            ' day 1 stores day 7. DateDiff is 0 on day 7 and 1 on day 8, so the dialog first
            ' appears on day 8.
            If IsDate(strLastCheckUpdateVal) Then
                ' Converts the stored string implicitly to a Date, which succeeds because IsDate
                ' accepted it.
                dtmVerifyLastCheckUpdate = strLastCheckUpdateVal
                If DateDiff("d", dtmVerifyLastCheckUpdate, Now) >= 1 Then
                    Dim confrmCheckUpdate As New frmConfirmCheckUpdate
                    confrmCheckUpdate.ShowDialog()
                    confrmCheckUpdate = Nothing
                End If
            Else
                SaveSetting("zenrono", "0x541932171", "LastCheckUpdateDate", DateAdd("d", 6, FormatDateTime(Today, DateFormat.ShortDate)))
            End If
        Else
            ' Reached when addInInst is not a COMAddIn, which leaves nothing to connect.
            TearDown()
        End If

' The common exit. It clears any pending error and ends the connection window for NewExplorer.
L1:
        If Err.Number Then
            Err.Clear()
        End If

        blnAddinOnConnectionAddExpl = False

    End Sub

    ''' <summary>
    ''' Returns the ribbon XML for the three ribbon IDs handled here, matched without regard to
    ''' case. For any other ID, the empty string tells Office that this add-in adds nothing to that
    ''' ribbon.
    ''' </summary>
    Public Function GetCustomUI(ByVal RibbonID As String) As String Implements _
      Microsoft.Office.Core.IRibbonExtensibility.GetCustomUI

        Select Case RibbonID
            Case "Microsoft.Outlook.Mail.Compose"
                Return GetRibbonMailCompose()
            Case "Microsoft.Outlook.Mail.Read"
                ' The read-mail ribbon is built with an empty argument.
                Return GetRibbonMailRead("")
            Case "Microsoft.Outlook.Explorer"
                Return GetRibbonExplorerFolder()
            Case Else
        End Select


        Return String.Empty

    End Function

    ''' <summary>
    ''' Ribbon onLoad callback. It keeps the IRibbonUI in m_Ribbon, which the Ribbon property
    ''' returns.
    ''' </summary>
    Public Sub Ribbon_OnLoad(ByVal Ribbon As Microsoft.Office.Core.IRibbonUI)
        m_Ribbon = Ribbon
    End Sub

#Region "Ribbon1 Events"

    ''' <summary>
    ''' A second onLoad callback, which keeps its IRibbonUI in m_ERibbon instead.
    ''' </summary>
    Public Sub ERibbon_OnLoad(ByVal Ribbon As Microsoft.Office.Core.IRibbonUI)
        m_ERibbon = Ribbon
    End Sub
    Public Sub cmdRibbonTest_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        MsgBox("Button clicked")
    End Sub

    Public Sub cmdHelp_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        ShowHelp(golApp.Parent)
    End Sub

    Public Function cmdRibbonTest_GetSupertip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Return "This is a tip"
    End Function

    Public Function cmdHelp_GetSupertip(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String
        Return g_AppTitle & " Help"
    End Function

    Public Function cmdRibbonTest_GetLabel(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Return "Test Ribbon abc"
    End Function

    Public Function cmdRibbonTest_GetVisible(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' The Help button is visible only when FindOutlookInspector finds an inspector wrapper for the
    ''' control's Context.
    ''' </summary>
    Public Function cmdHelp_GetVisible(ByVal Control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Dim OInsp As clsInspWrap
        OInsp = FindOutlookInspector(Control.Context)
        If OInsp Is Nothing = False Then
            cmdHelp_GetVisible = True
        Else
            cmdHelp_GetVisible = False
        End If
        OInsp = Nothing
    End Function

    Friend ReadOnly Property Ribbon() As Office.IRibbonUI
        Get
            Ribbon = m_Ribbon
        End Get
    End Property

#End Region


#Region "Outlook Code"

    Private Function VerifyOLVer() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Caches the application and its MAPI namespace in the globals g_objOL and g_objNS, and maps
    ''' the version to g_OutlookVersion from its first two characters. For example, "15.0.4569"
    ''' gives 15, "9.0.0" gives "9." and then 9 through the Else branch, and any other prefix such
    ''' as "16" gives 0. m_blnInit becomes True only if all of this succeeds. Otherwise, the error
    ''' is shown and the add-in tears down.
    ''' </summary>
    Private Sub InitHandler()

        Dim strOutlookVersion As String

        Try
            'Get an instance of the Outlook Application object.
            g_objOL = m_objOutlook

            'Initialize namespace object.
            g_objNS = g_objOL.GetNamespace("MAPI")

            strOutlookVersion = Left(g_objOL.Version, 2)
            Select Case strOutlookVersion
                Case Is = "10"
                    g_OutlookVersion = 10
                Case Is = "11"
                    g_OutlookVersion = 11
                Case Is = "12"
                    g_OutlookVersion = 12
                Case Is = "13"
                    g_OutlookVersion = 13
                Case Is = "14"
                    g_OutlookVersion = 14
                Case Is = "15"
                    g_OutlookVersion = 15
                Case Else
                    If Left(strOutlookVersion, 1) = "9" Then
                        g_OutlookVersion = 9
                    Else
                        g_OutlookVersion = 0
                    End If
            End Select

            ' Set last, so m_blnInit = True means the globals and the version are all in place.
            m_blnInit = True
        Catch ex As Exception
            MsgBox("Error " & Err.Number & ": " & ex.Message, MsgBoxStyle.Exclamation, "InitHandler - " & g_AppTitle)
            Err.Clear()

            If m_blnTeardown = False Then
                TearDown()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Releases everything OnConnection acquired. It removes the explorer and inspector wrappers,
    ''' drops the globals and the WithEvents fields, resets the licence and startup flags, releases
    ''' the application's COM reference, and then forces a collection. Each group sits in its own
    ''' Try, so one failure does not stop the rest. The closing flags are set unconditionally.
    ''' </summary>
    Private Sub TearDown()

        Dim intIndex As Integer
        Dim intErrLocation As Integer = 0
        Dim intNumWraps As Integer

        If m_blnTeardown = False Then

            Try
                ' Clean up any explorer and inspector wrappers that
                ' we may still have laying around. Note that this
                ' triggers the Class_Terminate events in each, so
                ' the wrapper class *must* handle that appropriately.

                If Not (g_colExplWrap Is Nothing) Then
                    intNumWraps = g_colExplWrap.Count
                    If intNumWraps > 0 Then
                        ' Removes from the last index down, because Collection indexes are 1-based
                        ' and shift after each removal. For example, with 3 wrappers, the calls
                        ' are Remove(3), Remove(2) and Remove(1), and every index is still valid
                        ' when it is used.
                        For intIndex = intNumWraps To 1 Step -1
                            g_colExplWrap.Remove(intIndex)
                        Next
                    End If

                    g_colExplWrap = Nothing
                End If

                If Not (g_colInspWrap Is Nothing) Then
                    intNumWraps = g_colInspWrap.Count
                    If intNumWraps > 0 Then
                        For intIndex = intNumWraps To 1 Step -1
                            g_colInspWrap.Remove(intIndex)
                        Next
                    End If

                    g_colInspWrap = Nothing
                End If

            Catch ex As Exception
                Err.Clear()
            End Try

            If Not g_objNS Is Nothing Then
                g_objNS = Nothing
            End If

            If Not g_objOL Is Nothing Then
                g_objOL = Nothing
            End If

            Try

                intErrLocation = 1

                intErrLocation = 2

                ' Setting a WithEvents field to Nothing also detaches its handlers, so no ItemAdd
                ' or Close event reaches this instance after teardown.
                Me.oSentItems = Nothing
                Me.oInboxItems = Nothing

                intErrLocation = 3

                clsArmCopy = Nothing

                intErrLocation = 4

                m_olExplorer = Nothing

                intErrLocation = 5

                m_colExplorers = Nothing

                intErrLocation = 6

                m_colInspectors = Nothing

                intErrLocation = 7

                m_olInspector = Nothing

                intErrLocation = 8

                m_objNS = Nothing

                intErrLocation = 9

                m_objOutlook = Nothing

                intErrLocation = 10

                intErrLocation = 11

                ' Releases the session object created in OnConnection.
                gRDOSession = Nothing

                intErrLocation = 12

                intErrLocation = 13

                ' Clears the licence state, so a later connection must load it again.
                gDemo = False

                intErrLocation = 14

                gLicenced = False

                intErrLocation = 15

                gLicenseLoaded = False

                intErrLocation = 16

                gStartUpScreensShows = False

                intErrLocation = 17

                g_clsSuggestions = Nothing
                g_clsArchiveFolders = Nothing

                intErrLocation = 18

                ' golApp is the same application object held in m_objOutlook and g_objOL, which
                ' were cleared above. ReleaseComObject drops the runtime wrapper's reference so
                ' that Outlook can close.
                If golApp IsNot Nothing Then
                    Marshal.ReleaseComObject(golApp)
                End If

                intErrLocation = 19

            Catch ex As Exception
                Err.Clear()
            End Try

            ' Set even if the blocks above failed, so no later handler repeats the teardown.
            m_blnTeardown = True
            m_blnInit = False

            ' Finalizes the released runtime wrappers now, rather than at some later collection,
            ' so no COM reference keeps Outlook alive.
            System.GC.Collect()
            System.GC.WaitForPendingFinalizers()

        End If

    End Sub
    ''' <summary>
    ''' Wraps each explorer opened after connection. Explorers raised during OnConnection are
    ''' skipped, because its loop wraps them. InitHandler runs again first if it has not yet
    ''' succeeded, and the explorer is wrapped only once that state holds. Errors are discarded.
    ''' </summary>
    Private Sub m_colExplorers_NewExplorer(ByVal Explorer As Outlook.Explorer) Handles m_colExplorers.NewExplorer

        Try
            'Add explorer wrapper object

            If blnAddinOnConnectionAddExpl = True Then
                Exit Sub
            End If

            ' The newest explorer becomes the watched one, so its Close drives the teardown check.
            m_olExplorer = Explorer

            If m_blnInit = False Then
                InitHandler()
            End If

            If m_blnInit = True Then
                AddExpl(Explorer)
            End If

        Catch ex As Exception
            Err.Clear()

        End Try

    End Sub
    ''' <summary>
    ''' When the watched explorer closes, the active explorer, if any, becomes the watched one. If
    ''' no explorer remains and no inspector is open, TearDown releases the add-in's hold on
    ''' Outlook.
    ''' </summary>
    Private Sub m_olExplorer_Close() Handles m_olExplorer.Close

        m_olExplorer = Nothing

        Try
            m_olExplorer = m_objOutlook.ActiveExplorer()

        Catch ex As Exception
            Err.Clear()

        Finally
            If m_olExplorer Is Nothing And m_objOutlook.Inspectors.Count = 0 Then
                If m_blnTeardown = False Then
                    TearDown()
                End If
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Mail inspectors get a wrapper through AddInsp. The wrapper is then found by matching its
    ''' caption against the active inspector's caption, and FireActivate is called on it. With two
    ''' open items that share a caption, the first matching wrapper is used. Notes are ignored, and
    ''' other item classes are only recorded as the watched inspector.
    ''' </summary>
    Private Sub m_colInspectors_NewInspector(ByVal Inspector As Outlook.Inspector) Handles m_colInspectors.NewInspector

        ' Tested before any other use of the inspector, so a note never becomes the watched
        ' inspector.
        If TypeOf Inspector.CurrentItem Is Outlook.NoteItem Then Exit Sub

        m_olInspector = Inspector

        Select Case Inspector.CurrentItem.Class

            Case Outlook.OlObjectClass.olMail
                Dim strCustomUI As String
                Dim OWrap As clsInspWrap

                'Add inspector wrapper object
                strCustomUI = AddInsp(Inspector)

                Try
                    'get the correct inspector wrapper object so that the onsave event for 
                    'this inspector will be able to work.

                    For Each OWrap In g_colInspWrap
                        ' Exits the loop after the first wrapper whose caption matches.
                        If OWrap.Inspector.Caption = golApp.ActiveInspector.Caption Then
                            OWrap.FireActivate()
                            If Err.Number = 0 Then
                                Exit For
                            Else
                                Err.Clear()
                                Exit Sub
                            End If
                        End If
                    Next

                Catch ex As Exception

                End Try
        End Select

    End Sub
    ''' <summary>
    ''' Handles closing of the watched inspector. The next active inspector, if any, becomes the
    ''' watched one, so its own Close is handled in turn.
    ''' </summary>
    Private Sub m_olInspector_Close() Handles m_olInspector.Close

        m_olInspector = Nothing

        Try
            m_olInspector = m_objOutlook.ActiveInspector()

        Catch ex As Exception
            MsgBox("Error " & Err.Number & ": " & ex.Message, MsgBoxStyle.Exclamation, "InspectorClose - " & g_AppTitle)
            Err.Clear()

            If m_olInspector Is Nothing AndAlso m_objOutlook.Explorers.Count = 0 Then
                If m_blnTeardown = False Then
                    TearDown()
                End If
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Adds "Tag It!" at the top of the context menu when the first selected item is mail and the
    ''' current folder is not the Outbox. The button is kept in a WithEvents field so its Click
    ''' reaches oExpRightClick_ETTags_Click. The "!&lt;ProgId&gt;" OnAction directs it to this
    ''' add-in. An empty selection throws, and the message box shows the error.
    ''' </summary>
    Private Sub m_objOutlook_ItemContextMenuDisplay(ByVal CommandBar As Microsoft.Office.Core.CommandBar, ByVal Selection As Microsoft.Office.Interop.Outlook.Selection) Handles m_objOutlook.ItemContextMenuDisplay
        ' Passed as the Before position of Controls.Add, so the button is inserted as the first
        ' entry.
        Dim intTop As Integer = 1

        Try
            If Selection.Item(1).Class = Outlook.OlObjectClass.olMail Then

                ' The folder shown in the active explorer is compared with the default Outbox by
                ' EntryID string.
                If Not golApp.ActiveExplorer.CurrentFolder.EntryID.ToString.Equals(golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox).EntryID.ToString) Then

                    oExpRightClick_ETTags = CommandBar.Controls.Add(MsoControlType.msoControlButton, , , intTop)

                    With oExpRightClick_ETTags
                        .Style = MsoButtonStyle.msoButtonIconAndCaption
                        .Caption = "Tag It!"
                        .Picture = ImageConverter.Convert(My.Resources.et_16x16)
                        .OnAction = "!<" & g_strProgID & ">"
                    End With

                End If

            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Asks for tags on each outgoing mail. It does nothing if another handler already cancelled
    ''' the send, if the send prompt setting is off, if the item is not mail, if there is no
    ''' licence, or if the mail already carries tag-action properties whose action flag is False.
    ''' Otherwise, a modal frmTagEmail opens in SEND mode. Any exception is swallowed, leaving
    ''' Cancel as it was, so the send continues.
    ''' </summary>
    Private Sub m_objOutlook_ItemSend(ByVal Item As Object, ByRef Cancel As Boolean) Handles m_objOutlook.ItemSend

        If Cancel.Equals(True) Then
            Exit Sub
        End If

        If SendPromptGet().Equals(False) Then Exit Sub

        Try
            If Not (Item.Class = Outlook.OlObjectClass.olMail) Then
                Exit Sub
            End If
            If LicenseCheck() = False Then
                Exit Sub
            End If

            Dim blnCopyToProp As Boolean
            Dim strCategory As String
            Dim strFolderProp As String
            Dim strStoreIDProp As String
            Dim blnTagActionProp As Boolean

            Try
                ' TagActionsGet fills the ByRef variables from the mail. Only a True result
                ' together with a False action flag skips the dialog, and an exception here also
                ' falls through to the dialog.
                If TagActionsGet(Item, blnCopyToProp, strCategory, strFolderProp, strStoreIDProp, blnTagActionProp) Then
                    If (blnTagActionProp.Equals(False)) Then
                        Exit Sub
                    End If
                End If
            Catch ex As Exception

            End Try

            Dim frmTagEmail As frmTagEmail
            Try
                frmTagEmail = New frmTagEmail

                frmTagEmail.MailItem = Item
                frmTagEmail.Mode = "SEND"

                ' Closing the dialog with Cancel stops the send. Any other result lets the send go
                ' ahead.
                If frmTagEmail.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                    Cancel = True
                    Exit Sub
                Else
                    Cancel = False
                End If

            Catch ex As Exception

            Finally
                frmTagEmail = Nothing
            End Try

        Catch ex As Exception

        End Try

    End Sub

#End Region

    Public Sub cmdIEmailTagOneClick_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        IEmailTagOneClick_Click(False)
    End Sub

    ''' <summary>
    ''' OneClickRefresh fills its ByRef arguments for the open item, and the second one is returned
    ''' as the button label. Without an active inspector, the label is "No Suggestion".
    ''' </summary>
    Public Function cmdIEmailTagOneClick_Label(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim strLabel As String
        Dim oMail As Outlook.MailItem
        Dim strFolderType As String
        Dim blnFound As Boolean
        Dim strFolderID As String
        Dim strStoreID As String

        If golApp.ActiveInspector Is Nothing = False Then 'ActiveInspector
            oMail = DirectCast(golApp.ActiveInspector.CurrentItem, Outlook.MailItem)
            strFolderType = ""
            blnFound = False
            strFolderID = ""
            strStoreID = ""

            ' The cast above needs the open item to be a MailItem.
            OneClickRefresh(oMail, strLabel, strFolderType, blnFound, strFolderID, strStoreID)
            Return strLabel
        Else
            Return "No Suggestion"
        End If

    End Function

    ''' <summary>
    ''' Only the third argument of OneClickRefresh is read here.
    ''' </summary>
    Public Function cmdIEmailTagOneClick_GetSupertip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim strSupertip As String
        Dim oMail As Outlook.MailItem
        Dim strCategories As String
        Dim blnFound As Boolean
        Dim strFolderID As String
        Dim strStoreID As String

        If golApp.ActiveInspector Is Nothing = False Then  'ActiveInspector
            oMail = DirectCast(golApp.ActiveInspector.CurrentItem, Outlook.MailItem)
            strCategories = ""
            blnFound = False
            strFolderID = ""
            strStoreID = ""

            OneClickRefresh(oMail, strCategories, strSupertip, blnFound, strFolderID, strStoreID)
            Return strSupertip
        Else
            Return ""
        End If

    End Function

    ''' <summary>
    ''' The inspector one-click button is enabled only when OneClickRefresh reports a match through
    ''' its fourth argument.
    ''' </summary>
    Public Function cmdIEmailTagOneClick_GetSupertipGetEnabled(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Dim blnFound As Boolean
        Dim strStoreID As String
        Dim oMail As Outlook.MailItem
        Dim strCategories As String
        Dim strFolderID As String
        Dim strFolderType As String

        If golApp.ActiveInspector Is Nothing = False Then  'ActiveInspector
            oMail = DirectCast(golApp.ActiveInspector.CurrentItem, Outlook.MailItem)
            strCategories = ""
            strStoreID = ""
            strFolderID = ""
            strFolderType = ""

            OneClickRefresh(oMail, strCategories, strFolderType, blnFound, strFolderID, strStoreID)
            Return blnFound
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' The explorer one-click action runs only after the licence check passes, and False tells it
    ''' no specific suggestion was chosen.
    ''' </summary>
    Public Sub cmdEmailTagOneClick_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        If LicenseCheckAndDisplay() = False Then
            Exit Sub
        End If
        EmailTagOneClick_Click(False)
    End Sub

    ''' <summary>
    ''' Gives the explorer one-click label. While the Outbox is shown, or when the folders cannot be
    ''' read, the label is "No Suggestion". Otherwise, the first selected item is cast to a
    ''' MailItem, and the label OneClickRefresh produces is returned. An empty selection or a
    ''' non-mail item raises in the second Try and yields an empty label.
    ''' </summary>
    Public Function cmdEmailTagOneClick_Label(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim strLabel As String
        Dim oMail As Outlook.MailItem
        Dim strFolderType As String
        Dim blnFound As Boolean
        Dim strFolderID As String
        Dim strStoreID As String

        Try
            Dim oOutboxFolder As Outlook.MAPIFolder

            oOutboxFolder = golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)

            If oOutboxFolder.EntryID.ToString.Equals(golApp.ActiveExplorer _
                                                        .CurrentFolder.EntryID.ToString) Then
                Return "No Suggestion"
            End If
            oOutboxFolder = Nothing

        Catch exErr As Exception
            Return "No Suggestion"
        End Try

        Try
            oMail = DirectCast(golApp.ActiveExplorer.Selection.Item(1), Outlook.MailItem)
            strFolderType = ""
            blnFound = False
            strFolderID = ""
            strStoreID = ""

            OneClickRefresh(oMail, strLabel, strFolderType, blnFound, strFolderID,
                            strStoreID)
            Return strLabel

        Catch exErr As Exception
            Return ""
        End Try

    End Function

    ''' <summary>
    ''' The same checks as the explorer label. Here, the third OneClickRefresh argument is returned,
    ''' and a failed selection gives "No Suggestion" instead of an empty string.
    ''' </summary>
    Public Function cmdEmailTagOneClick_GetSupertip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim strSupertip As String
        Dim oMail As Outlook.MailItem
        Dim strCategories As String
        Dim blnFound As Boolean
        Dim strFolderID As String
        Dim strStoreID As String

        Try
            Dim oOutboxFolder As Outlook.MAPIFolder

            oOutboxFolder = golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)

            If oOutboxFolder.EntryID.ToString.Equals(golApp.ActiveExplorer _
                                                        .CurrentFolder.EntryID.ToString) Then
                Return "No Suggestion"
            End If
            oOutboxFolder = Nothing

        Catch exErr As Exception
            Return "No Suggestion"
        End Try

        Try
            oMail = DirectCast(golApp.ActiveExplorer.Selection.Item(1), Outlook.MailItem)
            strCategories = ""
            blnFound = False
            strFolderID = ""
            strStoreID = ""

            OneClickRefresh(oMail, strCategories, strSupertip, blnFound,
                            strFolderID, strStoreID)
            Return strSupertip

        Catch exErr As Exception
            Return "No Suggestion"
        End Try

    End Function

    ''' <summary>
    ''' Enabled only outside the Outbox, with a mail selected, and when OneClickRefresh reports a
    ''' match. Any failure along the way disables it.
    ''' </summary>
    Public Function cmdEmailTagOneClick_GetSupertipGetEnabled(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Dim blnFound As Boolean
        Dim strStoreID As String
        Dim oMail As Outlook.MailItem
        Dim strCategories As String
        Dim strFolderType As String
        Dim strFolderID As String

        Try
            Dim oOutboxFolder As Outlook.MAPIFolder

            oOutboxFolder = golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)

            If oOutboxFolder.EntryID.ToString.Equals(golApp.ActiveExplorer _
                                                        .CurrentFolder.EntryID.ToString) Then
                Return False
            End If
            oOutboxFolder = Nothing

            oMail = DirectCast(golApp.ActiveExplorer.Selection.Item(1), Outlook.MailItem)
            strCategories = ""
            strFolderType = ""
            strStoreID = ""
            strFolderID = ""

            OneClickRefresh(oMail, strCategories, strFolderType, blnFound, strFolderID, strStoreID)
            Return blnFound

        Catch exErr As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the dynamic menu XML. The menu holds a Search button, then a separator, and then up
    ''' to eight tag buttons taken from g_clsTags in order of dtmLastUsed, newest first. The first
    ''' column of each row supplies both the label and the Tag. For example, 12 tags produce
    ''' cmdRecentSearch1 to cmdRecentSearch8, 3 tags produce three buttons, and no tags leave out
    ''' the separator.
    ''' </summary>
    Public Function myRibbonGetContent(ByVal control As Microsoft.Office.Core.IRibbonControl) As String

        Dim szXML As New System.Text.StringBuilder("<menu xmlns=""http://schemas.microsoft.com/office/2006/01/customui"" >")

        szXML.Append( _
          "<button id=""cmdTagSearchSplit"" " & _
            "onAction=""cmdTagSearchExplorer_Click"" getLabel=""cmdTagSearchExplorer_Label"" getSupertip=""cmdTagsSearchExplorer_GetSupertip"" " & _
            "imageMso=""AutoPreview"" />" _
        )

        Dim dv As New DataView(g_clsTags.DataTable)
        Dim dr() As DataRow
        Dim intMenuCount As Integer
        Dim strCode As String = ""

        dr = g_clsTags.DataTable().Select("", "dtmLastUsed DESC")
        Dim strTagName As String = ""

        If dr.Length > 0 Then
            szXML.Append(
            "<menuSeparator id=""menusep1"" />"
            )
            ' The IIf caps the count at eight. Rows are 0-based and ids are 1-based, hence
            ' intMenuCount - 1.
            For intMenuCount = 1 To IIf(dr.Length > 8, 8, dr.Length)

                strTagName = dr(intMenuCount - 1)(0)

                ' The tag name is escaped for both attributes, because a name containing quotes,
                ' ampersands or angle brackets would otherwise break the XML.
                szXML.Append( _
                      " <button id=""cmdRecentSearch" & intMenuCount.ToString & """ " & _
                        "onAction=""cmdRecentSearch_Click"" " & _
                        "label=""" & System.Security.SecurityElement.Escape(strTagName) & """ tag=""" & System.Security.SecurityElement.Escape(strTagName) & """/> " _
                    )
            Next
        End If

        szXML.Append("</menu>")

        Return szXML.ToString()

    End Function

    ''' <summary>
    ''' Implements Send &amp; Tag for the open compose window. The mail is saved and checked against
    ''' the category limit, its recipients are resolved, and at least one must resolve. The tag
    ''' dialog then opens in SENDnTAG mode, and the mail is sent only if the dialog was not
    ''' cancelled. Errors in the preparation block are ignored, because no mail may be open.
    ''' </summary>
    Public Sub cmdETComposeSendnTag_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim otmail As Outlook.MailItem = Nothing
        Dim frmTagEmail As frmTagEmail

        If LicenseCheckAndDisplay() = False Then
            Exit Sub
        End If

        Try
            otmail = golApp.ActiveInspector.CurrentItem
            otmail.Save()

            If MoreThanMaxCategories(golApp.ActiveInspector.CurrentItem) Then
                Exit Sub
            End If

            otmail.Recipients.ResolveAll()
            ' Lets pending window messages run after ResolveAll, before the recipient count is
            ' read.
            System.Windows.Forms.Application.DoEvents()

            If otmail.Recipients.Count < 1 Then
                MsgBox("Please enter a recipient first.", vbInformation, "No recipients were found - " & g_AppTitle)
                Exit Sub
            End If
        Catch
            'User might not have email opened, so can ignore this error
        End Try

        Try
            frmTagEmail = New frmTagEmail()

            frmTagEmail.MailItem = otmail
            frmTagEmail.Mode = "SENDnTAG"

            If frmTagEmail.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If

            frmTagEmail.Close()

            otmail.Send()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            frmTagEmail = Nothing
            otmail = Nothing
        End Try
    End Sub

    Public Function cmdETComposeSendnTag_Label(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String
        Return "Send && Tag"
    End Function

    Public Function cmdETComposeSendnTag_GetSupertip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Return "Send and tag your email."
    End Function

    ''' <summary>
    ''' Implements Tag It in an inspector. The item is checked against the category limit before the
    ''' ARCHIVE-mode dialog opens. If the dialog set blnInsptTagnFile, the item is tagged and filed
    ''' from the inspector, and the active explorer is brought forward when one exists. All errors
    ''' are swallowed.
    ''' </summary>
    Public Sub cmdEmailTagsInspector_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim otmail As Outlook.MailItem
        Dim OInsp As clsInspWrap
        Dim frmTagEmail As frmTagEmail

        If LicenseCheckAndDisplay() = False Then
            Exit Sub
        End If

        ' Restarts the 30-minute reminder gate, so tagging manually postpones the next Inbox
        ' balloon.
        gReminderLastShown = Now()

        Try
            OInsp = FindOutlookInspector(control.Context)
            If OInsp Is Nothing = False Then

                'open inspector and open the tag form
                If MoreThanMaxCategories(golApp.ActiveInspector.CurrentItem) Then
                    Exit Sub
                End If

                frmTagEmail = New frmTagEmail()
                frmTagEmail.Mode = "ARCHIVE"
                frmTagEmail.MailItem = golApp.ActiveInspector.CurrentItem
                frmTagEmail.ShowDialog()

                If frmTagEmail.blnInsptTagnFile Then
                    frmTagEmail.TagnFileOnInspector()
                    frmTagEmail.Close()
                    If golApp.Explorers.Count > 0 Then
                        CType(golApp.ActiveExplorer, Outlook._Explorer).Activate()
                    End If

                End If

            End If
        Catch ex As Exception
        Finally
            frmTagEmail = Nothing
            OInsp = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the search dialog modally once the licence check passes. Its String result is never
    ''' set.
    ''' </summary>
    Public Function cmdTagSearchExplorer_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String
        Dim frmSearch As frmSearch

        If LicenseCheckAndDisplay() = False Then
            Exit Function
        End If

        Try
            frmSearch = New frmSearch
            frmSearch.ShowDialog()

        Catch ex As Exception
            Err.Clear()
        Finally
            frmSearch = Nothing
        End Try

    End Function

    Public Function cmdTagSearchExplorer_Label(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String
        Return "Search"
    End Function

    Public Function cmdTagsSearchExplorer_GetSupertip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Return "Search for emails with a particular tag"
    End Function

    ''' <summary>
    ''' Returns "Tag It!" only when FindOutlookInspector finds a wrapper for the control's window.
    ''' </summary>
    Public Function cmdEmailTagsInspector_Label(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim OInsp As clsInspWrap

        Try
            OInsp = FindOutlookInspector(control.Context)
            If OInsp Is Nothing = False Then
                Return "Tag It!"
            End If

        Catch ex As Exception

        Finally
            OInsp = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Runs a search for the entry that g_clsRecentTags returns for the clicked button's Tag, which
    ''' myRibbonGetContent set to the tag name.
    ''' </summary>
    Public Sub cmdRecentSearch_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim frmSearch As frmSearch

        If LicenseCheckAndDisplay() = False Then
            Exit Sub
        End If

        Try
            frmSearch = New frmSearch

            frmSearch.Search(g_clsRecentTags.GetTag(control.Tag))

        Catch ex As Exception
        Finally
            frmSearch = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the "go to bucket" menu. It has an Inbox button, a separator, one button per
    ''' archive-folder row, another separator, and an Add New Bucket button. Each Tag holds
    ''' "EntryID;StoreID", or "ADD_NEW_BUCKET", for btnETGotoBucket_Click to split. Ids count from 0
    ''' for the Inbox. For example, two rows give btnETGotoBucket0 to btnETGotoBucket2 and then
    ''' btnETGotoAddNewBucket3.
    ''' </summary>
    Public Function OnGetContent(ByVal control As Microsoft.Office.Core.IRibbonControl) As String

        Dim strXML As String = ""
        Dim dt As DataTable
        Dim dr As DataRow
        Dim intCount As Integer = 0
        Dim ofolder As Outlook.MAPIFolder = Nothing

        Try
            strXML = "<menu xmlns=""http://schemas.microsoft.com/office/2006/01/customui"" >"

            'default inbox
            ofolder = golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox)

            If ofolder Is Nothing = False Then
                strXML = strXML & "<button id=""btnETGotoBucket" & intCount & """ label=""Inbox"" tag=""" & ofolder.EntryID.ToString & ";" & ofolder.StoreID.ToString & """"

                strXML = strXML & " onAction=""btnETGotoBucket_Click"" supertip=""Default Inbox"" imageMso=""JunkEmailMarkAsNotJunk"" />"

                strXML = strXML & "<menuSeparator id=""ETBucktSep1"" />"
            End If

            '========================================================
            If g_clsArchiveFolders Is Nothing = False Then
                dt = g_clsArchiveFolders.DataTable

                For Each dr In dt.Rows
                    intCount = intCount + 1

                    ' Option Compare Text applies to these comparisons. Str$ puts a leading space
                    ' before a positive number, so Trim turns Str$(2) into "2". A value of "2"
                    ' prefixes strDefaultINTag, "1" prefixes strDefaultOUTTag, any other non-"0"
                    ' value prefixes strDefaultTag, and "0" keeps the plain name.
                    If dr.Item("strDefaultFor") <> "0" Then
                        'default for in / out
                        strXML = strXML & "<button id=""btnETGotoBucket" & intCount.ToString & """ label=""" _
                                & System.Security.SecurityElement.Escape(IIf(dr.Item("strDefaultFor") = Str$(2).Trim, strDefaultINTag, _
                                        IIf(dr.Item("strDefaultFor") = Str$(1).Trim, strDefaultOUTTag, strDefaultTag)) _
                                & dr.Item("strName")) & """ tag=""" _
                                & dr.Item("strFolderID") & ";" & dr.Item("strStoreID") & """" _
                                & " onAction=""btnETGotoBucket_Click""" _
                                & " supertip=""" & System.Security.SecurityElement.Escape(dr.Item("strPath").ToString) & """ />"
                    Else
                        strXML = strXML & "<button id=""btnETGotoBucket" & intCount.ToString & """ label=""" & System.Security.SecurityElement.Escape(dr.Item("strName").ToString) & """ tag=""" _
                                & dr.Item("strFolderID") & ";" & dr.Item("strStoreID") & """" _
                                & " onAction=""btnETGotoBucket_Click""" _
                                & " supertip=""" & System.Security.SecurityElement.Escape(dr.Item("strPath").ToString) & """ />"
                    End If
                Next
            End If

            ' The separator is added even when no archive-folder rows were written.
            strXML = strXML & "<menuSeparator id=""ETBucktSep2"" />"

            strXML = strXML & "<button id=""btnETGotoAddNewBucket" & (intCount + 1).ToString & """ label=""Add New Bucket"" tag=""ADD_NEW_BUCKET""" _
                        & " onAction=""btnETGotoBucket_Click""" _
                    & " supertip=""Add New Bucket/Folder"" imageMso=""NewFolder"" />"

            strXML = strXML & "</menu>"

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try

        Return strXML

    End Function

#Region "Outlook Code"

    ''' <summary>
    ''' Opens the bucket named by the clicked button's Tag. "ADD_NEW_BUCKET" first lets the user
    ''' browse for a folder. Any other Tag is split at ";" into an EntryID and a StoreID and
    ''' resolved with GetFolderFromID. A failed lookup explains that the folder is gone or its data
    ''' file is not connected. Holding Shift opens the folder in a new explorer window. Otherwise,
    ''' the active explorer switches to it.
    ''' </summary>
    Public Sub btnETGotoBucket_Click(ByVal control As Microsoft.Office.Core.IRibbonControl)
        Dim ArrProperty() As String = Nothing
        Dim otmail As Outlook.MailItem = Nothing
        Dim ofolder As Outlook.MAPIFolder = Nothing
        Dim OExpl As Outlook.Explorer = Nothing
        Dim oFolderNew As Outlook.MAPIFolder = Nothing

        Try
            ArrProperty = Split(control.Tag, ";", -1, CompareMethod.Text)

            If ArrProperty Is Nothing = False Then
                If ArrProperty.Length > 0 Then

                    If ArrProperty(0).Equals("ADD_NEW_BUCKET") Then
                        'new folder tag 

                        If BrowseToAddBucket(oFolderNew) = True Then
                            ofolder = oFolderNew
                        Else
                            Exit Sub
                        End If
                    Else
                        Try
                            ' The first part of the split is the EntryID and the second is the
                            ' StoreID, matching the order OnGetContent wrote.
                            ofolder = golApp.GetNamespace("MAPI").GetFolderFromID(ArrProperty(0), ArrProperty(1))
                        Catch ex As Exception
                            ofolder = Nothing
                            MsgBox("The Bucket/Folder could not be found." & vbCrLf & vbCrLf & "It may have been deleted/moved or the Outlook data file may not have been connected to your Outlook.", MsgBoxStyle.Information, _
                                    "Bucket/Folder not found - " & g_AppTitle)
                            Exit Sub
                        End Try

                        'end normal existing folder open 
                    End If

                    ' The Shift state is read when the callback runs, so it reflects the keyboard
                    ' at the moment of the click.
                    If My.Computer.Keyboard.ShiftKeyDown Then
                        'Display folder in separate window only
                        Try
                            OExpl = ofolder.GetExplorer(Outlook.OlFolderDisplayMode.olFolderDisplayNormal)
                            CType(OExpl, Outlook._Explorer).Activate()
                            Exit Sub
                        Catch ex As Exception
                            MsgBox(ex.Message)
                            Exit Sub
                        End Try

                    End If

                    golApp.ActiveExplorer.SelectFolder(ofolder)
                    golApp.ActiveExplorer.Display()
                End If
            End If
            Exit Sub

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ofolder = Nothing
            OExpl = Nothing
            oFolderNew = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The recent-search label and visibility are looked up in g_clsRecentTags by the control's
    ''' Tag.
    ''' </summary>
    Public Function cmdRecentSearch_Label(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String
        Return g_clsRecentTags.GetTag(Control.Tag)
    End Function

#End Region

    Public Function cmdRecentSearch_Visible(ByVal Control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return g_clsRecentTags.GetVisible(Control.Tag)
    End Function

    ''' <summary>
    ''' Supplies the 32x32 resource as a picture. If the conversion fails, Nothing is returned and
    ''' Office shows no image.
    ''' </summary>
    Public Function getETCustomImageEmailTags(ByVal control As Microsoft.Office.Core.IRibbonControl) As stdole.IPictureDisp
        Dim imageETCustom As stdole.IPictureDisp = Nothing

        Try
            imageETCustom = ImageConverter.Convert(My.Resources.et_32x32)
        Catch ex As Exception

        End Try

        Return imageETCustom
    End Function

    ''' <summary>
    ''' The explorer Tag It button, which runs only after the licence check passes. Its String
    ''' result is never set.
    ''' </summary>
    Public Function cmdEmailTagsExplorer_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String

        If LicenseCheckAndDisplay() = False Then
            Exit Function
        End If

        EmailTagsExplorer_Click()

    End Function
    Public Function cmdEmailTagsExplorer_Label(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String
        Return "Tag It!"
    End Function

    ''' <summary>
    ''' Enabled everywhere except the Outbox. Any failure reading the folders, such as having no
    ''' active explorer, disables the button.
    ''' </summary>
    Public Function cmdEmailTags_GetEnabled(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        '''Disabled when outbox is selected by the user for EmailTags.
        Try
            Dim oOutboxFolder As Outlook.MAPIFolder

            oOutboxFolder = golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)

            If oOutboxFolder.EntryID.ToString.Equals(golApp.ActiveExplorer _
                                                    .CurrentFolder.EntryID.ToString) Then
                Return False
            End If

            oOutboxFolder = Nothing

            Return True

        Catch ex As Exception
            Return False
        End Try

    End Function

    Public Function cmdEmailTagsInspector_GetSupertip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Return "Tag It!"
    End Function

    Public Function cmdIEmailTagsInspector_GetEnabled(ByVal control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Lets pending messages run before the update confirmation dialog opens modally.
    ''' </summary>
    Public Sub cmdCheckForUpdatesRibbon_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl)
        Dim frmConfirmCheckUpdate As frmConfirmCheckUpdate

        Try
            System.Windows.Forms.Application.DoEvents()

            frmConfirmCheckUpdate = New frmConfirmCheckUpdate
            frmConfirmCheckUpdate.ShowDialog()

        Catch ex As Exception
        Finally
            frmConfirmCheckUpdate = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens the ordering page in the browser. Any failure is discarded.
    ''' </summary>
    Public Sub cmdBuyEmailTagsRibbon_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl)
        On Error Resume Next
        OpenURL("http://www.orders.example/sr/et1/order.asp")
        If Err.Number Then
            'ignore
            Err.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Shows the activation dialog, then runs the deactivation follow-up. Each step has its own
    ''' Try, so the second still runs when the first fails.
    ''' </summary>
    Public Sub cmdRegisterEmailTagsRibbon_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl)
        Dim frmActivate As frmActivate

        Try
            'Display Register/OK Form
            Try
                frmActivate = New frmActivate
                frmActivate.ShowDialog()
                frmActivate.Close()

            Catch ex As Exception
                Err.Clear()
            Finally
                frmActivate = Nothing
            End Try

            Try
                DisplayDeactivationEmailNoNetConnection()

            Catch ex As Exception
                Err.Clear()
            End Try

        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' The Register button is hidden once LicenseCheck passes. It stays visible when the check is
    ''' False or throws.
    ''' </summary>
    Public Function cmdRegisterEmailTagsRibbon_GetVisible(ByVal Control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Try
            If LicenseCheck() = True Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            Return True
        End Try
    End Function

    Public Sub cmdETContactSupportRibbon_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl)
        Try
            ContactSupportHTML()
        Catch ex As Exception
            ''ignore this error
        End Try
    End Sub

    Public Sub cmdETHelpRibbon_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl)
        Try
            ShowHelp(golApp.Parent)
        Catch ex As Exception
            ''ignore this error
        End Try
    End Sub

    ''' <summary>
    ''' Shows the About dialog, then the same deactivation follow-up as Register, each in its own
    ''' Try.
    ''' </summary>
    Public Sub cmdAboutEmailTagsRibbon_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl)
        Dim frmAbout As frmAbout

        Try
            frmAbout = New frmAbout
            frmAbout.ShowDialog()

        Catch ex As Exception
            Err.Clear()
        Finally
            frmAbout = Nothing
        End Try

        Try
            DisplayDeactivationEmailNoNetConnection()

        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Shows the settings dialog once the licence check passes. If the user asked for the tour, the
    ''' dialog marks cmdShowTour.Tag with "True", which CStr(True) yields, and CreateDefaultPST runs
    ''' with True as its first argument.
    ''' </summary>
    Public Sub cbbSettings_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl)
        Dim frmSettings As frmSettings

        If LicenseCheckAndDisplay() = False Then
            Exit Sub
        End If

        Try
            frmSettings = New frmSettings
            frmSettings.ShowDialog()

            If frmSettings.cmdShowTour.Tag = CStr(True) Then
                frmSettings.Close()
                CreateDefaultPST(True, False)
            End If

        Catch ex As Exception
        Finally
            frmSettings = Nothing
        End Try
    End Sub

    Public Function SMnuMoreExplorer_GetEnabled(ByVal Control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Reflects the count kept in g_clsSuggestions from the most recent FindAll, so it depends on a
    ''' label callback having searched first.
    ''' </summary>
    Public Function cmdEmailTagsOneClick_GetEnabled(ByVal Control As Microsoft.Office.Core.IRibbonControl) As Boolean

        If g_clsSuggestions.FindAll_GetCount.Equals(0) Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' The control's Tag holds a suggestion index. FindAll_GetItemAt positions g_clsSuggestions on
    ''' that entry from the last FindAll, and the inspector one-click runs with True only when that
    ''' entry exists.
    ''' </summary>
    Public Sub cmdEmailTagOneClickInspt_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl)

        If LicenseCheckAndDisplay() = False Then
            Exit Sub
        End If

        Dim intNo As Integer = CInt(Control.Tag.ToString)

        Try
            If g_clsSuggestions.FindAll_GetItemAt(intNo) = True Then
                IEmailTagOneClick_Click(True)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The explorer counterpart. It uses the same index from the Tag against the same shared
    ''' suggestion state.
    ''' </summary>
    Public Sub cmdEmailTagOneClickExplorer_Click(ByVal Control As Microsoft.Office.Core.IRibbonControl)

        If LicenseCheckAndDisplay() = False Then
            Exit Sub
        End If

        Dim intNo As Integer = CInt(Control.Tag.ToString)

        Try
            If g_clsSuggestions.FindAll_GetItemAt(intNo) = True Then
                EmailTagOneClick_Click(True)
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Looks up suggestions for the open item and labels the button with the categories at the
    ''' Tag's index. The key is the sender for received mail and the first recipient otherwise. An
    ''' empty key, or no match, resets the shared cursor and gives "No Suggestions". Because every
    ''' call runs FindAll again, the Click and GetSupertip callbacks read whatever this search left
    ''' behind.
    ''' </summary>
    Public Function cmdEmailTagOneClickInspt_Label(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String
        Dim strSender As String = ""

        If golApp.ActiveInspector Is Nothing = False Then

            If IsReceivedMail(golApp.ActiveInspector.CurrentItem) Then
                strSender = SenderEmail(golApp.ActiveInspector.CurrentItem, True)
            Else
                strSender = GetFirstRecipient(golApp.ActiveInspector.CurrentItem)
            End If

            If strSender.Trim.Equals("") Then
                g_clsSuggestions.FindAll_Reset()
                Return "No Suggestions"
            End If

            If g_clsSuggestions.FindAll(strSender) > 0 Then

                Dim intNo As Integer = CInt(Control.Tag.ToString)

                If g_clsSuggestions.FindAll_GetItemAt(intNo) Then
                    Return g_clsSuggestions.Categories
                End If

                Return "No Suggestions"
            End If

            g_clsSuggestions.FindAll_Reset()
            Return "No Suggestions"
        End If


    End Function

    ''' <summary>
    ''' The explorer counterpart. It also rejects the Outbox, a non-mail first selection, an empty
    ''' selection and an unreadable folder. Each of these resets the shared cursor and returns "No
    ''' Suggestions", so the later index lookups find nothing.
    ''' </summary>
    Public Function cmdEmailTagOneClickExplorer_Label(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String
        Dim strSender As String = ""

        Try
            Dim oOutboxFolder As Outlook.MAPIFolder

            oOutboxFolder = golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderOutbox)

            If oOutboxFolder.EntryID.ToString.Equals(golApp.ActiveExplorer _
                                                        .CurrentFolder.EntryID.ToString) Then
                g_clsSuggestions.FindAll_Reset()
                Return "No Suggestions"
            End If
            oOutboxFolder = Nothing

            Try
                'check that the selected item is an email.
                If Not (golApp.ActiveExplorer.Selection.Item(1).class = Outlook.OlObjectClass.olMail) Then
                    g_clsSuggestions.FindAll_Reset()
                    Return "No Suggestions"
                End If
            Catch exErr As Exception
                g_clsSuggestions.FindAll_Reset()
                Return "No Suggestions"
            End Try
        Catch ex As Exception
            g_clsSuggestions.FindAll_Reset()
            Return "No Suggestions"
        End Try

        If IsReceivedMail(golApp.ActiveExplorer.Selection.Item(1)) Then
            strSender = SenderEmail(golApp.ActiveExplorer.Selection.Item(1), True)
        Else
            strSender = GetFirstRecipient(golApp.ActiveExplorer.Selection.Item(1))
        End If

        ' The Nothing test comes first, because calling Trim on Nothing would raise.
        If strSender Is Nothing Then
            g_clsSuggestions.FindAll_Reset()
            Return "No Suggestions"
        ElseIf strSender.Trim.Equals("") Then
            g_clsSuggestions.FindAll_Reset()
            Return "No Suggestions"
        End If

        If g_clsSuggestions.FindAll(strSender) > 0 Then
            Dim intNo As Integer = CInt(Control.Tag.ToString)

            If g_clsSuggestions.FindAll_GetItemAt(intNo) Then
                Return g_clsSuggestions.Categories
            End If

            Return "No Suggestions"
        Else
            g_clsSuggestions.FindAll_Reset()
            Return "No Suggestions"
        End If

    End Function
    ''' <summary>
    ''' Reads the current FindAll result at the Tag's index without searching again. A negative
    ''' index, or one beyond the results, gives "No Suggestions".
    ''' </summary>
    Public Function cmdEmailTagOneClickMenu_Label(ByVal Control As Microsoft.Office.Core.IRibbonControl) As String
        Dim intNo As Integer = CInt(Control.Tag.ToString)

        If intNo >= 0 Then
            If g_clsSuggestions.FindAll_GetItemAt(intNo) Then
                Return g_clsSuggestions.Categories

            Else
                Return "No Suggestions"
            End If
        Else
            Return "No Suggestions"
        End If
    End Function

    ''' <summary>
    ''' Returns the folder type of the suggestion at the Tag's index, read from the last FindAll. It
    ''' returns an empty string when there is no such entry.
    ''' </summary>
    Public Function cmdEmailTagOneClickExplorer_GetSupertip(ByVal control As Microsoft.Office.Core.IRibbonControl) As String
        Dim intNo As Integer = CInt(control.Tag.ToString)

        If intNo >= 0 Then

            If g_clsSuggestions.FindAll_GetItemAt(intNo) Then
                Return g_clsSuggestions.FolderType
            Else
                Return ""
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' A suggestion button is visible only when the last FindAll has an entry at its index.
    ''' </summary>
    Public Function cmdEmailTagOneClick_Visible(ByVal Control As Microsoft.Office.Core.IRibbonControl) As Boolean
        Dim intNo As Integer = CInt(Control.Tag.ToString)
        Return g_clsSuggestions.FindAll_GetItemAt(intNo)
    End Function

    Public Sub New()
        MyBase.New()
    End Sub

#Region "Outlook Event Handlers"

    ''' <summary>
    ''' Carries out the tag actions stored on a mail sent through this add-in. Only sent mail items
    ''' that still carry those properties are handled. The properties are cleared first. The mail is
    ''' then copied if requested, and TagAndFile applies the categories, with a target folder only
    ''' when both the folder ID and the store ID are non-empty.
    ''' </summary>
    Private Sub oSentItems_ItemAdd(ByVal Item As Object) Handles oSentItems.ItemAdd

        If Not (TypeOf Item Is Microsoft.Office.Interop.Outlook.MailItem) Then
            'not an email
            Exit Sub
        End If

        Dim blnCopyToProp As Boolean
        Dim strCategory As String
        Dim strFolderProp As String
        Dim strStoreIDProp As String
        Dim blnTagActionProp As Boolean

        If Not (IsSentEmail(Item)) Then Exit Sub

        'will not do anything if no tag actions were added to the email when it was sent.
        If TagActionsGet(Item, blnCopyToProp, strCategory, strFolderProp, strStoreIDProp, blnTagActionProp) = False Then
            Exit Sub
        End If

        Dim objFolder As Outlook.Folder

        TagActionsClear(Item)

        If blnCopyToProp Then
            ' Late-bound call on the Object parameter.
            Item.copy()
        End If

        ' Both IDs are needed for GetFolderFromID. When either is missing, objFolder stays Nothing
        ' for TagAndFile.
        If strFolderProp <> "" And strStoreIDProp <> "" Then
            'copy to
            objFolder = golApp.GetNamespace("MAPI").GetFolderFromID(strFolderProp, strStoreIDProp)
        End If

        TagAndFile(strCategory, Item, False, objFolder)

        objFolder = Nothing

    End Sub

    ''' <summary>
    ''' Shows the reminder balloon for new Inbox mail at most once per 30 minutes, when reminders
    ''' are turned on. For example, with the last balloon at 10:00, an item at 10:20 shows nothing
    ''' because 10:30 is later. An item at 10:31 shows the balloon and moves the stamp to 10:31.
    ''' </summary>
    Private Sub oInboxItems_ItemAdd(ByVal Item As Object) Handles oInboxItems.ItemAdd

        If ShowRemindersGet() = False Then
            Exit Sub
        End If

        If Date.Compare(DateAdd(DateInterval.Minute, 30, gReminderLastShown), Now()) < 0 Then
            'more than 30 minutes has elapsed 
            gReminderLastShown = Now()
            Call BalloonShow()
        End If

    End Sub

#End Region

#Region "Ribbon Events"

    ''' <summary>
    ''' The context-menu Tag It button runs the same explorer action as the ribbon button once the
    ''' licence check passes.
    ''' </summary>
    Private Sub oExpRightClick_ETTags_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles oExpRightClick_ETTags.Click

        If LicenseCheckAndDisplay() = False Then
            Exit Sub
        End If

        EmailTagsExplorer_Click()

    End Sub

    Private Sub oExpRightClick_ETOneClickTag_Click(ByVal Ctrl As Microsoft.Office.Core.CommandBarButton, ByRef CancelDefault As Boolean) Handles oExpRightClick_ETOneClickTag.Click

    End Sub

#End Region

End Class
