<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTagEmail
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTagEmail))
        Me.cmdClose = New System.Windows.Forms.Button
        Me.cmdTag = New System.Windows.Forms.Button
        Me.cmdArchive = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSendTag = New System.Windows.Forms.Button
        Me.chkCopy = New System.Windows.Forms.CheckBox
        Me.cmdCancelSend = New System.Windows.Forms.Button
        Me.cmdSendOnly = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdSendDelete = New System.Windows.Forms.Button
        Me.chkMarkRead = New System.Windows.Forms.CheckBox
        Me.cboFolder = New System.Windows.Forms.ComboBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.chkDoNotShowOnSend = New System.Windows.Forms.CheckBox
        Me.lblSuggestions = New System.Windows.Forms.Label
        Me.pnlRecentlyUsed = New System.Windows.Forms.Panel
        Me.cmnusSuggestion = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmnuMaintainTagsList = New System.Windows.Forms.ToolStripMenuItem
        Me.tsmnuSyncTags = New System.Windows.Forms.ToolStripMenuItem
        Me.lnklblShowAll = New System.Windows.Forms.LinkLabel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.chkFileOriginalReplies = New System.Windows.Forms.CheckBox
        Me.pbProcessMultiple = New System.Windows.Forms.ProgressBar
        Me.txtTag1 = New EmailTags.TextBoxSpecial_1
        Me.cmnusSuggestion.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdClose.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkTurquoise
        Me.cmdClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Location = New System.Drawing.Point(425, 305)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(83, 23)
        Me.cmdClose.TabIndex = 14
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdTag
        '
        Me.cmdTag.BackColor = System.Drawing.SystemColors.Control
        Me.cmdTag.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdTag.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkTurquoise
        Me.cmdTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdTag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdTag.Location = New System.Drawing.Point(20, 305)
        Me.cmdTag.Name = "cmdTag"
        Me.cmdTag.Size = New System.Drawing.Size(72, 24)
        Me.cmdTag.TabIndex = 9
        Me.cmdTag.Text = "&Tag"
        Me.cmdTag.UseVisualStyleBackColor = True
        '
        'cmdArchive
        '
        Me.cmdArchive.BackColor = System.Drawing.SystemColors.Control
        Me.cmdArchive.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdArchive.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkTurquoise
        Me.cmdArchive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdArchive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdArchive.Location = New System.Drawing.Point(336, 305)
        Me.cmdArchive.Name = "cmdArchive"
        Me.cmdArchive.Size = New System.Drawing.Size(84, 24)
        Me.cmdArchive.TabIndex = 12
        Me.cmdArchive.Text = "Tag && &File"
        Me.cmdArchive.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(19, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Tags:"
        '
        'cmdSendTag
        '
        Me.cmdSendTag.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSendTag.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdSendTag.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkTurquoise
        Me.cmdSendTag.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdSendTag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSendTag.Location = New System.Drawing.Point(336, 305)
        Me.cmdSendTag.Name = "cmdSendTag"
        Me.cmdSendTag.Size = New System.Drawing.Size(85, 24)
        Me.cmdSendTag.TabIndex = 11
        Me.cmdSendTag.Text = "&Send && File"
        Me.cmdSendTag.UseVisualStyleBackColor = True
        '
        'chkCopy
        '
        Me.chkCopy.AutoSize = True
        Me.chkCopy.BackColor = System.Drawing.Color.Transparent
        Me.chkCopy.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.chkCopy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkCopy.Location = New System.Drawing.Point(59, 262)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Size = New System.Drawing.Size(194, 17)
        Me.chkCopy.TabIndex = 5
        Me.chkCopy.Text = "Leave a copy of email in Sent Items"
        Me.chkCopy.UseVisualStyleBackColor = False
        '
        'cmdCancelSend
        '
        Me.cmdCancelSend.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancelSend.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancelSend.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdCancelSend.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkTurquoise
        Me.cmdCancelSend.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdCancelSend.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancelSend.Location = New System.Drawing.Point(425, 305)
        Me.cmdCancelSend.Name = "cmdCancelSend"
        Me.cmdCancelSend.Size = New System.Drawing.Size(83, 24)
        Me.cmdCancelSend.TabIndex = 13
        Me.cmdCancelSend.Text = "&Cancel Send"
        Me.cmdCancelSend.UseVisualStyleBackColor = True
        '
        'cmdSendOnly
        '
        Me.cmdSendOnly.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSendOnly.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdSendOnly.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkTurquoise
        Me.cmdSendOnly.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdSendOnly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSendOnly.Location = New System.Drawing.Point(20, 305)
        Me.cmdSendOnly.Name = "cmdSendOnly"
        Me.cmdSendOnly.Size = New System.Drawing.Size(75, 24)
        Me.cmdSendOnly.TabIndex = 8
        Me.cmdSendOnly.Text = "Send &Only"
        Me.cmdSendOnly.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(19, 240)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(37, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "File in:"
        '
        'cmdSendDelete
        '
        Me.cmdSendDelete.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSendDelete.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.cmdSendDelete.FlatAppearance.MouseOverBackColor = System.Drawing.Color.DarkTurquoise
        Me.cmdSendDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.cmdSendDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSendDelete.Location = New System.Drawing.Point(98, 305)
        Me.cmdSendDelete.Name = "cmdSendDelete"
        Me.cmdSendDelete.Size = New System.Drawing.Size(97, 24)
        Me.cmdSendDelete.TabIndex = 10
        Me.cmdSendDelete.Text = "Send && &Delete"
        Me.cmdSendDelete.UseVisualStyleBackColor = True
        '
        'chkMarkRead
        '
        Me.chkMarkRead.AutoSize = True
        Me.chkMarkRead.BackColor = System.Drawing.Color.Transparent
        Me.chkMarkRead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.chkMarkRead.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkMarkRead.Location = New System.Drawing.Point(59, 262)
        Me.chkMarkRead.Name = "chkMarkRead"
        Me.chkMarkRead.Size = New System.Drawing.Size(253, 17)
        Me.chkMarkRead.TabIndex = 6
        Me.chkMarkRead.Text = "Mark email as read when filing (if it is still unread)"
        Me.chkMarkRead.UseVisualStyleBackColor = False
        '
        'cboFolder
        '
        Me.cboFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFolder.FormattingEnabled = True
        Me.cboFolder.Location = New System.Drawing.Point(59, 237)
        Me.cboFolder.Name = "cboFolder"
        Me.cboFolder.Size = New System.Drawing.Size(449, 21)
        Me.cboFolder.TabIndex = 4
        '
        'lblTitle
        '
        Me.lblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Black
        Me.lblTitle.Location = New System.Drawing.Point(71, 22)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(447, 24)
        Me.lblTitle.TabIndex = 28
        Me.lblTitle.Text = "Tag your email with keywords so they are easier to find later"
        '
        'chkDoNotShowOnSend
        '
        Me.chkDoNotShowOnSend.AutoSize = True
        Me.chkDoNotShowOnSend.BackColor = System.Drawing.Color.Transparent
        Me.chkDoNotShowOnSend.Location = New System.Drawing.Point(59, 280)
        Me.chkDoNotShowOnSend.Name = "chkDoNotShowOnSend"
        Me.chkDoNotShowOnSend.Size = New System.Drawing.Size(215, 17)
        Me.chkDoNotShowOnSend.TabIndex = 7
        Me.chkDoNotShowOnSend.Text = "Do not show this screen on Send again."
        Me.chkDoNotShowOnSend.UseVisualStyleBackColor = False
        '
        'lblSuggestions
        '
        Me.lblSuggestions.AutoSize = True
        Me.lblSuggestions.BackColor = System.Drawing.Color.Transparent
        Me.lblSuggestions.Location = New System.Drawing.Point(56, 85)
        Me.lblSuggestions.Name = "lblSuggestions"
        Me.lblSuggestions.Size = New System.Drawing.Size(147, 13)
        Me.lblSuggestions.TabIndex = 31
        Me.lblSuggestions.Text = "Suggestions (Click to choose)"
        '
        'pnlRecentlyUsed
        '
        Me.pnlRecentlyUsed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRecentlyUsed.AutoScroll = True
        Me.pnlRecentlyUsed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlRecentlyUsed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRecentlyUsed.ContextMenuStrip = Me.cmnusSuggestion
        Me.pnlRecentlyUsed.Location = New System.Drawing.Point(59, 102)
        Me.pnlRecentlyUsed.Name = "pnlRecentlyUsed"
        Me.pnlRecentlyUsed.Size = New System.Drawing.Size(451, 122)
        Me.pnlRecentlyUsed.TabIndex = 3
        '
        'cmnusSuggestion
        '
        Me.cmnusSuggestion.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmnuMaintainTagsList, Me.tsmnuSyncTags})
        Me.cmnusSuggestion.Name = "cmnusSuggestion"
        Me.cmnusSuggestion.Size = New System.Drawing.Size(213, 48)
        '
        'tsmnuMaintainTagsList
        '
        Me.tsmnuMaintainTagsList.Name = "tsmnuMaintainTagsList"
        Me.tsmnuMaintainTagsList.Size = New System.Drawing.Size(212, 22)
        Me.tsmnuMaintainTagsList.Text = "Maintain Tags List"
        '
        'tsmnuSyncTags
        '
        Me.tsmnuSyncTags.Name = "tsmnuSyncTags"
        Me.tsmnuSyncTags.Size = New System.Drawing.Size(212, 22)
        Me.tsmnuSyncTags.Text = "Sync Tags with Categories"
        '
        'lnklblShowAll
        '
        Me.lnklblShowAll.AutoSize = True
        Me.lnklblShowAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnklblShowAll.BackColor = System.Drawing.Color.Transparent
        Me.lnklblShowAll.Location = New System.Drawing.Point(323, 82)
        Me.lnklblShowAll.Name = "lnklblShowAll"
        Me.lnklblShowAll.Size = New System.Drawing.Size(187, 13)
        Me.lnklblShowAll.TabIndex = 2
        Me.lnklblShowAll.TabStop = True
        Me.lnklblShowAll.Text = "Show All Tags"
        Me.lnklblShowAll.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(501, 318)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 21)
        Me.PictureBox1.TabIndex = 32
        Me.PictureBox1.TabStop = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(53, 45)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 33
        Me.PictureBox2.TabStop = False
        '
        'chkFileOriginalReplies
        '
        Me.chkFileOriginalReplies.AutoSize = True
        Me.chkFileOriginalReplies.Location = New System.Drawing.Point(319, 262)
        Me.chkFileOriginalReplies.Name = "chkFileOriginalReplies"
        Me.chkFileOriginalReplies.Size = New System.Drawing.Size(170, 17)
        Me.chkFileOriginalReplies.TabIndex = 34
        Me.chkFileOriginalReplies.Text = "Tag and file original with Reply"
        Me.chkFileOriginalReplies.UseVisualStyleBackColor = True
        '
        'pbProcessMultiple
        '
        Me.pbProcessMultiple.Location = New System.Drawing.Point(51, 284)
        Me.pbProcessMultiple.MarqueeAnimationSpeed = 30
        Me.pbProcessMultiple.Name = "pbProcessMultiple"
        Me.pbProcessMultiple.Size = New System.Drawing.Size(430, 17)
        Me.pbProcessMultiple.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.pbProcessMultiple.TabIndex = 35
        Me.pbProcessMultiple.Visible = False
        '
        'txtTag1
        '
        Me.txtTag1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTag1.AutoSize = True
        Me.txtTag1.BackColor = System.Drawing.Color.Transparent
        Me.txtTag1.ControlRefresh = False
        Me.txtTag1.Location = New System.Drawing.Point(59, 58)
        Me.txtTag1.Name = "txtTag1"
        Me.txtTag1.Size = New System.Drawing.Size(451, 37)
        Me.txtTag1.TabIndex = 1
        '
        'frmTagEmail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.cmdCancelSend
        Me.ClientSize = New System.Drawing.Size(530, 343)
        Me.Controls.Add(Me.pbProcessMultiple)
        Me.Controls.Add(Me.chkFileOriginalReplies)
        Me.Controls.Add(Me.lnklblShowAll)
        Me.Controls.Add(Me.lblSuggestions)
        Me.Controls.Add(Me.txtTag1)
        Me.Controls.Add(Me.pnlRecentlyUsed)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.cboFolder)
        Me.Controls.Add(Me.chkMarkRead)
        Me.Controls.Add(Me.chkDoNotShowOnSend)
        Me.Controls.Add(Me.cmdSendDelete)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdSendOnly)
        Me.Controls.Add(Me.chkCopy)
        Me.Controls.Add(Me.cmdCancelSend)
        Me.Controls.Add(Me.cmdSendTag)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdArchive)
        Me.Controls.Add(Me.cmdTag)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTagEmail"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tag Email"
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(164, Byte), Integer))
        Me.cmnusSuggestion.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdTag As System.Windows.Forms.Button
    Friend WithEvents cmdArchive As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSendTag As System.Windows.Forms.Button
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
    Friend WithEvents cmdCancelSend As System.Windows.Forms.Button
    Friend WithEvents cmdSendOnly As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdSendDelete As System.Windows.Forms.Button
    Friend WithEvents chkMarkRead As System.Windows.Forms.CheckBox
    Friend WithEvents cboFolder As System.Windows.Forms.ComboBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents chkDoNotShowOnSend As System.Windows.Forms.CheckBox
    Friend WithEvents txtTag1 As EmailTags.TextBoxSpecial_1
    Friend WithEvents lblSuggestions As System.Windows.Forms.Label
    Friend WithEvents pnlRecentlyUsed As System.Windows.Forms.Panel
    Friend WithEvents cmnusSuggestion As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmnuMaintainTagsList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuSyncTags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lnklblShowAll As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents chkFileOriginalReplies As System.Windows.Forms.CheckBox
    Friend WithEvents pbProcessMultiple As System.Windows.Forms.ProgressBar
End Class
