' Persists user option flags and a data file version number as text values in the per-user Visual
' Basic settings store through GetSetting and SaveSetting, all under one application name and one
' section. Each option has a Set routine that writes the literal text True or False and a Get
' routine that reads the same key back and turns it into a Boolean, so each pair must keep using
' identical key names. Read and write failures are caught inside each routine and never reach
' callers. Option Compare Text makes the getters' text comparisons ignore case, so a stored false
' reads the same as False.
Option Compare Text

Module basRegistryKeysEN

    Function AutoSuggestGet() As Boolean
        Dim strReturn As String
        strReturn = ""
        Try
            ' The empty default means an unset key compares unequal to False, so a first run with
            ' nothing stored yields True; any stored text other than False, in any case, also
            ' yields True, for example yes gives True while false gives False.
            strReturn = GetSetting("zenrono", "0x541932171", "AutoSuggest", "")
            If strReturn <> "False" Then
                AutoSuggestGet = True
            Else
                AutoSuggestGet = False
            End If
        Catch ex As Exception
            ' A failed read falls back to the same on-by-default answer as an unset key.
            AutoSuggestGet = True
        End Try
    End Function
    Sub AutoSuggestSet(boolChecked As Boolean)

        Try
            ' IIf yields the literal text True or False, which matches the exact words the getters
            ' compare against.
            Dim strSetting As String = IIf(boolChecked, "True", "False")
            SaveSetting("zenrono", "0x541932171", "AutoSuggest", strSetting)
        Catch ex As Exception
            ' Write failures are discarded, so the stored value stays as it was and the caller is
            ' not told.
            Err.Clear()
            Return
        End Try

    End Sub
    Sub MarkReadSet(boolChecked As Boolean)
        Try
            Dim strSetting As String = IIf(boolChecked, "True", "False")
            SaveSetting("zenrono", "0x541932171", "MarkRead", strSetting)
        Catch ex As Exception
            Err.Clear()
            Return
        End Try

    End Sub
    Function MarkReadGet() As Boolean
        Dim strReturn As String
        strReturn = ""
        Try
            strReturn = GetSetting("zenrono", "0x541932171", "MarkRead", "")
            If strReturn <> "False" Then
                MarkReadGet = True
            Else
                MarkReadGet = False
            End If
        Catch ex As Exception
            MarkReadGet = True
        End Try
    End Function
    Sub ShowRemindersSet(boolChecked As Boolean)
        Try
            Dim strSetting As String = IIf(boolChecked, "True", "False")
            ' This shares the HideReminders key with ShowRemindersGet; the two stay consistent
            ' only while both use the same key name.
            SaveSetting("zenrono", "0x541932171", "HideReminders", strSetting)
        Catch ex As Exception
            Err.Clear()
            Return
        End Try

    End Sub
    Function ShowRemindersGet() As Boolean
        Dim strReturn As String
        strReturn = ""
        Try
            strReturn = GetSetting("zenrono", "0x541932171", "HideReminders", "")
            If strReturn <> "False" Then
                ShowRemindersGet = True
            Else
                ShowRemindersGet = False
            End If
        Catch ex As Exception
            ShowRemindersGet = True
        End Try
    End Function
    Function FileOriginalRepliesGet() As Boolean
        Dim strReturn As String
        strReturn = ""
        Try
            ' Unlike most getters here the default is False, so an unset key yields False, while a
            ' failed read still yields True.
            strReturn = GetSetting("zenrono", "0x541932171", "AutoFileOrgOnReplies", "False")
            If strReturn <> "False" Then
                FileOriginalRepliesGet = True
            Else
                FileOriginalRepliesGet = False
            End If
        Catch ex As Exception
            FileOriginalRepliesGet = True
        End Try
    End Function
    Sub FileOriginalRepliesSet(boolChecked As Boolean)
        Try
            Dim strSetting As String = IIf(boolChecked, "True", "False")
            SaveSetting("zenrono", "0x541932171", "AutoFileOrgOnReplies", strSetting)
        Catch ex As Exception
            Err.Clear()
            Return
        End Try

    End Sub
    Function UpdateMasterCategoryGet() As Boolean
        Dim strReturn As String
        strReturn = ""
        Try
            strReturn = GetSetting("zenrono", "0x541932171", "UpdateMasterCategoryList", "False")
            ' Only the text True, in any case, turns this option on; an unset key, any other text
            ' or a failed read all yield False.
            If strReturn = "True" Then
                UpdateMasterCategoryGet = True
            Else
                UpdateMasterCategoryGet = False
            End If
        Catch ex As Exception
            UpdateMasterCategoryGet = False
        End Try
    End Function
    Sub UpdateMasterCategorySet(boolChecked As Boolean)
        Try
            Dim strSetting As String = IIf(boolChecked, "True", "False")
            SaveSetting("zenrono", "0x541932171", "UpdateMasterCategoryList", strSetting)
        Catch ex As Exception
            Err.Clear()
            Return
        End Try

    End Sub
    Function SendPromptGet() As Boolean
        Dim strReturn As String
        strReturn = ""
        Try
            strReturn = GetSetting("zenrono", "0x541932171", "SendPrompt", "")
            If strReturn <> "False" Then
                SendPromptGet = True
            Else
                SendPromptGet = False
            End If
        Catch ex As Exception
            SendPromptGet = True
        End Try
    End Function
    Sub SendPromptSet(boolChecked As Boolean)
        Try
            Dim strSetting As String = IIf(boolChecked, "True", "False")
            SaveSetting("zenrono", "0x541932171", "SendPrompt", strSetting)
        Catch ex As Exception
            Err.Clear()
            Return
        End Try

    End Sub
    Sub SaveSendCopySet(boolChecked As Boolean)
        Try
            Dim strSetting As String = IIf(boolChecked, "True", "False")
            SaveSetting("zenrono", "0x541932171", "SaveSendCopy", strSetting)
        Catch ex As Exception
            Err.Clear()
            Return
        End Try

    End Sub
    Function SaveSendCopyGet() As Boolean
        Dim strReturn As String
        strReturn = ""
        Try
            strReturn = GetSetting("zenrono", "0x541932171", "SaveSendCopy", "")
            If strReturn <> "False" Then
                SaveSendCopyGet = True
            Else
                SaveSendCopyGet = False
            End If
        Catch ex As Exception
            SaveSendCopyGet = True
        End Try
    End Function
    Function StartUpDoNotShowSet(boolHide As Boolean)
        '// boolHide = True when the Hide option is selected
        Try
            ' True is stored when the start-up display should be suppressed, and
            ' StartUpDoNotShowGet reads the same key back.
            Dim strSetting As String = IIf(boolHide, "True", "False")
            SaveSetting("zenrono", "0x541932171", "StartUpDoNotShow", strSetting)
        Catch ex As Exception
            Err.Clear()
        End Try

    End Function
    Function StartUpDoNotShowGet() As Boolean
        Dim strReturn As String
        strReturn = ""
        Try
            strReturn = GetSetting("zenrono", "0x541932171", "StartUpDoNotShow", "")
            ' This tests for True rather than against False, so an unset key yields False, though
            ' a read failure yields True.
            If strReturn = "True" Then
                StartUpDoNotShowGet = True
            Else
                StartUpDoNotShowGet = False
            End If
        Catch ex As Exception
            StartUpDoNotShowGet = True
        End Try
    End Function
    Sub DataFileVersionSet(intDataFileVersion As Integer)
        Try
            ' The version is stored as decimal text, for example 3 becomes the string 3, so
            ' DataFileVersionGet can parse it back with CInt.
            SaveSetting("zenrono", "0x541932171", "DataFileVersion", intDataFileVersion.ToString)
        Catch ex As Exception

            Err.Clear()
            Return
        End Try

    End Sub
    Function DataFileVersionGet() As Integer
        Dim strReturn As String
        strReturn = ""
        Try
            ' An unset key reads as 1; CInt throws on text that is not a number or is out of
            ' Integer range, for example abc, and the Catch then returns -1, so callers see -1
            ' rather than an exception.
            strReturn = GetSetting("zenrono", "0x541932171", "DataFileVersion", "1")
            DataFileVersionGet = CInt(strReturn)
        Catch ex As Exception
            DataFileVersionGet = -1
        End Try
    End Function
End Module
