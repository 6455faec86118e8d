' Lets the user pick an Outlook mail or post folder, name it, and optionally register it as an
' archive folder and add it to favorites. Browsing fills FolderID, ArchiveStoreID and the text
' boxes. OK checks those values, optionally saves them through g_clsArchiveFolders and Upate, then
' exposes the name and path. Setting blnShowBrowse before showing the form opens the picker as
' soon as it appears. The form hides rather than closes, so callers can read its public fields
' afterwards.
Option Compare Text

Imports Microsoft.Office.Interop

Public Class frmFolderAdd
    Public FolderID As String
    Public ArchiveStoreID As String
    Public FolderPath As String
    Public FolderName As String
    Public blnShowBrowse As Boolean = False

    Private Sub cmdFolderBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFolderBrowse.Click
        Dim objFolder As Outlook.Folder
' A non-mail folder jumps back here and reopens the picker, looping until a mail or post folder is
' chosen or the picker is cancelled.
ResetFolder:
        objFolder = Nothing
        objFolder = golApp.GetNamespace("MAPI").PickFolder
        If Not objFolder Is Nothing Then
            If objFolder.DefaultItemType = Outlook.OlItemType.olMailItem Or objFolder.DefaultItemType = Outlook.OlItemType.olPostItem Then
                Me.FolderID = objFolder.EntryID
                Me.ArchiveStoreID = objFolder.StoreID
                Me.txtFolder.Text = GetFolderPath(objFolder)
                Me.txtName.Text = objFolder.Name
            Else
                MsgBox("Please select a mail folder.", MsgBoxStyle.Information, "Non-mail folder selected - " & g_AppTitle)
                GoTo ResetFolder
            End If
        End If
        objFolder = Nothing
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Both the picked folder ID and a non-empty name are required; otherwise the picker is
        ' reopened.
        If Not Me.FolderID = "" And Not Me.txtName.Text = "" Then
            If Me.chkAdd.Checked = True Then
                With g_clsArchiveFolders
                    .FolderID = Me.FolderID
                    .StoreID = Me.ArchiveStoreID
                    .Name = Me.txtName.Text
                    .Path = Me.txtFolder.Text
                    .DefaultFolderFor = Me.cboDefault.SelectedIndex
                    .Upate()
                End With
                ' The folder is looked up again by entry and store ID, so favorites get the live
                ' Outlook folder.
                AddFolderToFavorites(g_objNS.GetFolderFromID(Me.FolderID, Me.ArchiveStoreID))
            End If
            Me.FolderName = Me.txtName.Text
            Me.FolderPath = Me.txtFolder.Text
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Hide()
        Else
            MsgBox("Please select a folder and enter the name first!", MsgBoxStyle.Information, "Incomplete Information - " & g_AppTitle)
            Me.cmdFolderBrowse.PerformClick()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' DialogResult is not set to OK here.
        Me.Hide()
    End Sub

    Private Sub frmFolderAdd_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any error while loading is swallowed so the dialog still opens.
        Try
            If Not g_clsArchiveFolders Is Nothing Then
                If g_clsArchiveFolders.DataTable.Rows.Count = 0 Then
                    Me.cboDefault.SelectedIndex = 3 'Both
                Else
                    Me.cboDefault.SelectedIndex = 0 'None
                End If
            End If

            ' Reparenting makes the label's location relative to the picture box, drawing it over
            ' the image.
            Me.lblLine2.Parent = Me.PictureBox1
            Me.lblLine2.Location = New Point(2, 5)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmFolderAdd_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        If Me.blnShowBrowse Then Me.cmdFolderBrowse.PerformClick()
    End Sub

End Class
