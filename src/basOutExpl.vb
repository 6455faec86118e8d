' Keeps one wrapper per Outlook explorer in g_colExplWrap, keyed by the string form of the
' g_WrapperIDExpl counter. AddExpl creates, stores and initialises a wrapper. While
' gStartUpScreensShows is false, it also loads the licence state and shows the startup screens.
' KillExpl removes a wrapper by key, and RemoveWrappedExplorer goes through the collection
' removing each wrapper.
Imports Outlook = Microsoft.Office.Interop.Outlook

Module basOutExpl
    Public blnAddinOnConnectionAddExpl As Boolean

    ''' <summary>
    ''' Stores the wrapper under g_WrapperIDExpl and advances the ID before InitButton, so a
    ''' failure there leaves no duplicate key for the next explorer. Errors are shown.
    ''' </summary>
    Sub AddExpl(ByVal Explorer As Outlook.Explorer)
        'Adds and Explorer

        Dim lobjExplWrap As New clsExplWrap
        Dim lstrError As String = ""

        Try
            lobjExplWrap.Explorer = Explorer
            lobjExplWrap.Key = g_WrapperIDExpl
            If g_colExplWrap Is Nothing Then
                g_colExplWrap = New Collection
            End If
            g_colExplWrap.Add(lobjExplWrap, CStr(g_WrapperIDExpl))
            g_WrapperIDExpl = g_WrapperIDExpl + 1
            lobjExplWrap.InitButton()

            If Not gStartUpScreensShows Then
                gLicenced = LicenseLoad()
                ' A stored UserKey for which DisabledUnlockCode returns True overrides the result
                ' of LicenseLoad, so this line must run after the one above.
                If DisabledUnlockCode(GetSetting(gAppName, gSectionName, "UserKey")) Then gLicenced = False
                StartupScreens(False)
            End If

        Catch ex As Exception
            MsgBox("Error " & Err.Number & ": " & ex.Message, MsgBoxStyle.Exclamation, "basOutExpl.AddExpl - " & g_AppTitle)
        End Try
        lobjExplWrap = Nothing
    End Sub

    ''' <summary>
    ''' Takes the same integer that AddExpl used as the key. An unknown key raises an error that is
    ''' shown in a message box rather than passed on.
    ''' </summary>
    Sub KillExpl(ByVal WrapperID As Integer)

        Try
            If Not g_colExplWrap Is Nothing Then
                g_colExplWrap.Remove(CStr(WrapperID))
            End If
        Catch ex As Exception
            MsgBox("Error " & Err.Number & ": " & ex.Message, MsgBoxStyle.Exclamation, "basOutExpl.KExpl - " & g_AppTitle)
        End Try
    End Sub

    Sub RemoveWrappedExplorer()
        Dim lobjExplWrap As clsExplWrap

        On Error Resume Next
        For Each lobjExplWrap In g_colExplWrap
            KillExpl(lobjExplWrap.Key)
            g_colExplWrap.Remove(CStr(lobjExplWrap.Key))
        Next
        Err.Clear()
        lobjExplWrap = Nothing
    End Sub
End Module
