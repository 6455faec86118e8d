' Shows the trial status and lets the user open help, order, activate or keep trying. Load fills
' the labels from clsArmCopy and, once the trial has expired, renames the try button to "Close".
' Any close of an unregistered copy is routed through the try button's click, so the same flag
' setting and CopyMsgToInbox call happen whichever way the form is dismissed.
Option Compare Text

Public Class frmEvalVersion

    ''' <summary>
    ''' Set before closing so the FormClosing handler does not click the try button a second time.
    ''' </summary>
    Private blnTryClicked As Boolean

    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click

        ShowHelp(Me.cmdHelp, "Getting%20Started/Introduction.htm")

    End Sub

    Private Sub cmdOrder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrder.Click

        OpenURL("http://www.veldebexapps.com/sr/et1/order.asp")

    End Sub

    Private Sub cmdRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRegister.Click

        Dim frmActivateInst As New frmActivate
        Me.Hide()
        frmActivateInst.ShowDialog(Me)

        ' The activation form reports whether this form should close too; if not, this form is
        ' shown again.
        If frmActivateInst.blnCloseCallingForm Then
            frmActivateInst.Close()
            Me.Close()
        Else
            Me.Show()
        End If
        frmActivateInst = Nothing

        CopyMsgToInbox()

    End Sub

    Private Sub cmdTry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTry.Click

        ' After expiry the button reads "Close", so clicking it leaves gLicenced and gDemo
        ' unchanged.
        If Me.cmdTry.Text <> "Close" Then
            gLicenced = True
            gDemo = True
        End If
        ' Must be set before Me.Close, because Close raises FormClosing, which would otherwise
        ' call PerformClick again.
        blnTryClicked = True

        Me.Close()

        CopyMsgToInbox()

    End Sub


    Private Sub frmEvalVersion_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Closing an unregistered copy by any other route still runs the try button's logic.
        If Not clsArmCopy.IsRegistered And Not blnTryClicked Then

            cmdTry.PerformClick()

        End If

    End Sub

    Private Sub frmEvalVersion_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Reset on each load so a reshown form starts unclicked.
        blnTryClicked = False

        Me.lblEval.Text = "* Registration Screens displayed at Outlook startup" & vbCrLf & _
                          "* The evaluation version will work for " & 14 & " days only."

        Me.Text = "Register " & g_AppTitle & " online NOW!"

        Me.lblVersion.Text = "Version " & App_Major() & "." & App_Minor() & "." & App_Revision()


        Me.lblCopyRightNotice.Text = "Copyright © 2012 Veldebex (South Pacific) Limited"

        If clsArmCopy.Expired = True Then

            Me.cmdTry.Text = "Close"
            Me.lblDemo.Text = "Your Trial has expired!"

            MsgBox("UNCONDITIONAL 30 DAY MONEY BACK GUARANTEE" & vbCrLf & vbCrLf & _
                   "The " & g_AppTitle & " Demo Period has Expired!" & vbCrLf & _
                   "Purchase an unlock code to continue using " & g_AppTitle & "." & vbCrLf & _
                   "Your purchase is RISK FREE." & vbCrLf & vbCrLf & _
                   "If, for any reason, you decide that you are not satisfied with " & g_AppTitle & " within 30 DAYS of purchase, we will refund your money." & vbCrLf & _
                   "No questions asked!", _
                    MsgBoxStyle.Exclamation, _
                    "The " & g_AppTitle & " Unconditional Money Back Guarantee ")

        Else

            ' Zero days left gives the last-day message; for example, 5 gives "Demo Version: 5
            ' Trial Days Remaining", where Trim$ strips the leading space Str$ adds before
            ' positive numbers.
            If CInt(clsArmCopy.DaysLeft) = 0 Then
                Me.lblDemo.Text = "Today is the last day of your trial!"
            Else
                Me.lblDemo.Text = "Demo Version: " & Trim$(Str$(clsArmCopy.DaysLeft)) & " Trial Days Remaining"
            End If

        End If

    End Sub

End Class
