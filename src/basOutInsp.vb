' Tracks one wrapper per Outlook inspector in g_colInspWrap, keyed by the string form of the
' g_WrapperID counter. AddInsp wraps the inspector, gives the wrapper the mail item or clears it
' for an appointment, stores the wrapper and returns its key. KillInsp removes a wrapper by that
' key.
Imports Outlook = Microsoft.Office.Interop.Outlook


Module basOutInsp
    Function AddInsp(ByVal Inspector As Outlook.Inspector) As String
        'Adds and Inspector
        Dim lobjInspWrap As clsInspWrap
        Dim lobjMailItem As Outlook.MailItem = Nothing
        Dim lobjAppointmentItem As Outlook.AppointmentItem = Nothing

        lobjInspWrap = New clsInspWrap
        lobjInspWrap.Inspector = Inspector
        ' Items that are neither mail nor appointments pass both branches, but their wrapper is
        ' still stored below.
        If TypeOf Inspector.CurrentItem Is Outlook.MailItem Then
            lobjMailItem = TryCast(Inspector.CurrentItem, Outlook.MailItem)
            If Not lobjMailItem Is Nothing Then
                Try
                    With lobjInspWrap
                        .MailItem = lobjMailItem
                    End With

                Catch ex As Exception
                    MsgBox("Error " & Err.Number & ": " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "basOutInsp.AddInsp1 - " & g_AppTitle)
                End Try
            End If
        ElseIf TypeOf Inspector.CurrentItem Is Outlook.AppointmentItem Then
            lobjAppointmentItem = TryCast(Inspector.CurrentItem, Outlook.AppointmentItem)
            If Not lobjAppointmentItem Is Nothing Then
                Try
                    With lobjInspWrap
                        .MailItem = Nothing
                    End With

                Catch ex As Exception
                    MsgBox("Error " & Err.Number & ": " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "basOutInsp.AddInsp2 - " & g_AppTitle)
                End Try
            End If
        End If

        ' The key is read before the increment. For example, with g_WrapperID = 3 the wrapper is
        ' stored under "3", "3" is returned and the counter becomes 4.
        lobjInspWrap.Key = g_WrapperID
        If g_colInspWrap Is Nothing Then
            g_colInspWrap = New Collection
        End If
        g_colInspWrap.Add(lobjInspWrap, CStr(g_WrapperID))
        AddInsp = CStr(g_WrapperID)
        g_WrapperID = g_WrapperID + 1
        lobjInspWrap = Nothing
        lobjMailItem = Nothing
        lobjAppointmentItem = Nothing
    End Function


    Sub KillInsp(ByVal WrapperID As Integer)
        'Kills the Inspector

        Try
            ' If the collection is still Nothing or the key is absent, the error is shown in a
            ' message box and the sub returns.
            g_colInspWrap.Remove(CStr(WrapperID))
        Catch ex As Exception
            MsgBox("Error " & Err.Number & ": " & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, "basOutInsp.KInsp - " & g_AppTitle)
            Exit Sub
        End Try
    End Sub
End Module
