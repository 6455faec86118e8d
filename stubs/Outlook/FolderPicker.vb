' Stand-in for Outlook's folder chooser (part of the stand-in Outlook, for the EmailTags add-in): once the host sets
' NameSpace.PickFolderHook to Pick, NameSpace.PickFolder shows it; OK returns the chosen folder, Cancel Nothing.
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace OutlookStandIn

    Public Class FolderPicker
        Inherits Form
        Private ReadOnly tree As New TreeView With {.Dock = DockStyle.Fill, .HideSelection = False}
        Private mChosen As Outlook.MAPIFolder

        Private Sub New(ns As Outlook.NameSpace)
            Text = "Select Folder"
            Width = 320
            Height = 420
            ' Outlook's Select Folder dialog also has a New... button for creating a folder, but
            ' this one offers only OK, enabled once a folder is picked, and Cancel.
            Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Enabled = False}
            Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel}
            Dim buttons As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
            buttons.Controls.AddRange({cancel, ok})
            Controls.Add(tree)
            Controls.Add(buttons)
            AcceptButton = ok
            CancelButton = cancel
            AddFolders(tree.Nodes, ns)
            tree.ExpandAll()
            AddHandler tree.AfterSelect, Sub(sender As Object, e As TreeViewEventArgs)
                                             mChosen = DirectCast(e.Node.Tag, Outlook.MAPIFolder)
                                             ok.Enabled = True
                                         End Sub
        End Sub

        Public Shared Function Pick(ns As Outlook.NameSpace) As Outlook.MAPIFolder
            Using f As New FolderPicker(ns)
                If f.ShowDialog() <> DialogResult.OK Then Return Nothing
                Return f.mChosen
            End Using
        End Function

        ' A node per folder of every store, holding its folder in Tag.
        Friend Shared Sub AddFolders(nodes As TreeNodeCollection, ns As Outlook.NameSpace)
            For Each s As Outlook.Store In ns.Stores.List
                AddFolder(nodes, s.GetRootFolder())
            Next
        End Sub

        Private Shared Sub AddFolder(nodes As TreeNodeCollection, f As Outlook.MAPIFolder)
            Dim n As TreeNode = nodes.Add(f.Name)
            n.Tag = f
            For Each c As Outlook.MAPIFolder In f.Folders.List
                AddFolder(n.Nodes, c)
            Next
        End Sub
    End Class

End Namespace
