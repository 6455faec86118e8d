''' <summary>
''' Shows a two-page startup dialog where Panel1 and Panel2 share the same spot and the buttons and
''' link switch which one is visible. On load, the "do not show" checkbox is filled from the stored
''' startup flag. OK returns DialogResult.OK and hides the form. The settings button closes this
''' form, saves the flag if it is checked, and opens frmSettings on its second tab.
''' </summary>
Public Class frmCreateDefaultArchive
    Private Sub lnkOtherFolders_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        Panel1.Visible = False
        Panel2.Visible = True
    End Sub
    Private Sub frmCreateDefaultArchive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        chkDoNotShow.Checked = basRegistryKeysEN.StartUpDoNotShowGet
        Panel1.Visible = True
        Panel2.Visible = False
        ' Both panels sit at the top, and the client height is sized to Panel1.
        Panel1.Top = 0
        Panel2.Top = 0
        Me.ClientSize = New Size(Me.ClientSize.Width, Panel1.Height)
    End Sub
    Private Sub cmdPreviousScreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPreviousScreen.Click
        Panel1.Visible = True
        Panel2.Visible = False
    End Sub
    Private Sub lnkOtherFolders_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkOtherFolders.LinkClicked
        Panel2.Visible = True
        Panel1.Visible = False
    End Sub
    Private Sub cmdOK_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Hide()
    End Sub
    Private Sub cmdSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSettings.Click
        Me.Hide()
        Me.Close()
        ' Only a checked box is written, so unchecking never clears a flag already stored as True.
        If chkDoNotShow.Checked = True Then
            basRegistryKeysEN.StartUpDoNotShowSet(True)
        End If
        Dim frm As New frmSettings
        frm.cmdShowTour.Visible = False
        ' Index 1 selects the second tab.
        frm.tbCtlSettings.SelectedIndex = 1
        frm.ShowDialog()
        frm.Dispose()
    End Sub
End Class
