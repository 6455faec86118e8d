' Runs a five-page tour on tab pages, with Back, Next and Finish buttons that all move through
' ShowPage. On load it reads the start-up checkbox and calls ArchiveCreateLabelsUpdate, which sets
' the page-four controls by whether g_clsArchiveFolders has any rows. The settings link refreshes
' those controls after its modal dialog closes. On Finish, the link's current text decides the
' DialogResult the caller reads.
Option Compare Text
Public Class frmTour

    Private Const NUMPAGES As Integer = 5
    Private Const LNK_TEXT_CREATE As String = "I want to manually select/create folders to use as buckets"
    Private Const LNK_TEXT_MODIFY As String = "Add or Modify Archive Buckets"
    Public blnShowTourOnSettings As Boolean = False

    ''' <summary>
    ''' Takes a 1-based page from 1 to NUMPAGES and has no range check, so it relies on Back being
    ''' disabled on page 1 and Next on the last page. For example, page 5 selects tab index 4,
    ''' enables only Back and Finish, and shows "Page 5 of 5".
    ''' </summary>
    Sub ShowPage(ByVal intPage As Integer)

        cmdFinish.Enabled = False
        cmdNext.Enabled = True
        cmdBack.Enabled = True

        If intPage = 1 Then
            cmdBack.Enabled = False
        End If

        If intPage = NUMPAGES Then
            cmdNext.Enabled = False
            cmdFinish.Enabled = True
        End If

        TabControl1.SelectedIndex = intPage - 1

        lblPage.Text = "Page " & intPage.ToString() & " of " & NUMPAGES.ToString()

    End Sub

    Private Sub cmdFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFinish.Click

        ' Saves the checkbox state that frmTour_Load read, so it shows the same way next time.
        basRegistryKeysEN.StartUpDoNotShowSet(chkShowAtStartUp.Checked)
        ' OK only when the link still shows the create text, which means the table was empty at
        ' the last refresh. Option Compare Text makes this comparison case-insensitive.
        If lnkSettings.Text = LNK_TEXT_CREATE Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If
        ' Hides the form instead of closing it, so the caller keeps the instance and its
        ' DialogResult.
        Me.Hide()

    End Sub

    Private Sub cmdNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNext.Click

        Dim intPageNumber As Integer

        ' Converts the 0-based tab index to a page number: index 2 is page 3, so Next shows page
        ' 4.
        intPageNumber = TabControl1.SelectedIndex + 1
        ShowPage(intPageNumber + 1)

    End Sub

    Private Sub cmdBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBack.Click

        Dim intPageNumber As Integer

        intPageNumber = TabControl1.SelectedIndex + 1
        ShowPage(intPageNumber - 1)

    End Sub

    Private Sub frmTour_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Dim objExplWrap As clsExplWrap

        Try

            ' Is this still needed??
            If g_OutlookVersion < 14 Then
                ' Walks indexes 1 to Count and clears the flag on every wrapper, but only when
                ' g_OutlookVersion is below 14.
                For i As Integer = 1 To g_colExplWrap.Count
                    objExplWrap = CType(g_colExplWrap.Item(i), clsExplWrap)
                    objExplWrap.blnGotoBucketDropdownUpdated = False
                Next i
            End If

        Catch ex As Exception
            ' Errors are shown to the user and not rethrown, so closing always finishes.
            MsgBox(ex.Message)
        Finally
            objExplWrap = Nothing
        End Try

    End Sub

    Private Sub frmTour_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        chkShowAtStartUp.Checked = basRegistryKeysEN.StartUpDoNotShowGet
        Call ArchiveCreateLabelsUpdate()
        ' These fixes are due to transparent labels inside pictureboxes
        Label1.Parent = pctStep1
        Label2.Parent = pctStep1
        Label4.Parent = pctStep2
        Label3.Parent = pctStep2
        Label11.Parent = pctStep2
        Label8.Parent = pctStep3
        Label7.Parent = pctStep3
        Label6.Parent = pctStep4
        Label5.Parent = pctStep4
        lblQuestion.Parent = pctStep4
        lblArchiveExists.Parent = pctStep4
        lblArchiveCreate.Parent = pctStep4
        lnkSettings.Parent = pctStep4
        optYes.Parent = pctStep4
        optNo.Parent = pctStep4
        Label10.Parent = pctStep5
        Label9.Parent = pctStep5
        Label12.Parent = pctStep5
        Label13.Parent = pctStep5

    End Sub

    Private Sub TabPage3_GotFocus(ByVal sender As System.Object, _
          ByVal e As EventArgs) Handles TabPage3.GotFocus
    End Sub

    Sub ArchiveCreateLabelsUpdate()

        ' Set the labels so the suggestion to create a Bucket if none exist and doesn't display if one already exists.
        If g_clsArchiveFolders.DataTable.Rows.Count = 0 Then
            lblQuestion.Visible = True
            optYes.Visible = True
            lblArchiveCreate.Visible = True
            optNo.Visible = True
            lblArchiveExists.Visible = False
            lnkSettings.Text = LNK_TEXT_CREATE
            ' Places the link 3 pixels below whichever control is visible last.
            lnkSettings.Top = optNo.Top + optNo.PreferredSize.Height + 3
        Else
            lblQuestion.Visible = False
            optYes.Visible = False
            lblArchiveCreate.Visible = False
            optNo.Checked = True ' Set this value true so a new bucket is not created
            optNo.Visible = False
            lblArchiveExists.Visible = True
            lnkSettings.Text = LNK_TEXT_MODIFY
            lnkSettings.Top = lblArchiveExists.Top + lblArchiveExists.PreferredHeight + 3
        End If

    End Sub

    Private Sub lnkSettings_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSettings.LinkClicked

        Dim objSettingsForm As frmSettings

        objSettingsForm = New frmSettings
        ' The settings form keeps its tour button only when blnShowTourOnSettings is set.
        If Not Me.blnShowTourOnSettings Then
            objSettingsForm.cmdShowTour.Visible = False
        End If
        ' Opens the settings dialog on its second tab.
        objSettingsForm.tbCtlSettings.SelectedIndex = 1
        objSettingsForm.ShowDialog()
        objSettingsForm.Dispose()
        ' Refreshes after the dialog because buckets may have been added or removed there.
        Call ArchiveCreateLabelsUpdate()

    End Sub

End Class
