Option Compare Text
Option Explicit On

Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Tagging and filing of mail items, the suggestion and tag records kept for them, and the
''' user properties that carry send-time actions ("ETSendnTag") and the original of a reply
''' ("ETFileOriginalReplies") as "NAME:=value;" lists.
''' </summary>
Module basEmailTags

    ''' <summary>
    ''' Longest Categories text Outlook keeps on an item.
    ''' </summary>
    Private Const MAX_CATEGORIES_LENGTH As Integer = 255

    ''' <summary>
    ''' Sets the item's categories to the comma list and saves it, then moves it into objFolder
    ''' unless that is Nothing (tag only). blnUpdateTags also records the tags as used now; the
    ''' send-time paths pass False because their dialog recorded them already.
    ''' </summary>
    Public Sub TagAndFile(ByVal strTags As String, ByVal objMail As Outlook.MailItem, ByVal blnUpdateTags As Boolean, ByVal objFolder As Outlook.Folder)

        objMail.Categories = strTags
        objMail.Save()

        If blnUpdateTags Then TagsUpdate(strTags, Now)

        If Not objFolder Is Nothing Then objMail.Move(objFolder)

    End Sub

    ''' <summary>
    ''' Fills the newest suggestion for the item's sender (received mail) or first recipient
    ''' (other mail): tags, folder type, whether one was found, folder EntryID and StoreID. Every
    ''' output is assigned; with no suggestion they are empty and blnFound is False.
    ''' </summary>
    Public Sub OneClickRefresh(ByVal objMail As Outlook.MailItem, ByRef strCategories As String, ByRef strFolderType As String, ByRef blnFound As Boolean, ByRef strFolderID As String, ByRef strStoreID As String)

        strCategories = ""
        strFolderType = ""
        blnFound = False
        strFolderID = ""
        strStoreID = ""

        Try
            If g_clsSuggestions.Find(SuggestionKey(objMail)) Then
                strCategories = g_clsSuggestions.Categories
                strFolderType = g_clsSuggestions.FolderType
                blnFound = True
                strFolderID = g_clsSuggestions.FolderID
                strStoreID = g_clsSuggestions.StoreID
            End If
        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Records the tags and folder chosen for the item under its sender (received mail) or first
    ''' recipient (other mail). clsSuggest.Upate skips an empty address or empty tags.
    ''' </summary>
    Public Sub SuggestionUpdate(ByVal strCategories As String, ByVal strFolderType As String, ByVal strFolderID As String, ByVal strStoreID As String, ByVal objMail As Outlook.MailItem)

        With g_clsSuggestions
            .Add()
            .EmailAddress = SuggestionKey(objMail)
            .Categories = strCategories & ""
            .FolderType = strFolderType & ""
            .FolderID = strFolderID & ""
            .StoreID = strStoreID & ""
            .Upate()
        End With

    End Sub

    Private Function SuggestionKey(ByVal objItem As Object) As String
        If IsReceivedMail(objItem) Then
            Return SenderEmail(objItem, True)
        Else
            Return GetFirstRecipient(objItem)
        End If
    End Function

    ''' <summary>
    ''' Saves each tag of the comma list in the tag list with its last-used date. The date
    ''' #1/1/1440# stands for "now".
    ''' </summary>
    Public Sub TagsUpdate(ByVal strTags As String, ByVal dtmLastUsed As Date)
        Dim strTag As String

        If dtmLastUsed = #1/1/1440# Then dtmLastUsed = Now

        For Each strTag In Split(strTags & "", ",")
            If Not strTag.Trim = "" Then
                g_clsTags.Tag = strTag.Trim
                g_clsTags.LastUsed = dtmLastUsed
                g_clsTags.Upate()
            End If
        Next

    End Sub

    ''' <summary>
    ''' True, after telling the user, when the item's categories are already longer than Outlook
    ''' keeps; the caller then stops.
    ''' </summary>
    Public Function MoreThanMaxCategories(ByVal objItem As Object) As Boolean

        Try
            If Len(objItem.Categories & "") > MAX_CATEGORIES_LENGTH Then
                MsgBox("The categories of this email are longer than the " & MAX_CATEGORIES_LENGTH & " characters Outlook can hold." & vbNewLine & _
                       "Please remove some of them before tagging it.", MsgBoxStyle.Information, "Too many categories - " & g_AppTitle)
                Return True
            End If
        Catch ex As Exception
            Err.Clear()
        End Try

        Return False

    End Function

    ''' <summary>
    ''' A sent item whose sender is not the current user. Unsent items and any error give False.
    ''' </summary>
    Public Function IsReceivedMail(ByVal objItem As Object) As Boolean

        Try
            If objItem.Sent = False Then Return False

            Return Not SenderEmail(objItem, True) = golApp.GetNamespace("MAPI").CurrentUser.Address & ""
        Catch ex As Exception
            Err.Clear()
        End Try

        Return False

    End Function

    ''' <summary>
    ''' A sent item that the current user sent.
    ''' </summary>
    Public Function IsSentEmail(ByVal objItem As Object) As Boolean

        Try
            Return objItem.Sent AndAlso Not IsReceivedMail(objItem)
        Catch ex As Exception
            Err.Clear()
        End Try

        Return False

    End Function

    ''' <summary>
    ''' The sender's address, or "" when there is none. Every caller passes True as blnX; its
    ''' meaning is not shown by the code, so it changes nothing.
    ''' </summary>
    Public Function SenderEmail(ByVal objItem As Object, ByVal blnX As Boolean) As String

        Try
            Return objItem.SenderEmailAddress & ""
        Catch ex As Exception
            Err.Clear()
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' The address of the first recipient, or "" when there is none.
    ''' </summary>
    Public Function GetFirstRecipient(ByVal objItem As Object) As String

        Try
            If objItem.Recipients.Count > 0 Then Return objItem.Recipients.Item(1).Address & ""
        Catch ex As Exception
            Err.Clear()
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' The text of the named user property, or "" when the item has none.
    ''' </summary>
    Public Function GetUserProperty(ByVal objMail As Outlook.MailItem, ByVal strName As String) As String
        Dim objProp As Outlook.UserProperty

        Try
            objProp = objMail.UserProperties.Find(strName)
            If Not objProp Is Nothing Then Return objProp.Value & ""
        Catch ex As Exception
            Err.Clear()
        End Try

        Return ""

    End Function

    ''' <summary>
    ''' Writes a text user property, adding it first when missing (blnAddToFolderFields as for
    ''' UserProperties.Add). The item is not saved here.
    ''' </summary>
    Public Sub SetUserProperty(ByVal objMail As Outlook.MailItem, ByVal strName As String, ByVal strValue As String, ByVal blnAddToFolderFields As Boolean)
        Dim objProp As Outlook.UserProperty

        objProp = objMail.UserProperties.Find(strName)
        If objProp Is Nothing Then objProp = objMail.UserProperties.Add(strName, Outlook.OlUserPropertyType.olText, blnAddToFolderFields)
        objProp.Value = strValue

    End Sub

    ''' <summary>
    ''' Writes the send-time actions onto an item about to be sent, replacing any earlier value.
    ''' The callers save the item themselves.
    ''' </summary>
    Public Sub SetSendingUserProperty(ByVal objMail As Outlook.MailItem, ByVal strName As String, ByVal strValue As String, ByVal blnAddToFolderFields As Boolean)
        SetUserProperty(objMail, strName, strValue, blnAddToFolderFields)
    End Sub

    ''' <summary>
    ''' Removes the named user property if present, and saves the item when blnSave is True.
    ''' </summary>
    Public Sub DeleteUserProperty(ByVal objMail As Outlook.MailItem, ByVal strName As String, ByVal blnSave As Boolean)
        Dim objProp As Outlook.UserProperty

        objProp = objMail.UserProperties.Find(strName)
        If Not objProp Is Nothing Then objProp.Delete()

        If blnSave Then objMail.Save()

    End Sub

    ''' <summary>
    ''' The value of NAME in a "NAME:=value;NAME2:=value2;" list, or "" when absent. For example
    ''' ParameterGet("O_ID:=1A;O_STORE:=2B", "O_STORE") gives "2B".
    ''' </summary>
    Public Function ParameterGet(ByVal strParams As String, ByVal strName As String) As String
        Dim strPart As String
        Dim intPos As Integer

        For Each strPart In Split(strParams & "", ";")
            intPos = InStr(strPart, ":=")
            If intPos > 0 AndAlso Trim(Left(strPart, intPos - 1)) = strName Then
                Return Mid(strPart, intPos + 2)
            End If
        Next

        Return ""

    End Function

    ''' <summary>
    ''' Reads the "ETSendnTag" actions stored on the item at send time. Returns whether the item
    ''' carries them; every output is assigned. PromptOnSend is True unless stored as False.
    ''' </summary>
    Public Function TagActionsGet(ByVal objItem As Object, ByRef blnCopy As Boolean, ByRef strTags As String, ByRef strFolderID As String, ByRef strStoreID As String, ByRef blnPromptOnSend As Boolean) As Boolean
        Dim strActions As String

        strActions = GetUserProperty(objItem, "ETSendnTag")

        blnCopy = ParameterGet(strActions, "Copy") = "True"
        strTags = ParameterGet(strActions, "Tags")
        strFolderID = ParameterGet(strActions, "Folder")
        strStoreID = ParameterGet(strActions, "Store")
        blnPromptOnSend = Not ParameterGet(strActions, "PromptOnSend") = "False"

        Return Not strActions = ""

    End Function

    ''' <summary>
    ''' Removes the send-time actions, so a copy of the item or a later ItemAdd does not file it
    ''' again.
    ''' </summary>
    Public Sub TagActionsClear(ByVal objItem As Object)
        DeleteUserProperty(objItem, "ETSendnTag", False)
    End Sub

    ''' <summary>
    ''' Copies Outlook's master categories that the tag list lacks into it. blnX is False at the
    ''' only caller, which shows its own messages; it changes nothing.
    ''' </summary>
    Public Sub LoadMasterCategory(ByVal blnX As Boolean)
        Dim olCategories As Outlook.Categories
        Dim strName As String
        Dim drRow As DataRow
        Dim i As Integer

        olCategories = golApp.GetNamespace("MAPI").Categories

        For i = 1 To olCategories.Count
            strName = olCategories.Item(i).Name
            If g_clsTags.DataTable.Select("strTag = '" & strName.Replace("'", "''") & "'").Length = 0 Then
                drRow = g_clsTags.DataTable.NewRow()
                drRow("strTag") = strName
                drRow("dtmLastUsed") = Now
                g_clsTags.DataTable.Rows.Add(drRow)
            End If
        Next

        g_clsTags.DataTable.AcceptChanges()
        g_clsTags.Save()
        UpdateRecentSearchList()

    End Sub

    ''' <summary>
    ''' Adds every tag that Outlook's master category list lacks to it. blnX is False at the only
    ''' caller; it changes nothing.
    ''' </summary>
    Public Sub LoadTagsIntoMasterCategoryList(ByVal blnX As Boolean)
        Dim olCategories As Outlook.Categories

        olCategories = golApp.GetNamespace("MAPI").Categories

        For Each drRow As DataRow In g_clsTags.DataTable.Rows
            Try
                ' Add throws for a category that already exists; that one is left as it is.
                olCategories.Add(drRow("strTag").ToString.Trim, Outlook.OlCategoryColor.olCategoryColorNone)
            Catch ex As Exception
                Err.Clear()
            End Try
        Next

    End Sub

End Module
