Option Compare Text
Option Explicit On
Public Class frmAbout


#Region "Registry Constants"
    Private Const READ_CONTROL As Integer = &H20000

    Private Const KEY_QUERY_VALUE As Integer = &H1
    Private Const KEY_SET_VALUE As Integer = &H2
    Private Const KEY_CREATE_SUB_KEY As Integer = &H4
    Private Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Private Const KEY_NOTIFY As Integer = &H10
    Private Const KEY_CREATE_LINK As Integer = &H20
    Private Const KEY_ALL_ACCESS As Integer = READ_CONTROL Or KEY_QUERY_VALUE Or _
            KEY_SET_VALUE Or KEY_CREATE_SUB_KEY Or KEY_ENUMERATE_SUB_KEYS Or KEY_NOTIFY Or _
            KEY_CREATE_LINK


    Private Const HKEY_LOCAL_MACHINE = &H80000002
    Private Const ERROR_SUCCESS = 0

    Private Const REG_SZ As Integer = 1
    Private Const REG_DWORD As Integer = 4
#End Region
#Region "Registry Key and values"
    Private Const gREGKEYSYSINFOLOC = "SOFTWARE\Microsoft\Shared Tools Location"
    Private Const gREGVALSYSINFOLOC = "MSINFO"
    Private Const gREGKEYSYSINFO = "SOFTWARE\Microsoft\Shared Tools\MSINFO"
    Private Const gREGVALSYSINFO = "PATH"
#End Region
#Region "Win API Calls"

    Private Declare Function RegOpenKeyEx Lib "advapi32" Alias "RegOpenKeyExA" _
       (ByVal hkey As Long, _
       ByVal lpSubKey As String, _
       ByVal ulOptions As Long, _
       ByVal samDesired As Long, _
       ByRef phkResult As Long) As Long

    Private Declare Function RegQueryValueEx Lib "advapi32" Alias "RegQueryValueExA" _
       (ByVal hkey As Long, _
       ByVal lpValueName As String, _
       ByVal lpReserved As Long, _
       ByRef lpType As Long, _
       ByVal lpData As String, _
       ByRef lpcbData As Long) As Long


    Private Declare Function RegCloseKey Lib "advapi32" _
       (ByVal hkey As Long) As Long


#End Region

    Private Sub frmAbout_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

    End Sub

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Const REGSTR_DESKTOP_UPGRADE As String = "0x541932171"
        Dim strTemp As String
        ' GetSetting returns the "" default when the entry is absent. The stored value is kept
        ' only when it is non-empty and the copy is unregistered; otherwise it is overwritten with
        ' "", so a registered copy always ends with the entry cleared. VB's And evaluates both
        ' sides.
        strTemp = GetSetting("zenrono", REGSTR_DESKTOP_UPGRADE, "UnRegisterKey", "")
        If strTemp <> "" And Not clsArmCopy.IsRegistered Then
        Else
            SaveSetting("zenrono", REGSTR_DESKTOP_UPGRADE, "UnRegisterKey", "")
        End If

        Me.Text = "About " & g_AppTitle

        lblVersion.Text = "Version " & App_Major() & "." & App_Minor() & "." & App_Revision()

        lblCopyRight.Text = "Copyright © 2012 Sample Software Limited"

        lblHomePage.Text = "www.vendor.example"

        Dim strName As String

        ' Registered non-demo copies and the two named license types show the user name and
        ' license type. Any other copy that has not expired shows its remaining days, and
        ' everything else shows the expired message.
        If (clsArmCopy.IsRegistered And Not gDemo) Or clsArmCopy.LicenseType = "SINGLE USER - NOT ACTIVATED" Or clsArmCopy.LicenseType = "EXTENDED TRIAL" Then

            strName = clsArmCopy.UserName
            ' Doubling ampersands stops the label treating "&" as a mnemonic marker, so a name
            ' like "A & B" displays as written.
            strName = Replace(strName, "&", "&&")
            Me.lblName.Text = strName
            lblDemo.Text = clsArmCopy.LicenseType
        ElseIf clsArmCopy.LicenseType <> "SINGLE USER - NOT ACTIVATED" And Not clsArmCopy.Expired Then
            If clsArmCopy.DaysLeft > 0 Then
                ' Str pads positive numbers with a leading space, so 5 days yields "Unregistered
                ' Copy :  5 days left." with two spaces after the colon.
                lblDemo.Text = "Unregistered Copy : " & Str(clsArmCopy.DaysLeft)
                lblDemo.Text = lblDemo.Text & " days left."
            Else
                ' Reached when DaysLeft is zero or negative but the copy is not yet marked
                ' expired.
                lblDemo.Text = "Unregistered Copy : Your Trial Expires today!"
            End If
        Else
            lblDemo.Text = g_AppTitle & " has Expired!"
        End If


    End Sub

    Private Sub cmdActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdActivate.Click
        Dim oDlg As frmActivate

        ' The form is hidden, not closed, so it can be shown again if activation leaves it open;
        ' ShowDialog blocks until the activation dialog ends.
        Me.Hide()
        g_strNoInternetDeactEmail = ""
        oDlg = New frmActivate
        oDlg.ShowDialog(Me)

        ' The dialog's flag decides whether this About form closes along with it once activation
        ' finishes.
        If oDlg.blnCloseCallingForm Then
            oDlg.Close()
            Me.Close()
        Else
            Me.Show()
        End If
        oDlg = Nothing


    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub lblHomePage_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblHomePage.LinkClicked
        OpenURL("http://www.vendor.example/sr/et1/home.asp")
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub lblHomePage_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHomePage.MouseHover
        ' The hover and leave handlers pair the shared helpers, so the link's styling is restored
        ' when the pointer moves off.
        Hyperlink_MouseOver(lblHomePage)
    End Sub
    Private Sub lblHomePage_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHomePage.MouseLeave
        Hyperlink_MouseOut(lblHomePage)
    End Sub

End Class
