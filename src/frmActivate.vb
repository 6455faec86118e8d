Option Compare Text
Option Explicit On

''' <summary>
''' Registers the copy with the user's name and unlock key, checked by the copy-protection
''' component through clsActivation.UserKeyCheck; only a key it accepts is stored (UserKey,
''' UserName). A registered copy can be deactivated here instead: the key is forgotten and the
''' deactivation e-mail is left in g_strNoInternetDeactEmail for the caller to show.
''' blnCloseCallingForm tells the caller to close itself as well.
''' </summary>
Public Class frmActivate
    Public blnCloseCallingForm As Boolean = False

    Private Sub frmActivate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Register " & g_AppTitle
        If clsArmCopy Is Nothing Then LicenseLoad()

        If LicenseCheck() And Not gDemo Then
            txtName.Text = clsArmCopy.UserName
            txtKey.Text = GetSetting(gAppName, gSectionName, "UserKey", "")
            txtName.ReadOnly = True
            txtKey.ReadOnly = True
            cmdActivate.Enabled = False
            cmdDeactivate.Visible = True
        End If
    End Sub

    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        Dim objActivation As New clsActivation
        Dim strName As String = Trim(txtName.Text)
        Dim strKey As String = Trim(txtKey.Text)

        If strName = "" Or strKey = "" Then
            MsgBox("Please enter your name and your unlock key.", MsgBoxStyle.Information, "Register - " & g_AppTitle)
            Exit Sub
        End If

        Try
            objActivation.UserKeyCheck(strName, strKey)
            ' The component must now report this copy registered to the name just entered.
            If clsArmCopy.IsRegistered AndAlso clsArmCopy.UserName = strName AndAlso Not DisabledUnlockCode(strKey) Then
                SaveSetting(gAppName, gSectionName, "UserName", strName)
                SaveSetting(gAppName, gSectionName, "UserKey", strKey)
                gLicenced = True
                gDemo = False
                MsgBox("Thank you for registering " & g_AppTitle & "!", MsgBoxStyle.Information, "Register - " & g_AppTitle)
                blnCloseCallingForm = True
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Else
                MsgBox("The unlock key you entered is not valid." & vbCrLf & _
                       "Please check your name and unlock key and try again.", MsgBoxStyle.Exclamation, "Invalid Unlock Key - " & g_AppTitle)
            End If
        Catch ex As Exception
            MsgBox("Error: " & ex.Message, MsgBoxStyle.Exclamation, "frmActivate.Activate - " & g_AppTitle)
        End Try
    End Sub

    ''' <summary>
    ''' The add-in talks to no licence server, so the deactivation goes to support by e-mail.
    ''' </summary>
    Private Sub cmdDeactivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeactivate.Click
        Dim strKey As String

        If MsgBox("Deactivate " & g_AppTitle & " on this computer?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Deactivate - " & g_AppTitle) <> MsgBoxResult.Yes Then
            Exit Sub
        End If

        strKey = GetSetting(gAppName, gSectionName, "UserKey", "")
        SaveSetting(gAppName, gSectionName, "UnRegisterKey", strKey)
        SaveSetting(gAppName, gSectionName, "UserKey", "")
        g_strNoInternetDeactEmail = "Please deactivate my " & g_AppTitle & " licence on this computer." & vbCrLf & vbCrLf & _
                                    "Name: " & txtName.Text & vbCrLf & "Unlock key: " & strKey
        gLicenced = False
        blnCloseCallingForm = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

End Class
