' Stores suggestions for each email address in a DataSet table. The table is saved as XML in the
' body of a mail with the subject "Suggestions" in the program settings folder. Load reads that
' mail, or first creates an empty table carrying its schema. To write, callers call Add, set the
' properties, then call Upate. Upate removes a matching row, trims the address's older rows, adds
' the new row and rewrites the whole mail. Find and FindAll_GetItemAt copy a stored row back into
' the same fields, so those fields are shared between lookup and update.
Option Compare Text

Imports Microsoft.Office.Interop.Outlook
Imports System.IO


Public Class clsSuggest
    Private strXMLFileFullPath As String = ""
    ''' <summary>
    ''' Stays Nothing until Load runs, and the other data members dereference it, so Load must come
    ''' first.
    ''' </summary>
    Private mDataSet As DataSet

    Private mTableName As String = "tblSuggestions"
    Private mMode As String
    Private mEmailAddress As String
    Private mCategories As String
    Private mFolderType As String
    Private mFolderID As String
    Private mStoreID As String
    Private dtmLastUsed As Date
    ''' <summary>
    ''' Holds the rows from the last FindAll, read by FindAll_GetCount and FindAll_GetItemAt until
    ''' FindAll_Reset clears it.
    ''' </summary>
    Private mdrFindAllFiltered() As DataRow

    Public Sub Load()
        Dim mail As MailItem = Nothing
        Dim strXML As String = ""

        Try
            ' Once the DataSet exists, later calls to Load do not re-read the mail.
            If mDataSet Is Nothing Then

                'Create a dataset
                mDataSet = New DataSet


                    mail = GetEmail("Suggestions")

                    ' On first use there is no settings mail, so an empty table is written and the
                    ' lookup is repeated.
                    If mail Is Nothing Then
                        'Create a xml file
                        If CreateMyXml() = True Then
                            mail = GetEmail("Suggestions")
                        End If
                    End If

                    'Load this email into the data set
                    strXML = Replace(mail.Body.ToString(), Chr(160), "")

                    ' Non-breaking space characters (Chr(160)) are stripped from the body before
                    ' it is parsed as XML.
                    Dim stream As New StringReader(strXML)
                    ' ReadSchema takes the column types from the schema that SaveEmail writes, so
                    ' dtmLastUsed comes back as a DateTime and sorts as a date.
                    mDataSet.ReadXml(stream, XmlReadMode.ReadSchema)

            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "clsSuggest.Initialize - " & g_AppTitle)
            Err.Clear()
        End Try


  End Sub

    ''' <summary>
    ''' Items are indexed from 1, and the subject match ignores case under Option Compare Text.
    ''' Returns Nothing if the folder is missing, nothing matches, or any error occurs.
    ''' </summary>
    Private Function GetEmail(EmailSubject As String) As MailItem
        'This function returns the first email with the given subject in the program settings folder.


        Dim objProgSettingFolder As MAPIFolder
        Dim objEmail As MailItem
        Dim i As Integer


        objEmail = Nothing
        objProgSettingFolder = Nothing

        Try

            objProgSettingFolder = CreateProgSettingsFolder()

            If Not objProgSettingFolder Is Nothing Then
                For i = 1 To objProgSettingFolder.Items.Count
                    If objProgSettingFolder.Items(i).Subject = EmailSubject Then
                        objEmail = objProgSettingFolder.Items(i)
                        Exit For

                    End If
                Next
            End If
        Catch ex As Exception

        End Try


        Return objEmail

    End Function

    ''' <summary>
    ''' The column names defined here must match the strings used in every Select filter and row
    ''' access in this class.
    ''' </summary>
    Private Function CreateMyXml() As Boolean

        Try
            'Create the suggestions table and save it
            Dim ds As New DataSet
            Dim dtTable As New DataTable(mTableName)

            dtTable.Columns.Add("strEmailAddress", System.Type.GetType("System.String"))
            dtTable.Columns.Add("strCategories", System.Type.GetType("System.String"))
            dtTable.Columns.Add("strFolderType", System.Type.GetType("System.String"))
            dtTable.Columns.Add("strFolderID", System.Type.GetType("System.String"))
            dtTable.Columns.Add("strStoreID", System.Type.GetType("System.String"))
            dtTable.Columns.Add("dtmLastUsed", System.Type.GetType("System.DateTime"))
            ds.Tables.Add(dtTable)

            SaveEmail(ds.Tables(mTableName))

            dtTable = Nothing
            ds = Nothing
            

            Return True

        Catch ex As Exception
            Err.Clear()
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Serialises the table first, then finds or creates the settings mail and replaces its whole
    ''' body with the XML. Returns False after showing an error.
    ''' </summary>
    Private Function SaveEmail(dt As System.Data.DataTable) As Boolean
        Dim strXML As String

        Try
            Dim stwrtr As New StringWriter()
            ' WriteSchema is needed for Load's ReadSchema. If serialization fails, the error is
            ' shown and the mail body is left as it was.
            dt.WriteXml(stwrtr, XmlWriteMode.WriteSchema, False)
            strXML = stwrtr.ToString()

        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "Error:clsSuggest.SaveEmail - " & g_AppTitle)
            SaveEmail = False
            Exit Function
        End Try

        'Save this to a e-mail
        Dim mail As MailItem

        Try
            'Get the email


            mail = GetEmail("Suggestions")

            If mail Is Nothing Then
                ' A new mail is created in the default location, set to plain text, saved, and
                ' then moved. Move returns the moved item, and that item is the one whose body is
                ' set below.
                mail = DirectCast(golApp.CreateItem(OlItemType.olMailItem), MailItem)
                mail.Subject = "Suggestions"
                mail.BodyFormat = OlBodyFormat.olFormatPlain
                mail.Save()
                mail.UnRead = False

                mail = DirectCast(mail.Move(CreateProgSettingsFolder()), MailItem)

            End If


            mail.Body = strXML
            mail.Save()


            SaveEmail = True
        Catch ex As Exception
            MsgBox("Error: " & Err.Description, MsgBoxStyle.Critical, "Error:clsSuggest.SaveEmail - " & g_AppTitle)
            SaveEmail = False
        End Try

        mail = Nothing

    End Function

    ''' <summary>
    ''' Builds the application data path plus a settings subfolder and g_AppTitle, creating the
    ''' directory if needed. Returns "" on any failure.
    ''' </summary>
    Private Function CreateENAppDataPath() As String
        Dim strENDataPath As String = ""
        Dim strPath As String = ""

        Try

            strPath = String.Concat(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "")
            If strPath.EndsWith("\") Then
                strPath = strPath & "Veldebex Settings\" & g_AppTitle
            Else
                strPath = strPath & "\Veldebex Settings\" & g_AppTitle
            End If

            If System.IO.Directory.Exists(strPath) = False Then System.IO.Directory.CreateDirectory(strPath)

            strENDataPath = strPath


        Catch ex As Exception
            Err.Clear()
            strENDataPath = ""
        End Try
        Return strENDataPath
    End Function

    ''' <summary>
    ''' Starts a new entry: sets the mode to ADD, clears every field, and stamps LastUsed with the
    ''' current time before the caller fills in values.
    ''' </summary>
    Public Sub Add()
		mMode = "ADD"

		mEmailAddress = ""
		mCategories = ""
		mFolderType = ""
		mFolderID = ""
		mStoreID = ""
		dtmLastUsed = Now

	End Sub

    Public Function Upate() As Boolean
        Dim drRow As DataRow
        Dim drRows() As DataRow
        Dim i As Integer

        ' Both address and categories are required. Otherwise nothing is saved and the function
        ' returns the default False.
        If mEmailAddress = "" Or mCategories = "" Then
            'Do nothing
        Else
            Try

                With mDataSet.Tables(mTableName)

                    'Delete the record if it exist.
                    drRows = .Select("strEmailAddress = '" & Replace(mEmailAddress, "'", "''") & "' AND strCategories = '" & Replace(mCategories, "'", "''") & "' AND strFolderType = '" & Replace(mFolderType, "'", "''") & "' AND strFolderID ='" & Replace(mFolderID, "'", "''") & "' AND strStoreID ='" & Replace(mStoreID, "'", "''") & "'")
                    ' Every single quote in the values is doubled for the filter expression. Only
                    ' the first exact match is deleted, and the same values are re-added below
                    ' with the new timestamp.
                    If drRows.Length > 0 Then drRows(drRows.GetLowerBound(0)).Delete()

                    'Keep only the most recent records for this address
                    drRows = mDataSet.Tables(mTableName).Select("strEmailAddress = '" & Replace(mEmailAddress, "'", "''") & "'", "dtmLastUsed DESC")

                    ' Select skips rows already deleted. With 10 rows, indexes 7 to 9 are removed,
                    ' leaving 7, and the new row makes 8. With exactly 8 rows, index 7 goes.
                    If drRows.Length >= 8 Then
                        For i = 7 To drRows.Length - 1
                            drRows(i).Delete()
                        Next
                    End If


                    drRow = mDataSet.Tables(mTableName).NewRow()

                    drRow("strEmailAddress") = mEmailAddress
                    drRow("strCategories") = mCategories
                    drRow("strFolderType") = mFolderType
                    drRow("strFolderID") = mFolderID
                    drRow("strStoreID") = mStoreID
                    drRow("dtmLastUsed") = dtmLastUsed


                    mDataSet.Tables(mTableName).Rows.Add(drRow)
                    ' Commits the deletions so the removed rows are gone from the table before it
                    ' is serialised.
                    mDataSet.AcceptChanges()

                    'then Save.
                    Save()


                    Return True
                End With
            Catch ex As Exception
                MsgBox("Error occurred while saving suggestions." & vbCrLf & "Error: " & ex.Message, MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "clsSuggest.Update - " & g_AppTitle)
                Err.Clear()
                Return False
            Finally
                drRow = Nothing
                drRows = Nothing
            End Try
        End If


    End Function

    Public Property Mode() As String
        Get
            Return mMode
        End Get
        Set(ByVal value As String)
            mMode = value
        End Set
    End Property

    Public Property EmailAddress() As String
        Get
            Return mEmailAddress
        End Get
        Set(ByVal value As String)
            mEmailAddress = value
        End Set
    End Property

    Public Property Categories() As String
        Get
            Return mCategories
        End Get
        Set(ByVal value As String)
            mCategories = value
        End Set
    End Property

    Public Property FolderType() As String
        Get
            Return mFolderType
        End Get
        Set(ByVal value As String)
            mFolderType = value
        End Set
    End Property

    Public Property FolderID() As String
        Get
            Return mFolderID
        End Get
        Set(ByVal value As String)
            mFolderID = value
        End Set
    End Property

    Public Property StoreID() As String
        Get
            Return mStoreID
        End Get
        Set(ByVal value As String)
            mStoreID = value
        End Set
    End Property
    Public Property LastUsed() As Date
        Get
            Return dtmLastUsed
        End Get
        Set(ByVal value As Date)
            dtmLastUsed = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the live table, so edits made through it are not persisted until an Upate call
    ''' saves.
    ''' </summary>
    Public ReadOnly Property DataTable() As DataTable
        Get
            Return mDataSet.Tables(mTableName)
        End Get
    End Property

    Private Function Save() As Boolean

        'Save the data set to the settings e-mail

        Try

            Return SaveEmail(mDataSet.Tables(mTableName))

        Catch ex As Exception
            Err.Clear()
            Return False
        End Try

    End Function

    Public Function Find(ByVal strEMailAddress As String) As Boolean
        Dim drFiltered() As DataRow
        Dim l As Long

        Try

            ' Single quotes are doubled so an address containing an apostrophe does not break the
            ' filter.
            drFiltered = mDataSet.Tables(mTableName).Select("strEmailAddress = '" & Replace(strEMailAddress, "'", "''") & "'", "dtmLastUsed DESC")

            If drFiltered.Length.Equals(0) = False Then
                'Found it, copy the result to the variables
                mMode = "EDIT"
                ' The lower bound is 0, so the newest row for the address is the one copied.
                l = drFiltered.GetLowerBound(0)
                mEmailAddress = drFiltered(l)("strEmailAddress")
                mCategories = drFiltered(l)("strCategories")
                mFolderType = drFiltered(l)("strFolderType")
                mFolderID = drFiltered(l)("strFolderID")
                mStoreID = drFiltered(l)("strStoreID")
                dtmLastUsed = drFiltered(l)("dtmLastUsed")

                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Err.Clear()
        Finally
            drFiltered = Nothing
        End Try


    End Function

	Public Function FindAll(ByVal strEMailAddress As String) As Integer
		' Starts from an empty array, so a Select that throws leaves a count of 0 rather than the
		' previous result.
		ReDim mdrFindAllFiltered(-1)

		Try
            mdrFindAllFiltered = mDataSet.Tables(mTableName).Select("strEmailAddress = '" & Replace(strEMailAddress, "'", "''") & "'", "dtmLastUsed DESC")

			If mdrFindAllFiltered.Length.Equals(0) = False Then
				'Found it, return the number of matches
				Return mdrFindAllFiltered.Length
			Else
				Return 0
			End If
		Catch ex As Exception
			Err.Clear()
		End Try


    End Function

	''' <summary>
	''' Returns 0 after FindAll_Reset, because the array is then Nothing.
	''' </summary>
	Public Function FindAll_GetCount() As Integer

		If mdrFindAllFiltered Is Nothing Then
			Return 0
		Else
			Return mdrFindAllFiltered.Length
		End If

    End Function

	Public Sub FindAll_Reset()
		mdrFindAllFiltered = Nothing
    End Sub

	Public Function FindAll_GetItemAt(ByVal intRow As Integer) As Boolean
        If mdrFindAllFiltered Is Nothing Then
            Return False
        End If

		' Indexes are zero-based with 0 as the newest row. If FindAll returned 3, only 0 to 2 are
		' accepted.
		If intRow < 0 Or intRow >= mdrFindAllFiltered.Length Then Return False

        'Found it, copy the result to the variables
        mMode = "EDIT"
        mEmailAddress = mdrFindAllFiltered(intRow)("strEmailAddress")
        mCategories = mdrFindAllFiltered(intRow)("strCategories")
        mFolderType = mdrFindAllFiltered(intRow)("strFolderType")
        mFolderID = mdrFindAllFiltered(intRow)("strFolderID")
		mStoreID = mdrFindAllFiltered(intRow)("strStoreID")
        mStoreID = mdrFindAllFiltered(intRow)("strStoreID")
        dtmLastUsed = mdrFindAllFiltered(intRow)("dtmLastUsed")


        Return True


    End Function

End Class
