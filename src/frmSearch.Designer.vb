<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSearch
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSearch))
        Me.tblTitle = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.optCurrent = New System.Windows.Forms.RadioButton()
        Me.optFolder = New System.Windows.Forms.RadioButton()
        Me.cboFolder = New System.Windows.Forms.ComboBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.lblRecentlyUsed = New System.Windows.Forms.Label()
        Me.pnlRecentlyUsed = New System.Windows.Forms.Panel()
        Me.cmnusSuggestion = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmnuMaintainTagsList = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmnuSyncTags = New System.Windows.Forms.ToolStripMenuItem()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lnklblShowAll = New System.Windows.Forms.LinkLabel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtTag1 = New EmailTags.TextBoxSpecial_1()
        Me.cmnusSuggestion.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tblTitle
        '
        Me.tblTitle.AutoSize = True
        Me.tblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tblTitle.Location = New System.Drawing.Point(70, 20)
        Me.tblTitle.Name = "tblTitle"
        Me.tblTitle.Size = New System.Drawing.Size(229, 13)
        Me.tblTitle.TabIndex = 1
        Me.tblTitle.Text = "What tag(s) do you want to search for?"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 232)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(44, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Search:"
        '
        'optAll
        '
        Me.optAll.AutoSize = True
        Me.optAll.Checked = True
        Me.optAll.Location = New System.Drawing.Point(58, 230)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(73, 17)
        Me.optAll.TabIndex = 4
        Me.optAll.TabStop = True
        Me.optAll.Text = "All Folders"
        Me.optAll.UseVisualStyleBackColor = True
        '
        'optCurrent
        '
        Me.optCurrent.AutoSize = True
        Me.optCurrent.Location = New System.Drawing.Point(170, 232)
        Me.optCurrent.Name = "optCurrent"
        Me.optCurrent.Size = New System.Drawing.Size(91, 17)
        Me.optCurrent.TabIndex = 5
        Me.optCurrent.Text = "Current Folder"
        Me.optCurrent.UseVisualStyleBackColor = True
        '
        'optFolder
        '
        Me.optFolder.AutoSize = True
        Me.optFolder.Location = New System.Drawing.Point(58, 254)
        Me.optFolder.Name = "optFolder"
        Me.optFolder.Size = New System.Drawing.Size(57, 17)
        Me.optFolder.TabIndex = 6
        Me.optFolder.Text = "Folder:"
        Me.optFolder.UseVisualStyleBackColor = True
        '
        'cboFolder
        '
        Me.cboFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFolder.Enabled = False
        Me.cboFolder.FormattingEnabled = True
        Me.cboFolder.Location = New System.Drawing.Point(132, 254)
        Me.cboFolder.Name = "cboFolder"
        Me.cboFolder.Size = New System.Drawing.Size(378, 21)
        Me.cboFolder.TabIndex = 7
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(344, 291)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(80, 22)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(430, 291)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'lblRecentlyUsed
        '
        Me.lblRecentlyUsed.AutoSize = True
        Me.lblRecentlyUsed.Location = New System.Drawing.Point(55, 80)
        Me.lblRecentlyUsed.Name = "lblRecentlyUsed"
        Me.lblRecentlyUsed.Size = New System.Drawing.Size(184, 13)
        Me.lblRecentlyUsed.TabIndex = 10
        Me.lblRecentlyUsed.Text = "Recently used Tags (Click to choose)"
        '
        'pnlRecentlyUsed
        '
        Me.pnlRecentlyUsed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlRecentlyUsed.AutoScroll = True
        Me.pnlRecentlyUsed.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.pnlRecentlyUsed.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRecentlyUsed.ContextMenuStrip = Me.cmnusSuggestion
        Me.pnlRecentlyUsed.Location = New System.Drawing.Point(58, 97)
        Me.pnlRecentlyUsed.Name = "pnlRecentlyUsed"
        Me.pnlRecentlyUsed.Size = New System.Drawing.Size(456, 116)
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
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(501, 307)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(21, 17)
        Me.PictureBox1.TabIndex = 12
        Me.PictureBox1.TabStop = False
        '
        'lnklblShowAll
        '
        Me.lnklblShowAll.AutoSize = True
        Me.lnklblShowAll.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnklblShowAll.BackColor = System.Drawing.Color.Transparent
        Me.lnklblShowAll.Location = New System.Drawing.Point(327, 81)
        Me.lnklblShowAll.Name = "lnklblShowAll"
        Me.lnklblShowAll.Size = New System.Drawing.Size(187, 13)
        Me.lnklblShowAll.TabIndex = 2
        Me.lnklblShowAll.TabStop = True
        Me.lnklblShowAll.Text = "Show All Tags"
        Me.lnklblShowAll.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(9, 9)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(40, 38)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 13
        Me.PictureBox2.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 54)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(34, 13)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "Tags:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtTag1
        '
        Me.txtTag1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTag1.AutoSize = True
        Me.txtTag1.BackColor = System.Drawing.Color.Transparent
        Me.txtTag1.ControlRefresh = False
        Me.txtTag1.Location = New System.Drawing.Point(58, 54)
        Me.txtTag1.Name = "txtTag1"
        Me.txtTag1.Size = New System.Drawing.Size(456, 37)
        Me.txtTag1.TabIndex = 1
        '
        'frmSearch
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(527, 329)
        Me.Controls.Add(Me.lblRecentlyUsed)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lnklblShowAll)
        Me.Controls.Add(Me.txtTag1)
        Me.Controls.Add(Me.pnlRecentlyUsed)
        Me.Controls.Add(Me.cboFolder)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.optFolder)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.optAll)
        Me.Controls.Add(Me.optCurrent)
        Me.Controls.Add(Me.tblTitle)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.PictureBox2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSearch"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search for emails with tag..."
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(163, Byte), Integer), CType(CType(73, Byte), Integer), CType(CType(164, Byte), Integer))
        Me.cmnusSuggestion.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tblTitle As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents optAll As System.Windows.Forms.RadioButton
    Friend WithEvents optCurrent As System.Windows.Forms.RadioButton
    Friend WithEvents optFolder As System.Windows.Forms.RadioButton
    Friend WithEvents cboFolder As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblRecentlyUsed As System.Windows.Forms.Label
    Friend WithEvents pnlRecentlyUsed As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents txtTag1 As EmailTags.TextBoxSpecial_1
    Friend WithEvents lnklblShowAll As System.Windows.Forms.LinkLabel
    Friend WithEvents cmnusSuggestion As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmnuMaintainTagsList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmnuSyncTags As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
