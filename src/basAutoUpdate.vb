Option Compare Text
Option Explicit On

''' <summary>
''' The check for updates that frmCheckUpdate runs when it loads (objAutoUpdate is created there).
''' </summary>
Module basAutoUpdate

    ''' <summary>
    ''' Shows frmCheckingUpdatesTimer while objAutoUpdate asks the update server, starting the
    ''' 60-second timer meanwhile; then opens frmDownload for a newer version, or says that this
    ''' copy has no free update or that the server could not be reached. frm closes afterwards.
    ''' </summary>
    Public Sub checkUpdate(ByVal tmr As Timer, ByVal frm As frmCheckUpdate)
        Dim strVersion As String
        Dim frmDownload As frmDownload

        frm.frmCheckingUpdatesTimer = New frmCheckingUpdatesTimer
        frm.frmCheckingUpdatesTimer.Show()
        tmr.Start()
        System.Windows.Forms.Application.DoEvents()

        strVersion = objAutoUpdate.UpdateAvailable()
        tmr.Stop()
        frm.frmCheckingUpdatesTimer.Close()

        If strVersion = "NoNetConnection" Then
            MsgBox("The update server could not be reached. Please check your Internet connection and try again later.", MsgBoxStyle.Exclamation, g_AppTitle)
        ElseIf strVersion = "" Then
            MsgBox("There is no free update for this version of " & g_AppTitle & ".", MsgBoxStyle.Information, g_AppTitle)
        Else
            frmDownload = New frmDownload
            frmDownload.strVersion = strVersion
            frmDownload.strDownload = objAutoUpdate.XmlDataGet("FREEDOWNLOAD")
            frmDownload.strUpdatedMessage = objAutoUpdate.XmlDataGet("MSG")
            frmDownload.ShowDialog()
        End If
        frm.Close()
    End Sub

    ''' <summary>
    ''' The 60-second tick: the check has taken too long, so the timer stops and the checking
    ''' window and frm close.
    ''' </summary>
    Public Sub timerActivate(ByVal tmr As Timer, ByVal frm As frmCheckUpdate, ByVal frmTimer As frmCheckingUpdatesTimer)
        tmr.Stop()
        If Not frmTimer Is Nothing Then frmTimer.Close()
        frm.Close()
    End Sub
End Module
