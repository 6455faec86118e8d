Option Compare Text
Option Explicit On

''' <summary>
''' Opened by clsActivation.InternetRenewal: offers the online renewal (order page in the browser).
''' </summary>
Public Class frmAutoRenewal

    Private Sub frmAutoRenewal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Renew " & g_AppTitle
        lblRenewal.Text = "Your " & g_AppTitle & " licence can be renewed online." & vbCrLf & _
                          "Click Renew Online to open the order page."
    End Sub

    Private Sub cmdRenew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRenew.Click
        OpenURL(gOrderURL)
        Me.Close()
    End Sub

End Class
