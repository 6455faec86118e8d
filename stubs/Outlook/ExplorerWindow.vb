' Stand-in for Outlook's explorer window (part of the stand-in Outlook, for the EmailTags add-in): the folder tree of
' every store with the Favorites, the mails of the current folder or of the last Search, the add-in's explorer ribbon
' (its CommandBars on Outlook 12), the item context menu, and New Mail, Open, Reply, Reply All and Delete.
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Core = Microsoft.Office.Core

Namespace OutlookStandIn

    Friend Class ExplorerWindow
        Inherits Form
        Private WithEvents mApp As Outlook.Application
        Private WithEvents mExpl As Outlook.Explorer
        Private WithEvents mFavorites As Outlook.NavigationFolders
        Private ReadOnly tree As New TreeView With {.Dock = DockStyle.Left, .Width = 190, .HideSelection = False}
        Private ReadOnly lstItems As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .HideSelection = False}
        Private ReadOnly mItemMenu As New ContextMenuStrip
        Private ReadOnly mRibbon As RibbonView
        Private ReadOnly mMenuBar As MenuStrip
        Private ReadOnly mToolbar As ToolStrip
        Private mTreeKey As String = ""
        Private mSearch, mFilling, mSelecting, mPendingSelection, mPendingRefresh, mClosing As Boolean

        Friend Sub New(app As Outlook.Application, expl As Outlook.Explorer)
            mApp = app
            mExpl = expl
            mFavorites = app.Session.Favorites
            Width = 980
            Height = 600
            Dim tools As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .ShowItemToolTips = False}
            ' Outlook's explorer offers far more commands, but this toolbar holds only New Mail,
            ' Open, Reply, Reply All and Delete.
            tools.Items.Add("New Mail", Nothing, Sub() mApp.OpenItem(mApp.CreateItem(Outlook.OlItemType.olMailItem)))
            tools.Items.Add("Open", Nothing, Sub() OpenSelected())
            tools.Items.Add("Reply", Nothing, Sub() Reply(False))
            tools.Items.Add("Reply All", Nothing, Sub() Reply(True))
            tools.Items.Add("Delete", Nothing, Sub() DeleteSelected())
            ' The list has only these four columns, at fixed widths, and it cannot be sorted,
            ' grouped or rearranged by column as Outlook's views can.
            For Each c As String In {"Subject", "From", "Received", "Categories"}
                lstItems.Columns.Add(c, If(c = "Subject", 300, 160))
            Next
            Controls.Add(lstItems)
            Controls.Add(New Splitter With {.Dock = DockStyle.Left})
            Controls.Add(tree)
            If Val(Strings.Left(app.Version, 2)) >= 14 Then
                mRibbon = RibbonView.Create("Microsoft.Outlook.Explorer", expl)
                If mRibbon IsNot Nothing Then Controls.Add(mRibbon)
                Controls.Add(tools)
            Else
                mToolbar = New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden}
                mMenuBar = New MenuStrip
                Controls.AddRange({mToolbar, tools, mMenuBar})
                MainMenuStrip = mMenuBar
                RebuildBars()
            End If
            AddHandler tree.AfterSelect, AddressOf TreeAfterSelect
            AddHandler lstItems.SelectedIndexChanged, AddressOf ListSelectionChanged
            AddHandler lstItems.DoubleClick, Sub() OpenSelected()
            ' No keyboard handling is wired up, so unlike Outlook, Enter does not open a mail and
            ' the Delete key does not delete one; only the mouse, the toolbar and the context menu
            ' act.
            AddHandler lstItems.MouseUp, AddressOf ListMouseUp
            ShowFolder()
        End Sub

        Private Sub ShowFolder()
            mSearch = False
            If mRibbon IsNot Nothing Then mRibbon.ShowContextual(False)
            Text = mExpl.CurrentFolder.Name & " - Outlook (stand-in)"
            FillTree()
            FillList()
        End Sub

        Private Sub FillTree()
            Dim ns As Outlook.NameSpace = mApp.Session
            Dim key As String = String.Join(";", ns.AllFolders().Select(Function(f) f.EntryID & f.Name)) & "|" &
                                String.Join(";", ns.Favorites.List.Select(Function(n) n.Folder.EntryID))
            If key <> mTreeKey Then
                mTreeKey = key
                tree.BeginUpdate()
                tree.Nodes.Clear()
                Dim favorites As TreeNode = tree.Nodes.Add("Favorites")
                For Each n As Outlook.NavigationFolder In ns.Favorites.List
                    favorites.Nodes.Add(New TreeNode(n.Folder.Name) With {.Tag = n.Folder})
                Next
                FolderPicker.AddFolders(tree.Nodes, ns)
                tree.ExpandAll()
                tree.EndUpdate()
            End If
            mSelecting = True
            tree.SelectedNode = If(mSearch, Nothing, FindNode(tree.Nodes, mExpl.CurrentFolder))
            mSelecting = False
        End Sub

        ' The node of folder f under the stores (not under Favorites).
        Private Shared Function FindNode(nodes As TreeNodeCollection, f As Outlook.MAPIFolder) As TreeNode
            For Each n As TreeNode In nodes
                If n.Tag Is f AndAlso n.Parent?.Text <> "Favorites" Then Return n
                Dim found As TreeNode = FindNode(n.Nodes, f)
                If found IsNot Nothing Then Return found
            Next
            Return Nothing
        End Function

        ' The newest mail first; unread mail in bold. Rows of the explorer's Selection stay selected.
        Private Sub FillList()
            Dim mails As IEnumerable(Of Object) = If(mSearch, mExpl.SearchResults, mExpl.CurrentFolder.Items.List.Cast(Of Object)())
            Dim chosen As New List(Of Object)
            For i As Integer = 1 To mExpl.Selection.Count
                chosen.Add(mExpl.Selection(i))
            Next
            mFilling = True
            lstItems.BeginUpdate()
            lstItems.Items.Clear()
            ' Only MailItem objects are listed, and newest first means the reverse of the order in
            ' which items entered the folder, not a sort on ReceivedTime as in Outlook's default
            ' view, so a mail moved back into a folder rises to the top.
            For Each m As Outlook.MailItem In mails.OfType(Of Outlook.MailItem)().Reverse()
                Dim row As New ListViewItem({m.Subject, m.SenderName, m.ReceivedTime.ToString("g"), m.Categories}) With {.Tag = m}
                If m.UnRead Then row.Font = New Font(lstItems.Font, FontStyle.Bold)
                lstItems.Items.Add(row).Selected = chosen.Contains(m)
            Next
            lstItems.EndUpdate()
            mFilling = False
            PushSelection()
        End Sub

        Private Function Selected() As Object()
            Return lstItems.SelectedItems.Cast(Of ListViewItem)().Select(Function(r) r.Tag).ToArray()
        End Function

        ' The list's selection becomes the explorer's Selection (SelectionChange) when it differs.
        Private Sub PushSelection()
            Dim chosen As Object() = Selected()
            If chosen.Length = mExpl.Selection.Count AndAlso Enumerable.Range(1, chosen.Length).All(Function(i) chosen(i - 1) Is mExpl.Selection(i)) Then Return
            mExpl.SelectItems(chosen)
        End Sub

        ' One SelectionChange for a burst of list changes.
        Private Sub ListSelectionChanged(sender As Object, e As EventArgs)
            If mFilling OrElse mPendingSelection Then Return
            mPendingSelection = True
            BeginInvoke(New Action(Sub()
                                       mPendingSelection = False
                                       If mExpl IsNot Nothing Then PushSelection()
                                   End Sub))
        End Sub

        Private Sub TreeAfterSelect(sender As Object, e As TreeViewEventArgs)
            Dim f As Outlook.MAPIFolder = TryCast(e.Node.Tag, Outlook.MAPIFolder)
            If mSelecting OrElse f Is Nothing Then Return
            If f Is mExpl.CurrentFolder Then ShowFolder() Else mExpl.CurrentFolder = f
        End Sub

        ' Right-click on a mail: the add-in fills the context menu (ItemContextMenuDisplay); Open, Reply, Reply All and
        ' Delete follow.
        Private Sub ListMouseUp(sender As Object, e As MouseEventArgs)
            If e.Button <> MouseButtons.Right Then Return
            Dim row As ListViewItem = lstItems.GetItemAt(e.X, e.Y)
            If row Is Nothing Then Return
            If Not row.Selected Then
                mFilling = True
                lstItems.SelectedItems.Clear()
                row.Selected = True
                mFilling = False
            End If
            PushSelection()
            mItemMenu.Items.Clear()
            ' Outlook's item context menu carries many built-in commands, but here it holds only
            ' what the add-in adds, followed by Open, Reply, Reply All and Delete.
            BarItems.Fill(mItemMenu.Items, mExpl.ShowContextMenu(), False, Nothing)
            If mItemMenu.Items.Count > 0 Then mItemMenu.Items.Add(New ToolStripSeparator)
            mItemMenu.Items.Add("Open", Nothing, Sub() OpenSelected())
            mItemMenu.Items.Add("Reply", Nothing, Sub() Reply(False))
            mItemMenu.Items.Add("Reply All", Nothing, Sub() Reply(True))
            mItemMenu.Items.Add("Delete", Nothing, Sub() DeleteSelected())
            mItemMenu.Show(lstItems, e.Location)
        End Sub

        Private Sub OpenSelected()
            Dim m As Outlook.MailItem = Selected().OfType(Of Outlook.MailItem)().FirstOrDefault()
            If m Is Nothing Then Return
            m.UnRead = False
            mApp.OpenItem(m)
            ScheduleRefresh()
        End Sub

        Private Sub Reply(all As Boolean)
            Dim m As Outlook.MailItem = Selected().OfType(Of Outlook.MailItem)().FirstOrDefault()
            Dim r As Outlook.MailItem = m?.ReplyTo(all)
            If r IsNot Nothing Then mApp.OpenItem(r)
        End Sub

        Private Sub DeleteSelected()
            For Each m As Outlook.MailItem In Selected().OfType(Of Outlook.MailItem)()
                ' Unlike Outlook, there is no prompt before mails already in Deleted Items are
                ' removed for good; mails in other folders move to Deleted Items.
                m.Delete()
            Next
        End Sub

        ' Outlook 12: the "Menu Bar" and the add-in's visible toolbars, read again after anything that may change them.
        Private Sub RebuildBars()
            If mToolbar Is Nothing OrElse mExpl Is Nothing Then Return
            mMenuBar.Items.Clear()
            BarItems.Fill(mMenuBar.Items, mExpl.CommandBars("Menu Bar"), False, AddressOf ScheduleBars)
            mToolbar.Items.Clear()
            For Each bar As Core.CommandBar In mExpl.CommandBars.List.Where(Function(b) b.Visible AndAlso b.Name <> "Menu Bar" AndAlso b.Name <> "Context Menu")
                If mToolbar.Items.Count > 0 Then mToolbar.Items.Add(New ToolStripSeparator)
                BarItems.Fill(mToolbar.Items, bar, True, AddressOf ScheduleBars)
            Next
        End Sub

        Private Sub ScheduleBars()
            If IsHandleCreated AndAlso Not IsDisposed Then BeginInvoke(New Action(AddressOf RebuildBars))
        End Sub

        ' Mails and folders change in bursts (the add-in tags and files several mails); the window catches up once.
        ' Search results are searched again.
        Private Sub ScheduleRefresh()
            If mPendingRefresh OrElse Not IsHandleCreated Then Return
            mPendingRefresh = True
            BeginInvoke(New Action(Sub()
                                       mPendingRefresh = False
                                       If mExpl Is Nothing Then Return
                                       FillTree()
                                       If mSearch Then mExpl.Search(mExpl.SearchQuery, mExpl.SearchScope) Else FillList()
                                   End Sub))
        End Sub

        Private Sub mApp_FolderChanged(Folder As Outlook.MAPIFolder) Handles mApp.FolderChanged
            ScheduleRefresh()
        End Sub

        Private Sub mFavorites_Changed() Handles mFavorites.Changed
            ScheduleRefresh()
        End Sub

        Private Sub mExpl_FolderSwitch() Handles mExpl.FolderSwitch
            ShowFolder()
            ScheduleBars()
        End Sub

        Private Sub mExpl_SearchDone() Handles mExpl.SearchDone
            mSearch = True
            If mRibbon IsNot Nothing Then mRibbon.ShowContextual(True)
            Text = "Search Results - Outlook (stand-in)"
            FillTree()
            FillList()
        End Sub

        Private Sub mExpl_SelectionChange() Handles mExpl.SelectionChange
            ScheduleBars()
        End Sub

        Private Sub mExpl_Activate() Handles mExpl.Activate
            If IsHandleCreated AndAlso ActiveForm IsNot Me Then Activate()
            ScheduleBars()
        End Sub

        Private Sub mExpl_Close() Handles mExpl.Close
            If mClosing Then Return
            mClosing = True
            Close()
        End Sub

        Protected Overrides Sub OnActivated(e As EventArgs)
            MyBase.OnActivated(e)
            If mExpl IsNot Nothing AndAlso mApp.ActiveExplorer() IsNot mExpl Then mExpl.ActivateExplorer()
        End Sub

        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If mClosing Then Return
            mClosing = True
            mExpl.CloseExplorer()
        End Sub

        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            mExpl = Nothing
            mApp = Nothing
            mFavorites = Nothing
            MyBase.OnFormClosed(e)
        End Sub
    End Class

End Namespace
