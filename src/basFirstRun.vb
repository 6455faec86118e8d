Option Compare Text
Option Explicit On

Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' First-run flow (the welcome tour and the default "Email Archive" bucket) and the move of the
''' old per-user XML data files into the settings mails.
''' </summary>
Module basFirstRun

    Private Const DEFAULT_ARCHIVE_NAME As String = "Email Archive"

    ''' <summary>
    ''' Shows the welcome tour: at start-up (blnFromSettings False) until the user ticks "Do not
    ''' show", and always when Settings asks for it. When no bucket exists yet, Yes on the tour's
    ''' bucket page and OK on frmCreateDefaultArchive add "Email Archive.PST" in My Documents as a
    ''' store and save its root folder as the bucket "Email Archive", default for sent and received
    ''' mail. Finish returns OK only while no bucket exists, so this happens once. No caller passes
    ''' True as blnY.
    ''' </summary>
    Public Sub CreateDefaultPST(ByVal blnFromSettings As Boolean, ByVal blnY As Boolean)
        Dim objTour As frmTour
        Dim objCreateArchive As frmCreateDefaultArchive
        Dim objNS As Outlook.NameSpace
        Dim objFolder As Outlook.MAPIFolder = Nothing
        Dim strPath As String

        Try
            If Not blnFromSettings And StartUpDoNotShowGet() Then Exit Sub

            objTour = New frmTour
            If objTour.ShowDialog() <> DialogResult.OK Or Not objTour.optYes.Checked Then Exit Sub

            objCreateArchive = New frmCreateDefaultArchive
            If objCreateArchive.ShowDialog() <> DialogResult.OK Then Exit Sub

            strPath = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), DEFAULT_ARCHIVE_NAME & ".PST")
            objNS = golApp.GetNamespace("MAPI")
            objNS.AddStore(strPath)
            For intStore As Integer = 1 To objNS.Stores.Count
                If objNS.Stores.Item(intStore).FilePath = strPath Then
                    objFolder = objNS.Stores.Item(intStore).GetRootFolder()
                End If
            Next

            With g_clsArchiveFolders
                .Add()
                .FolderID = objFolder.EntryID
                .StoreID = objFolder.StoreID
                .Name = DEFAULT_ARCHIVE_NAME
                .Path = GetFolderPath(objFolder)
                .DefaultFolderFor = 3
                .Upate()
            End With
            AddFolderToFavorites(objFolder)

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "basFirstRun.CreateDefaultPST - " & g_AppTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Data file version 1 kept the tags and suggestions in Tags.xml and Suggestions.xml under
    ''' %APPDATA%\Veldebex Settings\EmailTags. Moves their rows into the settings mails (version 2).
    ''' </summary>
    Public Sub UpgradeDataFile()
        Dim dtOld As DataTable
        Dim objTags As clsTags
        Dim objSuggest As clsSuggest
        Dim blnFound As Boolean

        If DataFileVersionGet() >= 2 Then Exit Sub

        Try
            dtOld = OldDataFileRead("Tags")
            If dtOld IsNot Nothing Then
                objTags = New clsTags
                objTags.Load()
                For Each rowOld As DataRow In dtOld.Rows
                    blnFound = False
                    For Each row As DataRow In objTags.DataTable.Rows
                        If row("strTag") = OldValue(rowOld, "strTag") Then blnFound = True
                    Next
                    If Not blnFound And OldValue(rowOld, "strTag") <> "" Then
                        objTags.DataTable.Rows.Add(OldValue(rowOld, "strTag"), OldDate(rowOld))
                    End If
                Next
                objTags.DataTable.AcceptChanges()
                objTags.Save()
                OldDataFileDelete("Tags")
            End If

            dtOld = OldDataFileRead("Suggestions")
            If dtOld IsNot Nothing Then
                objSuggest = New clsSuggest
                objSuggest.Load()
                For Each rowOld As DataRow In dtOld.Rows
                    With objSuggest
                        .Add()
                        .EmailAddress = OldValue(rowOld, "strEmailAddress")
                        .Categories = OldValue(rowOld, "strCategories")
                        .FolderType = OldValue(rowOld, "strFolderType")
                        .FolderID = OldValue(rowOld, "strFolderID")
                        .StoreID = OldValue(rowOld, "strStoreID")
                        .LastUsed = OldDate(rowOld)
                        .Upate()
                    End With
                Next
                OldDataFileDelete("Suggestions")
            End If

            DataFileVersionSet(2)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "basFirstRun.UpgradeDataFile - " & g_AppTitle)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the rows of the old ArchiveFolders.xml (buckets) into the settings mail (version 3).
    ''' </summary>
    Public Sub UpgradeArchiveFolderDataFile()
        Dim dtOld As DataTable
        Dim objArchiveFolders As clsArchiveFolder

        If DataFileVersionGet() >= 3 Then Exit Sub

        Try
            dtOld = OldDataFileRead("ArchiveFolders")
            If dtOld IsNot Nothing Then
                objArchiveFolders = New clsArchiveFolder
                objArchiveFolders.Load()
                For Each rowOld As DataRow In dtOld.Rows
                    With objArchiveFolders
                        .Add()
                        .Path = OldValue(rowOld, "strPath")
                        .Name = OldValue(rowOld, "strName")
                        .FolderID = OldValue(rowOld, "strFolderID")
                        .StoreID = OldValue(rowOld, "strStoreID")
                        .DefaultFolderFor = CInt(Val(OldValue(rowOld, "strDefaultFor")))
                        .Upate()
                    End With
                Next
                OldDataFileDelete("ArchiveFolders")
            End If

            DataFileVersionSet(3)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "basFirstRun.UpgradeArchiveFolderDataFile - " & g_AppTitle)
        End Try
    End Sub

    Private Function OldDataFilePath(ByVal strName As String) As String
        Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Veldebex Settings", g_AppTitle, strName & ".xml")
    End Function

    ''' <summary>The first table of the old file, or Nothing when there is no such file.</summary>
    Private Function OldDataFileRead(ByVal strName As String) As DataTable
        Dim ds As New DataSet

        If Not IO.File.Exists(OldDataFilePath(strName)) Then Return Nothing
        ds.ReadXml(OldDataFilePath(strName))
        If ds.Tables.Count = 0 Then Return New DataTable
        Return ds.Tables(0)
    End Function

    Private Sub OldDataFileDelete(ByVal strName As String)
        IO.File.Delete(OldDataFilePath(strName))
    End Sub

    Private Function OldValue(ByVal row As DataRow, ByVal strColumn As String) As String
        If Not row.Table.Columns.Contains(strColumn) OrElse IsDBNull(row(strColumn)) Then Return ""
        Return Trim(CStr(row(strColumn)))
    End Function

    Private Function OldDate(ByVal row As DataRow) As Date
        If IsDate(OldValue(row, "dtmLastUsed")) Then Return CDate(OldValue(row, "dtmLastUsed"))
        Return Now
    End Function

End Module
