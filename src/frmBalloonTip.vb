' Shows a pop-up in the bottom-right corner that fades in, holds for five seconds, then fades out
' and closes. One timer drives all three phases: strMode picks the phase and intTimeSoFar counts
' ticks within a fade.
Option Compare Text
Option Explicit On
Public Class frmBalloonTip
    ''' <summary>
    ''' Option Compare Text makes the phase matching in Timer1_Tick case-insensitive.
    ''' </summary>
    Dim strMode As String = "OPEN"
    Dim intTimeSoFar As Integer = 0

    Private Sub frmBalloonTip_Click(sender As Object, e As EventArgs) Handles Me.Click

    End Sub

    Private Sub frmBalloonTip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Sits 5 pixels in from the right and bottom of the primary screen's working area.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Right - Me.Width - 5, Screen.PrimaryScreen.WorkingArea.Bottom - Me.Height - 5)
        Timer1.Interval = 1
        Timer1.Start()
        Me.Opacity = 0
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Select Case strMode
            Case "CLOSE"
                intTimeSoFar += 1
                ' Fades out in hundredths: tick 25 gives 1 - 0.25 = 0.75, and tick 100 closes the
                ' form.
                Me.Opacity = 1 - intTimeSoFar / 100
                If intTimeSoFar = 100 Then
                    Me.Close()
                End If
            Case "SHOW"
                ' The single 5000 ms tick ends the hold, and the counter resets so the fade-out
                ' starts at full opacity.
                strMode = "CLOSE"
                intTimeSoFar = 0
                Timer1.Interval = 1
                Timer1.Start()
            Case "OPEN"
                intTimeSoFar += 1
                Me.Opacity = intTimeSoFar / 100
                If intTimeSoFar = 100 Then
                    strMode = "SHOW"
                    Timer1.Interval = 5000
                    Timer1.Start()
                End If
        End Select
    End Sub

    Private Sub frmBalloonTip_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter, _
    lblTitle.MouseEnter, lblFooter.MouseEnter, lblBack.MouseEnter, Label1.MouseEnter, PictureBox1.MouseEnter
        Me.Opacity = 1
        ' Phase and counter are kept, so MouseLeave resumes the same phase from the same tick.
        Timer1.Stop()
    End Sub

    Private Sub frmBalloonTip_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave, _
lblTitle.MouseLeave, lblFooter.MouseLeave, lblBack.MouseLeave, Label1.MouseLeave, PictureBox1.MouseLeave
        Timer1.Start()
    End Sub

    Private Sub lblClose_Click(sender As Object, e As EventArgs) Handles lblClose.Click
        Me.Close()
    End Sub

    Private Sub lblClose_MouseLeave(sender As Object, e As EventArgs) Handles lblClose.MouseLeave
        lblClose.BackColor = Color.Goldenrod

    End Sub

    Private Sub lblClose_MouseMove(sender As Object, e As MouseEventArgs) Handles lblClose.MouseMove
        lblClose.BackColor = Color.Gold
    End Sub

    Private Sub LinkLabel1_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub chkShowReminders_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowReminders.CheckedChanged
        ' The stored setting is the inverse of the box, so checking it passes False.
        basRegistryKeysEN.ShowRemindersSet(Not chkShowReminders.Checked)
    End Sub
End Class
