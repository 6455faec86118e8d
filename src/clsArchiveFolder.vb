' Keeps a table of archive folders (path, name, folder ID, store ID and a "default for" number)
' whose XML, including its schema, is stored as the plain-text body of an Outlook mail item with
' the subject "ArchiveFolders" in the folder returned by CreateProgSettingsFolder. Load finds that
' item through GetEmail, has CreateMyXml write an empty table into a new item if none exists, and
' reads the body into mDataSet. Callers set the properties and call Upate, which replaces the
' matching row and writes the whole table back through Save and SaveEmail. Upate, Delete and
' DataTable all use mDataSet, so Load must run first.
Option Compare Text
Option Explicit On
Imports Outlook = Microsoft.Office.Interop.Outlook
Public Class clsArchiveFolder

    'Related to Archiving Folders functionality

    Dim strXMLFileFullPath As String = ""
    ''' <summary>
    ''' Stays Nothing until Load runs, so members that read the table fail before then.
    ''' </summary>
    Private mDataSet As DataSet
    Private mTableName As String = "tblArchiveFolders"
    Private mMode As String
    Private mPath As String
    Private mName As String
    Private mFolderID As String
    Private mStoreID As String
    ''' <summary>
    ''' Zero means the folder is the default for nothing; any other value is compared as text with
    ''' the strDefaultFor column.
    ''' </summary>
    Private mDefaultFor As Integer

    Public Sub Load()
        Dim objArchiveFolders As Outlook.MailItem = Nothing
        Dim strMsgBody As String = ""
        Try
            mDataSet = New DataSet
            ' The item is found only by its subject, so the subject written in SaveEmail must
            ' match this text.
            objArchiveFolders = GetEmail("ArchiveFolders")
            'Object or reference does not exist... create it... //05/17
            If objArchiveFolders Is Nothing Then
                If CreateMyXml() Then
                    objArchiveFolders = GetEmail("ArchiveFolders")
                End If
            End If
            ' Every Chr(160) character is removed from the body before parsing, and the cleaned
            ' text is read as XML.
            strMsgBody = Replace(objArchiveFolders.Body.ToString, CStr(Chr(160)), "", 1, -1, CompareMethod.Text)
            Dim srRead As New System.IO.StringReader(strMsgBody)
            ' ReadSchema rebuilds the columns from the inline schema that SaveEmail writes, so
            ' strDefaultFor comes back as a string column.
            mDataSet.ReadXml(srRead, XmlReadMode.ReadSchema)
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "clsArchiveFolder.Initialize - " & g_AppTitle)
            Err.Clear()
        End Try
    End Sub
    '7-26-2007
    Private Function GetEmail(ByVal EmailSubject As String) As Outlook.MailItem
        Dim objProgSettingsFolder As Outlook.MAPIFolder
        Dim objEmail As Outlook.MailItem = Nothing
        Dim i As Integer, intTotal As Integer
        objProgSettingsFolder = Nothing
        Try
            objProgSettingsFolder = CreateProgSettingsFolder()
            If Not objProgSettingsFolder Is Nothing Then
                ' Outlook Items collections are 1-based; the first item whose subject matches
                ' wins, and any later duplicates are ignored.
                For i = 1 To objProgSettingsFolder.Items.Count
                    If objProgSettingsFolder.Items.Item(i).Subject = EmailSubject Then
                        objEmail = objProgSettingsFolder.Items.Item(i)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ' Any error inside the loop also ends up returning Nothing, just as when no item matches.
        Return objEmail
    End Function
    '7-26-2007
    Private Function CreateMyXml() As Boolean
        'try to create saver xml... //05/17
        Try
            Dim ds As New DataSet
            Dim dt As New DataTable(mTableName)

            ' Every column is typed as String, including strDefaultFor, so Upate's numeric default
            ' is stored as text such as "2".
            dt.Columns.Add("strPath", Type.GetType("System.String"))
            dt.Columns.Add("strName", Type.GetType("System.String"))
            dt.Columns.Add("strFolderID", Type.GetType("System.String"))
            dt.Columns.Add("strStoreID", Type.GetType("System.String"))
            dt.Columns.Add("strDefaultFor", Type.GetType("System.String"))

            ds.Tables.Add(dt)
            ' Writes only the schema of an empty table, which gives Load something it can read
            ' back.
            SaveEmail(ds.Tables(mTableName))
            dt = Nothing
            ds = Nothing
            CreateMyXml = True
        Catch ex As Exception
            Err.Clear()
            CreateMyXml = False
        End Try
    End Function
    '7-26-2007
    Public Function SaveEmail(ByVal dt As DataTable) As Boolean
        Dim objEmail As Outlook.MailItem
        Dim objItems As Outlook.Items

        Dim strMsgBody As String
        Dim sw As System.IO.StringWriter

        Try
            sw = New System.IO.StringWriter
            ' If serialisation fails, the error is shown and the item body is left as it was.
            dt.WriteXml(sw, XmlWriteMode.WriteSchema, False)
            strMsgBody = sw.ToString
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "Error:clsArchiveFolder.SaveEmail - " & g_AppTitle)
            SaveEmail = False
            Exit Function
        End Try

        Try
            ' An existing settings item is reused and its body replaced; a new one is created only
            ' when the lookup finds nothing.
            objEmail = GetEmail("ArchiveFolders")
            If objEmail Is Nothing Then
                objEmail = CType(golApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
                objEmail.Subject = "ArchiveFolders"
                objEmail.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
                ' The new item is saved before the move, and the item returned by Move, not the
                ' original reference, is the one given the body.
                objEmail.Save()
                objEmail.UnRead = False
                objEmail = CType(objEmail.Move(CreateProgSettingsFolder), Outlook.MailItem)
            End If
            ' The whole body is overwritten, so the stored XML always reflects the full table that
            ' was passed in.
            objEmail.Body = strMsgBody
            objEmail.Save()
            SaveEmail = True
        Catch ex As Exception
            MsgBox("Error: " & Err.Description, MsgBoxStyle.Critical, "Error:clsArchiveFolder.SaveEmail - " & g_AppTitle)
            SaveEmail = False
        End Try

        objEmail = Nothing
    End Function

    '7-26-2007
    Private Function CreateENAppDataPath() As String
        Dim strEnhancedPath As String = ""
        Dim strAppDataPath As String = ""
        Try
            ' The trailing-slash check below makes sure exactly one separator sits between the
            ' base folder and the settings subfolder; the function returns "" if anything fails.
            strEnhancedPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & ""
            If strEnhancedPath.EndsWith("\") Then
                strEnhancedPath = strEnhancedPath & "Veldebex Settings\" & g_AppTitle
            Else
                strEnhancedPath = strEnhancedPath & "\" & "Veldebex Settings\" & g_AppTitle
            End If
            If Not IO.Directory.Exists(strEnhancedPath) Then
                IO.Directory.CreateDirectory(strEnhancedPath)
            End If
            strAppDataPath = strEnhancedPath
        Catch ex As Exception
            Err.Clear()
            strAppDataPath = ""
        End Try
        Return strAppDataPath
    End Function
    '7-26-2007
    Public Sub Add()
        ' All four key strings are cleared, so Upate exits early until the caller sets Path, Name,
        ' FolderID and StoreID again.
        mMode = "ADD"
        mPath = ""
        mName = ""
        mFolderID = ""
        mStoreID = ""
        mDefaultFor = 0
    End Sub
    '7-26-2007
    Public Function Upate() As Boolean
        ' An early exit leaves the Boolean result at its default of False, and nothing is changed
        ' or saved.
        If mPath = "" Or _
             mName = "" Or _
             mStoreID = "" Or _
             mFolderID = "" Then Exit Function

        Dim row As DataRow
        Dim rows() As DataRow
        Try

            ' Rows are keyed by the FolderID and StoreID pair; for example, "A1" and "S1" give the
            ' filter "strFolderID = 'A1' AND strStoreID='S1'", and only the first match is
            ' removed.
            rows = mDataSet.Tables(mTableName).Select("strFolderID = '" & mFolderID & "' AND strStoreID='" & mStoreID & "'")
            If rows.Length.Equals(0) = False Then

                ' Delete only marks the row; the AcceptChanges calls further down remove it from
                ' the table.
                rows(rows.GetLowerBound(0)).Delete()

            End If

            ' A default number is held by one row at a time: with mDefaultFor = 2, the first row
            ' whose strDefaultFor is "2" is reset to "0" before the new row claims it.
            If mDefaultFor <> 0 Then
                rows = Nothing
                rows = mDataSet.Tables(mTableName).Select("strDefaultFor = '" & mDefaultFor.ToString & "'")
                If rows.Length.Equals(0) = False Then
                    row = rows(rows.GetLowerBound(0))
                    row.Item("strDefaultFor") = "0"
                    mDataSet.AcceptChanges()
                End If
            End If

            row = mDataSet.Tables(mTableName).NewRow
            row.Item("strPath") = mPath
            row.Item("strName") = mName
            row.Item("strFolderID") = mFolderID
            row.Item("strStoreID") = mStoreID
            row.Item("strDefaultFor") = mDefaultFor
            mDataSet.Tables(mTableName).Rows.Add(row)
            ' Commits the deletion, the reset default and the new row together, so the XML that
            ' gets saved contains no pending row states.
            mDataSet.AcceptChanges()

            ' Writes the entire table, not just the changed row, back into the mail item body.
            Save()

            Return True

        Catch ex As Exception
            MsgBox("Error occurred while saving suggestions." & vbCrLf & "Error: " & ex.Message, MsgBoxStyle.Information, "clsArchiveFolder.Update - " & g_AppTitle)
            Err.Clear()
            Return False
        Finally
            'set to nothing
            row = Nothing
            rows = Nothing
        End Try


    End Function

    '7-26-2007
    Public Function Delete(ByVal strFolderID As String, ByVal strStoreID As String) As Boolean
        ' Empty arguments return the default False without touching the table.
        If strStoreID = "" Or _
            strFolderID = "" Then Exit Function

        Dim rows() As DataRow
        Try
            rows = mDataSet.Tables(mTableName).Select("strFolderID = '" & strFolderID & "' AND strStoreID='" & strStoreID & "'")
            If rows.Length.Equals(0) = False Then
                rows(rows.GetLowerBound(0)).Delete()
            End If
            ' This changes only the in-memory table; the mail item is rewritten only when Upate or
            ' SaveEmail runs next.
            mDataSet.AcceptChanges()
            Return True

        Catch ex As Exception
            MsgBox("Error occurred while deletings." & vbCrLf & "Error: " & ex.Message, MsgBoxStyle.Information, "clsArchiveFolder.Delete - " & g_AppTitle)
            Err.Clear()
            Return False
        Finally
            rows = Nothing
        End Try

    End Function
    '7-26-2007
    Public Property Mode() As String
        Get
            Return mMode
        End Get
        Set(ByVal Value As String)
            mMode = Value
        End Set
    End Property
    '7-26-2007
    Public Property Path() As String
        Get
            Return mPath
        End Get
        Set(ByVal Value As String)
            mPath = Value
        End Set
    End Property
    '7-26-2007
    Public Property Name() As String
        Get
            Return mName
        End Get
        Set(ByVal Value As String)
            mName = Value
        End Set
    End Property
    '7-26-2007
    Public Property FolderID() As String
        Get
            Return mFolderID
        End Get
        Set(ByVal Value As String)
            mFolderID = Value
        End Set
    End Property
    '7-26-2007
    Public Property StoreID() As String
        Get
            Return mStoreID
        End Get
        Set(ByVal Value As String)
            mStoreID = Value
        End Set
    End Property
    '7-26-2007
    Public Property DefaultFolderFor() As Integer
        Get
            Return mDefaultFor
        End Get
        Set(ByVal Value As Integer)
            mDefaultFor = Value
        End Set
    End Property
    '7-26-2007
    Public ReadOnly Property DataTable() As DataTable
        Get
            ' Gives callers the live table, so edits made through it appear in the next save.
            Return mDataSet.Tables(mTableName)
        End Get
    End Property
    '7-26-2007
    Private Function Save() As Boolean
        Try
            ' Any exception becomes False, so callers only ever see a Boolean from this path.
            Save = SaveEmail(mDataSet.Tables(mTableName))
        Catch ex As Exception
            Err.Clear()
            Save = False
        End Try
    End Function
    '7-26-2007
    Public Sub DeleteAll()
        ' Because SaveEmail reuses the item it finds, this overwrites the stored body with an
        ' empty table, and Load then re-reads it into a fresh DataSet.
        CreateMyXml()
        Load()
    End Sub

End Class
