''' <summary>
''' Load creates a fresh auto-update object and hands this form and its timer to checkUpdate, and
''' each timer tick then passes both, plus the companion timer form, to timerActivate.
''' </summary>
Public Class frmCheckUpdate
    Public intUpdateStatus As Integer
    Public frmCheckingUpdatesTimer As frmCheckingUpdatesTimer


    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub tmrActivate_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrActivate.Tick

        ' Fires every 60000 ms (one minute) while the timer is enabled.
        timerActivate(tmrActivate, Me, frmCheckingUpdatesTimer)

    End Sub


    Private Sub frmCheckUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadFunction()
    End Sub
    Public Sub LoadFunction()
        objAutoUpdate = New clsAutoUpdate
        ' Create a new AutoUpgrade object
        System.Windows.Forms.Application.DoEvents()
        ' Runs after DoEvents, so pending window messages such as painting are handled first.
        checkUpdate(Me.tmrActivate, Me)
    End Sub
End Class
