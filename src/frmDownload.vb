Option Compare Text
Option Explicit On

''' <summary>
''' Tells of a newer version (strVersion) with the update server's message (strUpdatedMessage);
''' Download opens the server's download address (strDownload) in the browser.
''' </summary>
Public Class frmDownload
    Public strVersion As String
    Public strDownload As String
    Public strUpdatedMessage As String

    Private Sub frmDownload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = g_AppTitle
        lblVersion.Text = "Version " & strVersion & " of " & g_AppTitle & " is available."
        lblMessage.Text = strUpdatedMessage
    End Sub

    Private Sub cmdDownload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDownload.Click
        OpenURL(strDownload)
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
