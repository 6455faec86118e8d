Option Compare Text
Option Explicit On

''' <summary>
''' Asks whether to check for updates now. Yes or No stores the next "LastCheckUpdateDate" that
''' Connect.OnConnection reads (today plus 6, so the start-up prompt comes back in a week), or
''' "DoNotCheck" when chkDoNotAsk is ticked; Yes then runs the check in frmCheckUpdate.
''' </summary>
Public Class frmConfirmCheckUpdate

    Private Sub frmConfirmCheckUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = g_AppTitle
        lblQuestion.Text = "Would you like " & g_AppTitle & " to check for updates now?"
        chkDoNotAsk.Checked = (Trim(GetSetting(gAppName, gSectionName, "LastCheckUpdateDate")) = "DoNotCheck")
    End Sub

    Private Sub cmdYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdYes.Click
        Dim frmCheckUpdate As New frmCheckUpdate

        LastCheckUpdateDateSave()
        frmCheckUpdate.ShowDialog()
        Me.Close()
    End Sub

    Private Sub cmdNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNo.Click
        LastCheckUpdateDateSave()
        Me.Close()
    End Sub

    Private Sub LastCheckUpdateDateSave()
        If chkDoNotAsk.Checked Then
            SaveSetting(gAppName, gSectionName, "LastCheckUpdateDate", "DoNotCheck")
        Else
            SaveSetting(gAppName, gSectionName, "LastCheckUpdateDate", DateAdd("d", 6, FormatDateTime(Today, DateFormat.ShortDate)))
        End If
    End Sub
End Class
