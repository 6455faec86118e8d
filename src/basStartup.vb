Option Compare Text

Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Helpers for the add-in's start-up (Redemption session, profile checks) and for the support mail
''' and the new-mail reminder.
''' </summary>
Module basStartup

    ''' <summary>
    ''' Logs the Redemption session in gRDOSession on to the mail client's own MAPI session.
    ''' </summary>
    Public Sub InitializeRDOSession()
        If Not gRDOSession.LoggedOn Then
            gRDOSession.MAPIOBJECT = golApp.Session.MAPIOBJECT
        End If
    End Sub

    ''' <summary>
    ''' True when a store of the profile is a Google Apps Sync store.
    ''' </summary>
    Public Function GoogleAppConnected() As Boolean
        Dim objStores As Outlook.Stores = golApp.Session.Stores
        Dim i As Integer

        For i = 1 To objStores.Count
            If InStr(objStores.Item(i).DisplayName, "Google Apps") > 0 Or InStr(objStores.Item(i).FilePath, "Google Apps Sync") > 0 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when the mail client was started only to send a file from Windows "Send To > Mail
    ''' Recipient": no explorer window and one compose window.
    ''' </summary>
    Public Function SendToMailRecipient() As Boolean
        Return golApp.Explorers.Count = 0 And golApp.Inspectors.Count = 1
    End Function

    ''' <summary>
    ''' Shows the new-mail reminder; the form fades itself in and out and closes.
    ''' </summary>
    Public Sub BalloonShow()
        Dim frmBalloon As New frmBalloonTip
        frmBalloon.Show()
    End Sub

    ''' <summary>
    ''' Opens a new mail to support holding the add-in's version, the mail client's version, the
    ''' operating system and the installed add-ins (current user rows before the marker, local
    ''' machine rows after it).
    ''' </summary>
    Public Sub ContactSupportHTML()
        Dim objMail As Outlook.MailItem
        Dim arrAddins() As String
        Dim strTableHead As String

        arrAddins = Split(AddinsGetList_HTML(), "EN9876543210EN")
        strTableHead = "<table border=""1"" cellpadding=""3""><tr><th>Name</th><th>Addin ID</th><th>Load Behavior</th></tr>" & vbNewLine

        objMail = golApp.CreateItem(Outlook.OlItemType.olMailItem)
        objMail.To = gEmailAddress
        objMail.Subject = g_AppTitle & " Support Request"
        objMail.HTMLBody = "<html><body><font face=""Calibri"" style=""font-size: 11pt"">" & _
            "<p>Please describe your problem here:</p><p>&nbsp;</p>" & _
            "<p>" & g_AppTitle & " Version: " & App_Major() & "." & App_Minor() & "." & App_Revision() & "<br>" & _
            "Outlook Version: " & golApp.Version & "<br>" & _
            "Operating System: " & OSGetDetails() & "</p>" & _
            "<p>Current User Add-ins:</p>" & strTableHead & arrAddins(0) & "</table>" & _
            "<p>Local Machine Add-ins:</p>" & strTableHead & arrAddins(1) & "</table>" & _
            "</font></body></html>"
        objMail.Display()
    End Sub

End Module
