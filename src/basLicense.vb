Option Compare Text
Option Explicit On

Imports Outlook = Microsoft.Office.Interop.Outlook

''' <summary>
''' Licence and trial state. clsArmCopy is the copy-protection component: a copy is licensed when
''' the UserKey stored by frmActivate checks out through it, or while the user runs the trial
''' (Try on frmEvalVersion sets gLicenced and gDemo). Nothing here accepts a key by itself.
''' </summary>
Module basLicense

    Private Const COPYPROTECT_PROGID As String = "CYLALIAEmailTags.CopyProtect"

    ''' <summary>
    ''' Creates clsArmCopy again and checks the stored UserKey through clsActivation. True only for
    ''' a registered copy whose key is stored; a demo returns False and gets its trial screen.
    ''' </summary>
    Public Function LicenseLoad() As Boolean
        Dim objActivation As New clsActivation
        Dim strKey As String

        Try
            clsArmCopy = CreateObject(COPYPROTECT_PROGID)
            strKey = Trim(GetSetting(gAppName, gSectionName, "UserKey", ""))
            objActivation.UserKeyCheck(GetSetting(gAppName, gSectionName, "UserName", ""), strKey)
            gLicenseLoaded = True

            If strKey <> "" And clsArmCopy.IsRegistered Then
                gDemo = False
                Return True
            End If
        Catch ex As Exception
            logLineAdd("basLicense.LicenseLoad: " & ex.Message, 10000)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Silent check. A trial licence lapses as soon as the trial has expired, even while Outlook
    ''' keeps running.
    ''' </summary>
    Public Function LicenseCheck() As Boolean
        If gLicenced And gDemo Then
            If clsArmCopy Is Nothing OrElse clsArmCopy.Expired Then
                gLicenced = False
            End If
        End If
        Return gLicenced
    End Function

    ''' <summary>
    ''' Check before a user command: while the copy is not licensed the trial screen opens, and the
    ''' result is what the user chose there (Try while the trial runs, or Register).
    ''' </summary>
    Public Function LicenseCheckAndDisplay() As Boolean
        Dim frmEval As frmEvalVersion

        If LicenseCheck() Then Return True

        If clsArmCopy Is Nothing Then LicenseLoad()
        If clsArmCopy Is Nothing Then Return False

        frmEval = New frmEvalVersion
        frmEval.ShowDialog()
        frmEval = Nothing

        Return LicenseCheck()
    End Function

    ''' <summary>
    ''' True for an unlock code that was revoked (gstrUnAuthUCode, codes separated by ";").
    ''' </summary>
    Public Function DisabledUnlockCode(ByVal strUserKey As String) As Boolean
        strUserKey = Trim(strUserKey)
        If strUserKey = "" Then Return False

        For Each strCode As String In Split(gstrUnAuthUCode, ";")
            If Trim(strCode) <> "" And Trim(strCode) = strUserKey Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' True (and the add-in does not start) once a big-company test licence, licence type
    ''' "EXTENDED TRIAL", has expired. Any other copy has no such expiry; its trial is checked by
    ''' LicenseLoad and the trial screen. A missing component is reported by OnConnection's probe.
    ''' </summary>
    Public Function BigCompanyTestExpire() As Boolean
        Dim objArmCopy As Object

        Try
            objArmCopy = CreateObject(COPYPROTECT_PROGID)
        Catch ex As Exception
            Return False
        End Try

        If objArmCopy.LicenseType = "EXTENDED TRIAL" And objArmCopy.Expired Then
            MessageBox4Word("The " & g_AppTitle & " test period has expired." & vbCrLf & vbCrLf & _
                            "Please contact " & gEmailAddress & " to purchase " & g_AppTitle & ".", _
                            MsgBoxStyle.Critical, "Test Period Expired - " & g_AppTitle)
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shows the trial screen once per session (the first explorer, or the Send To start) while
    ''' the copy is not licensed. Both starts show the same screen.
    ''' </summary>
    Public Sub StartupScreens(ByVal blnSendTo As Boolean)
        Dim frmEval As frmEvalVersion

        gStartUpScreensShows = True
        If gLicenced Or clsArmCopy Is Nothing Then Exit Sub

        Try
            frmEval = New frmEvalVersion
            frmEval.ShowDialog()
        Catch ex As Exception
            logLineAdd("basLicense.StartupScreens: " & ex.Message, 10000)
        Finally
            frmEval = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Puts the getting-started message into the Inbox, once (setting "WelcomeMsgCopied").
    ''' </summary>
    Public Sub CopyMsgToInbox()
        Dim objMail As Outlook.MailItem

        If GetSetting(gAppName, gSectionName, "WelcomeMsgCopied", "") = "True" Then Exit Sub

        Try
            objMail = CType(golApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
            objMail.Subject = "Welcome to " & g_AppTitle
            objMail.BodyFormat = Outlook.OlBodyFormat.olFormatPlain
            objMail.Body = "Thank you for trying " & g_AppTitle & "." & vbCrLf & vbCrLf & _
                           "* Select an email and click Email Tags on the ribbon/toolbar to tag it (and file it into a bucket)." & vbCrLf & _
                           "* Click Search Tags to find every email with a tag." & vbCrLf & _
                           "* Settings lets you add buckets (archive folders) and change the options." & vbCrLf & vbCrLf & _
                           "Help is under More > Help."
            objMail.Save()
            objMail.Move(golApp.GetNamespace("MAPI").GetDefaultFolder(Outlook.OlDefaultFolders.olFolderInbox))
            SaveSetting(gAppName, gSectionName, "WelcomeMsgCopied", "True")
        Catch ex As Exception
            logLineAdd("basLicense.CopyMsgToInbox: " & ex.Message, 10000)
        End Try
        objMail = Nothing
    End Sub

    ''' <summary>
    ''' After a deactivation without an internet connection (frmActivate fills
    ''' g_strNoInternetDeactEmail) opens the deactivation e-mail to support for the user to send.
    ''' </summary>
    Public Sub DisplayDeactivationEmailNoNetConnection()
        Dim objMail As Outlook.MailItem

        If g_strNoInternetDeactEmail = "" Then Exit Sub

        objMail = CType(golApp.CreateItem(Outlook.OlItemType.olMailItem), Outlook.MailItem)
        objMail.To = gEmailAddress
        objMail.Subject = g_AppTitle & " deactivation"
        objMail.Body = g_strNoInternetDeactEmail
        objMail.Display()
        g_strNoInternetDeactEmail = ""
        objMail = Nothing
    End Sub

End Module
