' Keeps a list of tags with their last-used times in a DataSet. Its single table is persisted as
' XML in the body of a mail item whose subject is "Tags", inside the program settings folder. Load
' reads that body back, first creating an item holding an empty, schema-only table if none exists.
' Upate and Delete change the table in memory and refresh the recent-search list; Save, which
' Upate also calls, writes the whole table back into the same item. Load must run before any
' member that reads the table.
Option Compare Text
Option Explicit On

Imports Microsoft.Office.Interop
Imports System.IO

Public Class clsTags
#Region "Global Level Variables"
    Private strXMLFileFullPath As String = ""
    Private mDataSet As DataSet
    ''' <summary>
    ''' This is the name of the single table, and every lookup, CreateMyXml and DataTable address it
    ''' by this name.
    ''' </summary>
    Private mTableName As String = "tblTags"
#End Region

#Region "Class Properties"
    ''' <summary>
    ''' Callers set Tag and LastUsed through the properties before calling Upate.
    ''' </summary>
    Private mTag As String
    Private mLastUsed As Date
#End Region

    Public Sub Load()
        Dim lxMailItem As Outlook.MailItem = Nothing
        Dim strXML As String = ""
        Try
            ' A fresh DataSet is created on each call, so reloading drops any in-memory rows that
            ' were not saved.
            mDataSet = New DataSet
            lxMailItem = GetEmail("Tags")
            If lxMailItem Is Nothing Then
                ' On the first run, an empty table with its schema is saved as the "Tags" item and
                ' then fetched again.
                If CreateMyXml() = True Then
                    lxMailItem = GetEmail("Tags")
                End If
            End If
            ' Non-breaking spaces (character 160) are stripped from the body before parsing.
            ' ReadSchema uses the schema that SaveEmail writes to restore the column types.
            strXML = Replace(lxMailItem.Body.ToString, Chr(160), "")
            Dim textReader As New StringReader(strXML)
            mDataSet.ReadXml(textReader, XmlReadMode.ReadSchema)
        Catch ex As Exception
            ' Any failure, including a missing item, is shown to the user and leaves mDataSet with
            ' no tables.
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Information, "clsTag.Initialize - " & g_AppTitle)
            Err.Clear()
        End Try
    End Sub

    Private Function GetEmail(ByVal EmailSubject As String) As Outlook.MailItem
        ' Returns a reference to MailItem with specified subject within the 
        ' Email Tags within Sub-Folder. If not found, returns nothing
        Dim lxMailItem As Outlook.MailItem = Nothing
        Dim myProgSettingsFolder As Outlook.MAPIFolder = Nothing
        Dim intIndex As Integer

        Try
            ' Returns the first item in the settings folder whose Subject equals the given text;
            ' under Option Compare Text the match ignores case. Any error yields Nothing.
            myProgSettingsFolder = CreateProgSettingsFolder()
            If myProgSettingsFolder IsNot Nothing Then
                ' Outlook item collections are indexed from 1.
                For intIndex = 1 To myProgSettingsFolder.Items.Count
                    If myProgSettingsFolder.Items(intIndex).Subject = EmailSubject Then
                        lxMailItem = myProgSettingsFolder.Items(intIndex)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception

        End Try

        Return lxMailItem
    End Function

    Private Function CreateMyXml() As Boolean
        Try
            Dim tempds As DataSet
            Dim wsTable As DataTable
            ' Define the DataSet and the DataTable
            tempds = New DataSet
            ' Builds a schema only, with no rows: strTag as String and dtmLastUsed as DateTime.
            wsTable = New DataTable(mTableName)
            ' Define the Columns
            wsTable.Columns.Add("strTag", Type.GetType("System.String"))
            wsTable.Columns.Add("dtmLastUsed", Type.GetType("System.DateTime"))
            tempds.Tables.Add(wsTable)   ' Add the table to the DataSet
            ' This overwrites the body of an existing "Tags" item, which is why DeleteAll uses it
            ' to clear the stored tags.
            SaveEmail(tempds.Tables(mTableName))
            wsTable = Nothing
            tempds = Nothing
            Return True
        Catch ex As Exception
            Err.Clear()
            Return False
        End Try
    End Function

    Private Function SaveEmail(ByVal dt As DataTable) As Boolean
        'Save table to "Email Tags" folder
        Dim lxMailItem As Outlook.MailItem
        Dim strXML As String
        Try
            Dim sw As New System.IO.StringWriter
            ' WriteSchema embeds the column types so that Load can read the XML with ReadSchema.
            dt.WriteXml(sw, XmlWriteMode.WriteSchema, False)
            strXML = sw.ToString
        Catch ex As Exception
            ' The body is left as it was, so the stored tags stay.
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Critical, "Error:clsTags.SaveEmail - " & g_AppTitle)
            SaveEmail = False
            Exit Function
        End Try
        Try
            '' Lookup for the Unique email by subject
            lxMailItem = GetEmail("Tags")
            If lxMailItem Is Nothing Then
                ' A new plain-text item is saved, marked read and moved into the settings folder.
                ' Move returns the moved item, and that is the one whose body is written below.
                lxMailItem = golApp.CreateItem(Outlook.OlItemType.olMailItem)
                lxMailItem.Subject = "Tags"
                lxMailItem.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
                lxMailItem.Save()
                lxMailItem.UnRead = False
                lxMailItem = DirectCast(lxMailItem.Move(CreateProgSettingsFolder()), Outlook.MailItem)
            End If
            lxMailItem.Body = strXML
            lxMailItem.Save()
            SaveEmail = True
        Catch ex As Exception
            MsgBox("Error: " & Err.Description(), MsgBoxStyle.Critical, "Error:clsTags.SaveEmail - " & g_AppTitle)
            SaveEmail = False
        End Try
        lxMailItem = Nothing
    End Function

    Private Function CreateENAppDataPath() As String
        Dim strPath As String = ""
        Dim strAppDataPath As String = ""
        Try
            strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & ""
            ' Adds a separating backslash only when the application-data path lacks one. The
            ' result is created if it is absent, and an empty string is returned on any error.
            If strPath.EndsWith("\") Then
                strPath = strPath & "Veldebex Settings\" & g_AppTitle
            Else
                strPath = strPath & "\Veldebex Settings\" & g_AppTitle
            End If
            If Not System.IO.Directory.Exists(strPath) Then
                'Not exists
                ' Create a new directory.
                System.IO.Directory.CreateDirectory(strPath)
            End If
            strAppDataPath = strPath
        Catch ex As Exception
            Err.Clear()
            strAppDataPath = ""
        End Try
        Return strAppDataPath
    End Function

    Public Function Upate() As Boolean
        Dim myRow As DataRow
        Dim myFoundRows As DataRow()
        ' With no tag set, the function returns False and nothing changes.
        If mTag = "" Then
            Exit Function
        End If
        Try
            ' Single quotes are doubled for the Select filter, so O'Neil becomes 'O''Neil'.
            myFoundRows = mDataSet.Tables(mTableName).Select("strTag = '" & mTag.Replace("'", "''") & "'")
            If Not myFoundRows.Length.Equals(0) Then
                ' Deleting the first matching row and adding a new one, instead of editing it in
                ' place, places the tag after all other rows with the new time.
                myFoundRows(myFoundRows.GetLowerBound(0)).Delete()
            End If
            myRow = mDataSet.Tables(mTableName).NewRow()
            myRow("strTag") = mTag
            myRow("dtmLastUsed") = mLastUsed
            mDataSet.Tables(mTableName).Rows.Add(myRow)
            ' AcceptChanges removes the deleted row for good before the table is written out.
            mDataSet.AcceptChanges()
            Save()
            Call UpdateRecentSearchList()
            ' When UpdateMasterCategoryGet returns True, the tag is also added as an Outlook
            ' category with no color; a failure in Add is ignored.
            If UpdateMasterCategoryGet() = True Then
                With golApp.GetNamespace("MAPI").Categories
                    Try
                        .Add(mTag, Outlook.OlCategoryColor.olCategoryColorNone)
                    Catch ex As Exception
                        Err.Clear()
                    End Try
                End With
            End If
            Return True
        Catch ex As Exception
            MsgBox("Error occurred while saving Tags." & vbCrLf & "Error: " & ex.Message, MsgBoxStyle.Information, "clsTags.Update - " & g_AppTitle)
            Err.Clear()
            Return False
        Finally
            myRow = Nothing
            myFoundRows = Nothing
        End Try
    End Function

    Public Function Delete(ByVal strTag As String) As Boolean
        Dim myFoundRows As DataRow()
        ' An empty tag returns False.
        If strTag = "" Then
            Exit Function
        End If
        Try
            myFoundRows = mDataSet.Tables(mTableName).Select("strTag = '" & strTag.Replace("'", "''") & "'")
            If Not myFoundRows.Length.Equals(0) Then
                myFoundRows(myFoundRows.GetLowerBound(0)).Delete()
            End If
            ' The row is removed from memory only; this method does not write the mail item.
            mDataSet.AcceptChanges()
            Call UpdateRecentSearchList()
            Return True
        Catch ex As Exception
            MsgBox("Error occurred while deletings." & vbCrLf & "Error: " & ex.Message, MsgBoxStyle.Information, "clsTag.Delete - " & g_AppTitle)
            Err.Clear()
            Return False
        Finally
            myFoundRows = Nothing
        End Try
    End Function

    Public Property Tag() As String
        Get
            Return mTag
        End Get
        Set(ByVal Value As String)
            mTag = Value
        End Set
    End Property

    Public Property LastUsed() As Date
        Get
            Return mLastUsed
        End Get
        Set(ByVal Value As Date)
            mLastUsed = Value
        End Set
    End Property

    Public ReadOnly Property DataTable() As DataTable
        Get
            ' Returns Nothing when Load failed before reading the XML.
            Return mDataSet.Tables(mTableName)
        End Get
    End Property

    Public Function Save() As Boolean
        Try
            ' Any exception becomes False, in addition to SaveEmail's own False results.
            Return SaveEmail(mDataSet.Tables(mTableName))
        Catch ex As Exception
            Err.Clear()
            Return False
        End Try
    End Function

    Public Sub DeleteAll()
        ' Resets the stored body to an empty table, reloads it into mDataSet, and then refreshes
        ' the recent-search list.
        CreateMyXml()
        Load()
        UpdateRecentSearchList()
    End Sub
End Class
