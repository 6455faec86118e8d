<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tbCtlSettings = New System.Windows.Forms.TabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.chkAutoSuggest = New System.Windows.Forms.CheckBox
        Me.chkMarkRead = New System.Windows.Forms.CheckBox
        Me.chkShowReminders = New System.Windows.Forms.CheckBox
        Me.chkFileOriginalReplies = New System.Windows.Forms.CheckBox
        Me.chkUpdateMasterCategory = New System.Windows.Forms.CheckBox
        Me.chkSendPrompt = New System.Windows.Forms.CheckBox
        Me.chkSaveSendCopy = New System.Windows.Forms.CheckBox
        Me.chkStartUpDoNotShow = New System.Windows.Forms.CheckBox
        Me.cmdTagList = New System.Windows.Forms.Button
        Me.tabBuckets = New System.Windows.Forms.TabPage
        Me.lvwBuckets = New System.Windows.Forms.ListView
        Me.colName = New System.Windows.Forms.ColumnHeader
        Me.colPath = New System.Windows.Forms.ColumnHeader
        Me.colDefault = New System.Windows.Forms.ColumnHeader
        Me.lblDefault = New System.Windows.Forms.Label
        Me.cboDefault = New System.Windows.Forms.ComboBox
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdRemove = New System.Windows.Forms.Button
        Me.cmdShowTour = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.tbCtlSettings.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabBuckets.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbCtlSettings
        '
        Me.tbCtlSettings.Controls.Add(Me.tabGeneral)
        Me.tbCtlSettings.Controls.Add(Me.tabBuckets)
        Me.tbCtlSettings.Location = New System.Drawing.Point(12, 12)
        Me.tbCtlSettings.Name = "tbCtlSettings"
        Me.tbCtlSettings.SelectedIndex = 0
        Me.tbCtlSettings.Size = New System.Drawing.Size(460, 310)
        Me.tbCtlSettings.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.chkAutoSuggest)
        Me.tabGeneral.Controls.Add(Me.chkMarkRead)
        Me.tabGeneral.Controls.Add(Me.chkShowReminders)
        Me.tabGeneral.Controls.Add(Me.chkFileOriginalReplies)
        Me.tabGeneral.Controls.Add(Me.chkUpdateMasterCategory)
        Me.tabGeneral.Controls.Add(Me.chkSendPrompt)
        Me.tabGeneral.Controls.Add(Me.chkSaveSendCopy)
        Me.tabGeneral.Controls.Add(Me.chkStartUpDoNotShow)
        Me.tabGeneral.Controls.Add(Me.cmdTagList)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneral.Size = New System.Drawing.Size(452, 284)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        Me.tabGeneral.UseVisualStyleBackColor = True
        '
        'chkAutoSuggest
        '
        Me.chkAutoSuggest.AutoSize = True
        Me.chkAutoSuggest.Location = New System.Drawing.Point(15, 15)
        Me.chkAutoSuggest.Name = "chkAutoSuggest"
        Me.chkAutoSuggest.Size = New System.Drawing.Size(298, 17)
        Me.chkAutoSuggest.TabIndex = 0
        Me.chkAutoSuggest.Text = "Suggest tags automatically when tagging an email"
        Me.chkAutoSuggest.UseVisualStyleBackColor = True
        '
        'chkMarkRead
        '
        Me.chkMarkRead.AutoSize = True
        Me.chkMarkRead.Location = New System.Drawing.Point(15, 40)
        Me.chkMarkRead.Name = "chkMarkRead"
        Me.chkMarkRead.Size = New System.Drawing.Size(281, 17)
        Me.chkMarkRead.TabIndex = 1
        Me.chkMarkRead.Text = "Mark email as read when filing (if it is still unread)"
        Me.chkMarkRead.UseVisualStyleBackColor = True
        '
        'chkShowReminders
        '
        Me.chkShowReminders.AutoSize = True
        Me.chkShowReminders.Location = New System.Drawing.Point(15, 65)
        Me.chkShowReminders.Name = "chkShowReminders"
        Me.chkShowReminders.Size = New System.Drawing.Size(300, 17)
        Me.chkShowReminders.TabIndex = 2
        Me.chkShowReminders.Text = "Show a reminder when new emails arrive in your Inbox"
        Me.chkShowReminders.UseVisualStyleBackColor = True
        '
        'chkFileOriginalReplies
        '
        Me.chkFileOriginalReplies.AutoSize = True
        Me.chkFileOriginalReplies.Location = New System.Drawing.Point(15, 90)
        Me.chkFileOriginalReplies.Name = "chkFileOriginalReplies"
        Me.chkFileOriginalReplies.Size = New System.Drawing.Size(180, 17)
        Me.chkFileOriginalReplies.TabIndex = 3
        Me.chkFileOriginalReplies.Text = "Tag and file original with Reply"
        Me.chkFileOriginalReplies.UseVisualStyleBackColor = True
        '
        'chkUpdateMasterCategory
        '
        Me.chkUpdateMasterCategory.Location = New System.Drawing.Point(15, 115)
        Me.chkUpdateMasterCategory.Name = "chkUpdateMasterCategory"
        Me.chkUpdateMasterCategory.Size = New System.Drawing.Size(425, 31)
        Me.chkUpdateMasterCategory.TabIndex = 4
        Me.chkUpdateMasterCategory.Text = "Automatically update Outlook Master Categories list whenever I update my Email Ta" & _
            "gs list"
        Me.chkUpdateMasterCategory.UseVisualStyleBackColor = True
        '
        'chkSendPrompt
        '
        Me.chkSendPrompt.AutoSize = True
        Me.chkSendPrompt.Location = New System.Drawing.Point(15, 152)
        Me.chkSendPrompt.Name = "chkSendPrompt"
        Me.chkSendPrompt.Size = New System.Drawing.Size(261, 17)
        Me.chkSendPrompt.TabIndex = 5
        Me.chkSendPrompt.Text = "Show the Tag && File screen when I send an email"
        Me.chkSendPrompt.UseVisualStyleBackColor = True
        '
        'chkSaveSendCopy
        '
        Me.chkSaveSendCopy.AutoSize = True
        Me.chkSaveSendCopy.Location = New System.Drawing.Point(15, 177)
        Me.chkSaveSendCopy.Name = "chkSaveSendCopy"
        Me.chkSaveSendCopy.Size = New System.Drawing.Size(203, 17)
        Me.chkSaveSendCopy.TabIndex = 6
        Me.chkSaveSendCopy.Text = "Leave a copy of email in Sent Items"
        Me.chkSaveSendCopy.UseVisualStyleBackColor = True
        '
        'chkStartUpDoNotShow
        '
        Me.chkStartUpDoNotShow.AutoSize = True
        Me.chkStartUpDoNotShow.Location = New System.Drawing.Point(15, 202)
        Me.chkStartUpDoNotShow.Name = "chkStartUpDoNotShow"
        Me.chkStartUpDoNotShow.Size = New System.Drawing.Size(268, 17)
        Me.chkStartUpDoNotShow.TabIndex = 7
        Me.chkStartUpDoNotShow.Text = "Do not show the tour when Outlook starts"
        Me.chkStartUpDoNotShow.UseVisualStyleBackColor = True
        '
        'cmdTagList
        '
        Me.cmdTagList.Location = New System.Drawing.Point(15, 240)
        Me.cmdTagList.Name = "cmdTagList"
        Me.cmdTagList.Size = New System.Drawing.Size(150, 23)
        Me.cmdTagList.TabIndex = 8
        Me.cmdTagList.Text = "Maintain Tags &List..."
        Me.cmdTagList.UseVisualStyleBackColor = True
        '
        'tabBuckets
        '
        Me.tabBuckets.Controls.Add(Me.lvwBuckets)
        Me.tabBuckets.Controls.Add(Me.lblDefault)
        Me.tabBuckets.Controls.Add(Me.cboDefault)
        Me.tabBuckets.Controls.Add(Me.cmdAdd)
        Me.tabBuckets.Controls.Add(Me.cmdRemove)
        Me.tabBuckets.Location = New System.Drawing.Point(4, 22)
        Me.tabBuckets.Name = "tabBuckets"
        Me.tabBuckets.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBuckets.Size = New System.Drawing.Size(452, 284)
        Me.tabBuckets.TabIndex = 1
        Me.tabBuckets.Text = "Archive Buckets"
        Me.tabBuckets.UseVisualStyleBackColor = True
        '
        'lvwBuckets
        '
        Me.lvwBuckets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colPath, Me.colDefault})
        Me.lvwBuckets.FullRowSelect = True
        Me.lvwBuckets.HideSelection = False
        Me.lvwBuckets.Location = New System.Drawing.Point(6, 6)
        Me.lvwBuckets.MultiSelect = False
        Me.lvwBuckets.Name = "lvwBuckets"
        Me.lvwBuckets.Size = New System.Drawing.Size(440, 210)
        Me.lvwBuckets.TabIndex = 0
        Me.lvwBuckets.UseCompatibleStateImageBehavior = False
        Me.lvwBuckets.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 110
        '
        'colPath
        '
        Me.colPath.Text = "Folder"
        Me.colPath.Width = 230
        '
        'colDefault
        '
        Me.colDefault.Text = "Default"
        Me.colDefault.Width = 90
        '
        'lblDefault
        '
        Me.lblDefault.AutoSize = True
        Me.lblDefault.Location = New System.Drawing.Point(6, 228)
        Me.lblDefault.Name = "lblDefault"
        Me.lblDefault.Size = New System.Drawing.Size(83, 13)
        Me.lblDefault.TabIndex = 1
        Me.lblDefault.Text = "Selected bucket:"
        '
        'cboDefault
        '
        Me.cboDefault.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDefault.FormattingEnabled = True
        Me.cboDefault.Items.AddRange(New Object() {"Default for None", "Default for Sending emails only", "Default for Recieved emails only", "Default for Both"})
        Me.cboDefault.Location = New System.Drawing.Point(100, 225)
        Me.cboDefault.Name = "cboDefault"
        Me.cboDefault.Size = New System.Drawing.Size(223, 21)
        Me.cboDefault.TabIndex = 2
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(6, 255)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 23)
        Me.cmdAdd.TabIndex = 3
        Me.cmdAdd.Text = "&Add..."
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdRemove
        '
        Me.cmdRemove.Location = New System.Drawing.Point(87, 255)
        Me.cmdRemove.Name = "cmdRemove"
        Me.cmdRemove.Size = New System.Drawing.Size(75, 23)
        Me.cmdRemove.TabIndex = 4
        Me.cmdRemove.Text = "&Remove"
        Me.cmdRemove.UseVisualStyleBackColor = True
        '
        'cmdShowTour
        '
        Me.cmdShowTour.Location = New System.Drawing.Point(12, 335)
        Me.cmdShowTour.Name = "cmdShowTour"
        Me.cmdShowTour.Size = New System.Drawing.Size(100, 23)
        Me.cmdShowTour.TabIndex = 1
        Me.cmdShowTour.Text = "Show &Tour"
        Me.cmdShowTour.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(316, 335)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(397, 335)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmSettings
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 370)
        Me.Controls.Add(Me.tbCtlSettings)
        Me.Controls.Add(Me.cmdShowTour)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Settings - Email Tags"
        Me.tbCtlSettings.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabGeneral.PerformLayout()
        Me.tabBuckets.ResumeLayout(False)
        Me.tabBuckets.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbCtlSettings As System.Windows.Forms.TabControl
    Friend WithEvents tabGeneral As System.Windows.Forms.TabPage
    Friend WithEvents chkAutoSuggest As System.Windows.Forms.CheckBox
    Friend WithEvents chkMarkRead As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowReminders As System.Windows.Forms.CheckBox
    Friend WithEvents chkFileOriginalReplies As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateMasterCategory As System.Windows.Forms.CheckBox
    Friend WithEvents chkSendPrompt As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveSendCopy As System.Windows.Forms.CheckBox
    Friend WithEvents chkStartUpDoNotShow As System.Windows.Forms.CheckBox
    Friend WithEvents cmdTagList As System.Windows.Forms.Button
    Friend WithEvents tabBuckets As System.Windows.Forms.TabPage
    Friend WithEvents lvwBuckets As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPath As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDefault As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblDefault As System.Windows.Forms.Label
    Friend WithEvents cboDefault As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRemove As System.Windows.Forms.Button
    Friend WithEvents cmdShowTour As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
