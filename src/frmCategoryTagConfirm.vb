''' <summary>
''' Confirms and runs a sync between Outlook master categories and email tags in one or both
''' directions. The user ticks the directions and presses OK, which lists the chosen actions for
''' confirmation, runs the copy routines and closes the form. Backing out of the confirmation keeps
''' the form open. The update-master-category checkbox is filled from the stored setting when the
''' form is built and is saved back only after a successful sync. Any exception puts the choices and
''' buttons back so the user can try again.
''' </summary>
Public Class frmCategoryTagConfirm

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            If chkMasterToTags.Checked = False And chkTagsToMaster.Checked = False Then
                MsgBox("Please tick the boxes to indicate what action you would like taken", MsgBoxStyle.Information, "No action selected - " & g_AppTitle)
                Exit Sub
            End If
            ' Each IIf adds a line only for a ticked box, so ticking just the first box lists a
            ' single action.
            If MsgBox("The following action(s) are about to be run:" & vbCrLf & _
                      IIf(chkMasterToTags.Checked, vbCrLf & "Outlook Master Categories will be copied to Email Tags list.", "") & _
                      IIf(chkTagsToMaster.Checked, vbCrLf & "Email Tags will be copied to Outlook Master Categories list.", "") _
                      & vbCrLf & vbCrLf & _
                      "You will need to manually delete entries if you want to undo this later.", _
                      MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Confirm Sync - " & g_AppTitle) = MsgBoxResult.Ok Then

                Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

                ' Hiding the choices and disabling both buttons stops a second run from starting
                ' mid-sync, and Refresh repaints the form before the long work blocks it.
                pnlCheckBoxed.Visible = False

                Me.Refresh()

                cmdOK.Enabled = False
                cmdCancel.Enabled = False


                ' When both boxes are ticked, master categories are copied to tags first, then
                ' tags to master.
                If chkMasterToTags.Checked Then
                    LoadMasterCategory(False)
                End If

                If chkTagsToMaster.Checked Then
                    LoadTagsIntoMasterCategoryList(False)
                End If

                Me.Cursor = System.Windows.Forms.Cursors.Default

                MsgBox("The action(s) completed successfully.", MsgBoxStyle.Information, "Sync Tags and Categories - " & g_AppTitle)

                Me.Close()

                'Save update master category choice
                UpdateMasterCategorySet(chkUpdateMasterCategory.Checked)


            Else
                ' Setting DialogResult back to None keeps a modally shown form from closing, so
                ' the user can change the choices.
                Me.DialogResult = System.Windows.Forms.DialogResult.None
                Exit Sub
            End If

        Catch ex As Exception
            ' Says why the sync stopped and brings back the choices, OK and Cancel, so the dialog
            ' can be run again or closed after a failure.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            pnlCheckBoxed.Visible = True
            cmdOK.Enabled = True
            cmdCancel.Enabled = True
            MsgBox("Error occurred while syncing tags and categories." & vbCrLf & "Error: " & ex.Message, MsgBoxStyle.Information, "Sync Tags and Categories - " & g_AppTitle)
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        chkUpdateMasterCategory.Checked = UpdateMasterCategoryGet()
    End Sub
End Class
