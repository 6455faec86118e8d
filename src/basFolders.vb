Option Compare Text

Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Folder and bucket helpers: the bucket list of the tagging and search forms (a ComboBox of
''' ListItemData built from g_clsArchiveFolders), folder paths, favourites and adding a bucket.
''' </summary>
Module basFolders

    Private Const TAG_ONLY As String = "TAG_ONLY"
    Private Const BUCKET As String = "BUCKET"
    Private Const ADD_NEW_BUCKET As String = "ADD_NEW_BUCKET"

    ''' <summary>
    ''' Fills cbo with one item per bucket and "Add New Bucket...". With a mail item the list starts
    ''' with the tag-only entry, and the bucket that is default for received (2) or sent (1) mail is
    ''' preselected, else one that is default for both (3), else tag only. Without a mail item (search)
    ''' the first bucket is preselected.
    ''' </summary>
    Public Sub FolderListLoad(ByVal cbo As ComboBox, ByVal objMail As Outlook.MailItem)
        Dim dr As DataRow
        Dim lid As ListItemData
        Dim strRole As String = ""
        Dim intSelect As Integer = -1

        Try
            If cbo.Items.Count > 0 Then cbo.Items.Clear()

            If Not objMail Is Nothing Then
                cbo.Items.Add(New ListItemData("Tag Only (do not file)", TAG_ONLY, "", "", "", "", 0))
                intSelect = 0
                strRole = IIf(IsReceivedMail(objMail), "2", "1")
            End If

            If Not g_clsArchiveFolders Is Nothing Then
                For Each dr In g_clsArchiveFolders.DataTable.Rows
                    lid = New ListItemData(CStr(dr.Item("strName")), BUCKET, CStr(dr.Item("strFolderID")), CStr(dr.Item("strStoreID")), _
                                           CStr(dr.Item("strName")), CStr(dr.Item("strPath")), CInt(Val(dr.Item("strDefaultFor") & "")))
                    cbo.Items.Add(lid)

                    If objMail Is Nothing Then
                        If intSelect = -1 Then intSelect = cbo.Items.Count - 1
                    ElseIf CStr(lid.DefaultFor) = strRole Then
                        ' The bucket for this very role wins over one that is default for both.
                        intSelect = cbo.Items.Count - 1
                    ElseIf lid.DefaultFor = 3 And intSelect = 0 Then
                        intSelect = cbo.Items.Count - 1
                    End If
                Next
            End If

            cbo.Items.Add(New ListItemData("Add New Bucket...", ADD_NEW_BUCKET, "", "", "", "", 0))

            cbo.SelectedIndex = intSelect

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "FolderListLoad - " & g_AppTitle)
        Finally
            dr = Nothing
            lid = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Choosing "Add New Bucket..." opens frmFolderAdd; the new bucket is then put in the list
    ''' (above "Add New Bucket...") and selected. Cancelled, the list goes back to its first entry.
    ''' </summary>
    Public Sub FolderChanged(ByVal cbo As ComboBox)
        Dim lid As ListItemData
        Dim objFolder As Outlook.MAPIFolder = Nothing
        Dim dr As DataRow

        lid = TryCast(cbo.SelectedItem, ListItemData)
        If lid Is Nothing OrElse Not lid.ItemData = ADD_NEW_BUCKET Then Exit Sub

        Try
            If BrowseToAddBucket(objFolder) Then
                FolderIDSet("", objFolder.EntryID, objFolder.StoreID, cbo)
                If cbo.SelectedItem Is lid Then
                    ' Not listed yet: named as saved in the bucket list, or after the folder when
                    ' the user chose not to save it.
                    lid = New ListItemData(objFolder.Name, BUCKET, objFolder.EntryID, objFolder.StoreID, objFolder.Name, GetFolderPath(objFolder), 0)
                    For Each dr In g_clsArchiveFolders.DataTable.Rows
                        If dr.Item("strFolderID") = objFolder.EntryID And dr.Item("strStoreID") = objFolder.StoreID Then
                            lid.ItemText = CStr(dr.Item("strName"))
                            lid.Name = lid.ItemText
                        End If
                    Next
                    cbo.Items.Insert(cbo.Items.Count - 1, lid)
                    cbo.SelectedIndex = cbo.Items.Count - 2
                End If
            Else
                ' Index 0 is the tag-only entry or the first bucket; a list holding nothing else
                ' is left with no choice rather than opening the picker again.
                cbo.SelectedIndex = IIf(cbo.Items.Count > 1, 0, -1)
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "FolderChanged - " & g_AppTitle)
        Finally
            objFolder = Nothing
            dr = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Gives the folder and store IDs of the chosen bucket; both are "" for the tag-only entry.
    ''' Returns True only when a bucket is chosen. With blnShowMessage, choosing nothing at all is
    ''' reported to the user.
    ''' </summary>
    Public Function FolderIDGet(ByRef strFolderID As String, ByRef strStoreID As String, ByVal blnShowMessage As Boolean, ByVal cbo As ComboBox) As Boolean
        Dim lid As ListItemData

        strFolderID = ""
        strStoreID = ""

        lid = TryCast(cbo.SelectedItem, ListItemData)
        If lid Is Nothing Then
            If blnShowMessage Then MsgBox("Please select a bucket/folder first!", MsgBoxStyle.Information, "Select folder - " & g_AppTitle)
            Return False
        End If

        strFolderID = lid.FolderID
        strStoreID = lid.StoreID

        Return strFolderID <> "" And strStoreID <> ""
    End Function

    ''' <summary>
    ''' Selects the bucket with these IDs (a suggestion's folder); empty IDs select the tag-only
    ''' entry. The list stays as it is when no entry matches.
    ''' </summary>
    Public Sub FolderIDSet(ByVal strFolderType As String, ByVal strFolderID As String, ByVal strStoreID As String, ByVal cbo As ComboBox)
        Dim lid As ListItemData
        Dim i As Integer

        For i = 0 To cbo.Items.Count - 1
            lid = TryCast(cbo.Items(i), ListItemData)
            If Not lid Is Nothing Then
                If strFolderID = "" And lid.ItemData = TAG_ONLY Or _
                   strFolderID <> "" And lid.ItemData = BUCKET And lid.FolderID = strFolderID And lid.StoreID = strStoreID Then
                    cbo.SelectedIndex = i
                    Exit Sub
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The shown name of the chosen entry, stored with a suggestion as its folder type.
    ''' </summary>
    Public Function FolderTypeGet(ByVal cbo As ComboBox) As String
        Dim lid As ListItemData

        lid = TryCast(cbo.SelectedItem, ListItemData)
        If lid Is Nothing Then Return ""
        Return lid.ItemText
    End Function

    Public Function GetFolderPath(ByVal objFolder As Outlook.MAPIFolder) As String
        Return objFolder.FolderPath
    End Function

    ''' <summary>
    ''' Adds the folder to the Favorite Folders of the mail navigation pane, unless it is there.
    ''' Failures are ignored: the bucket is saved either way.
    ''' </summary>
    Public Sub AddFolderToFavorites(ByVal objFolder As Outlook.MAPIFolder)
        Dim objModule As Outlook.MailModule
        Dim objFavorites As Outlook.NavigationFolders
        Dim i As Integer

        Try
            objModule = CType(golApp.ActiveExplorer.NavigationPane.Modules.GetNavigationModule(Outlook.OlNavigationModuleType.olModuleMail), Outlook.MailModule)
            objFavorites = objModule.NavigationGroups.GetDefaultNavigationGroup(Outlook.OlGroupType.olFavoriteFoldersGroup).NavigationFolders

            For i = 1 To objFavorites.Count
                If objFavorites.Item(i).Folder.EntryID = objFolder.EntryID And objFavorites.Item(i).Folder.StoreID = objFolder.StoreID Then Exit Sub
            Next

            objFavorites.Add(objFolder)
        Catch ex As Exception
            Err.Clear()
        Finally
            objModule = Nothing
            objFavorites = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Opens frmFolderAdd straight on the folder picker. True when a bucket was added; objFolder
    ''' is then its folder.
    ''' </summary>
    Public Function BrowseToAddBucket(ByRef objFolder As Outlook.MAPIFolder) As Boolean
        Dim frm As frmFolderAdd = Nothing

        Try
            frm = New frmFolderAdd
            frm.blnShowBrowse = True
            If frm.ShowDialog() = DialogResult.OK Then
                objFolder = golApp.GetNamespace("MAPI").GetFolderFromID(frm.FolderID, frm.ArchiveStoreID)
                BrowseToAddBucket = True
            End If
            frm.Close()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "BrowseToAddBucket - " & g_AppTitle)
            BrowseToAddBucket = False
        Finally
            frm = Nothing
        End Try
    End Function

End Module
