' The start of the stand-in Outlook (not Outlook itself): it does Outlook's part and no more. It fills the stand-in
' store from sample-mailbox.txt beside it, creates the EmailTags add-in by its ProgId, connects it, shows the explorer
' window and disconnects the add-in when the last explorer window closes.
' Usage: OutlookHost.exe [/version:12.0.0.6423] [/updateserver:http://127.0.0.1:8731]
'   /version       the Outlook version the stand-in reports (else setting OutlookStandIn\Settings\Version, 14.0.0.7015)
'   /updateserver  saved as the add-in's UpdateServer setting (the address of stubs/UpdateServer)
Imports Outlook = Microsoft.Office.Interop.Outlook
Imports Office = Microsoft.Office.Core

Module Program

    <STAThread>
    Sub Main(ByVal args() As String)
        Dim strVersion As String = Nothing
        For Each strArg As String In args
            If strArg.StartsWith("/version:", StringComparison.OrdinalIgnoreCase) Then strVersion = strArg.Substring(9)
            If strArg.StartsWith("/updateserver:", StringComparison.OrdinalIgnoreCase) Then SaveSetting("zenrono", "0x541932171", "UpdateServer", strArg.Substring(14))
        Next

        Dim olApp As New Outlook.Application(strVersion)
        MailboxLoad(olApp, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sample-mailbox.txt"))

        ' The folder chooser works from the start: the first start's tour runs inside OnConnection.
        Outlook.NameSpace.PickFolderHook = AddressOf OutlookStandIn.FolderPicker.Pick
        Dim addIn As New Office.COMAddIn("EmailTags.Connect")
        Dim connect As Extensibility.IDTExtensibility2 = CreateObject(addIn.ProgId)
        connect.OnConnection(olApp, Extensibility.ext_ConnectMode.ext_cm_Startup, addIn, Nothing)
        connect.OnStartupComplete(Nothing)

        OutlookStandIn.StandInWindows.Enable(olApp, addIn)
        Application.Run()

        connect.OnBeginShutdown(Nothing)
        connect.OnDisconnection(Extensibility.ext_DisconnectMode.ext_dm_HostShutdown, Nothing)
    End Sub

    ' Blocks separated by "---": header lines, a blank line, the body. With From: received into the Inbox (or into the
    ' Folder: named, made under the store's root when missing); without: sent by the store's own user (Sent Items; a
    ' copy to the Inbox when addressed to that user).
    Private Sub MailboxLoad(ByVal olApp As Outlook.Application, ByVal strPath As String)
        Dim strText As String = String.Join(vbLf, IO.File.ReadAllLines(strPath).Where(Function(l) Not l.StartsWith("#")))
        For Each strBlock As String In strText.Split({vbLf & "---" & vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim intBody As Integer = (strBlock & vbLf & vbLf).IndexOf(vbLf & vbLf)
            Dim colHeader As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each strLine As String In strBlock.Substring(0, Math.Min(intBody, strBlock.Length)).Split(CChar(vbLf))
                If strLine.Contains(":") Then colHeader(strLine.Split(":"c)(0).Trim) = strLine.Substring(strLine.IndexOf(":") + 1).Trim
            Next
            Dim strBody As String = If(intBody + 2 < strBlock.Length, strBlock.Substring(intBody + 2), "").Replace(vbLf, vbCrLf)
            Dim strSubject As String = If(colHeader.ContainsKey("Subject"), colHeader("Subject"), "")
            If colHeader.ContainsKey("From") Then
                olApp.NewMail(strSubject, strBody, colHeader("From"), If(colHeader.ContainsKey("Categories"), colHeader("Categories"), ""),
                              If(colHeader.ContainsKey("Folder"), FolderGet(olApp, colHeader("Folder")), Nothing))
            Else
                Dim objMail As Outlook.MailItem = olApp.CreateItem(Outlook.OlItemType.olMailItem)
                objMail.To = If(colHeader.ContainsKey("To"), colHeader("To"), "")
                objMail.Subject = strSubject
                objMail.Body = strBody
                objMail.Send()
            End If
        Next
    End Sub

    Private Function FolderGet(ByVal olApp As Outlook.Application, ByVal strName As String) As Outlook.MAPIFolder
        Dim colFolders As Outlook.Folders = olApp.Session.Folders.Item(1).Folders
        Try
            Return colFolders.Item(strName)
        Catch ex As Exception
            Return colFolders.Add(strName)
        End Try
    End Function

End Module
