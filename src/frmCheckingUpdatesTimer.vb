Option Compare Text

Public Class frmCheckingUpdatesTimer
    Public strCancelConnection As String
    Public frmDownload As EmailTags.frmDownload
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub cmdCancelCheckUpdate_Click()
        Me.Hide()

        ' frmDownload is closed only when strCancelConnection equals "frmDownload" (Option Compare
        ' Text, case-insensitive).
        If strCancelConnection = "frmDownload" Then
            frmDownload.Close()
        End If


        Close()
    End Sub
End Class
