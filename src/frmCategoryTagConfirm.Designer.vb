<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCategoryTagConfirm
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
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.pnlCheckBoxed = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.chkUpdateMasterCategory = New System.Windows.Forms.CheckBox
        Me.chkTagsToMaster = New System.Windows.Forms.CheckBox
        Me.chkMasterToTags = New System.Windows.Forms.CheckBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCheckBoxed.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(163, 139)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 2
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(244, 139)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "&Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(433, 151)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 20)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'pnlCheckBoxed
        '
        Me.pnlCheckBoxed.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlCheckBoxed.Controls.Add(Me.Label2)
        Me.pnlCheckBoxed.Controls.Add(Me.chkUpdateMasterCategory)
        Me.pnlCheckBoxed.Controls.Add(Me.chkTagsToMaster)
        Me.pnlCheckBoxed.Controls.Add(Me.chkMasterToTags)
        Me.pnlCheckBoxed.Location = New System.Drawing.Point(0, -1)
        Me.pnlCheckBoxed.Name = "pnlCheckBoxed"
        Me.pnlCheckBoxed.Size = New System.Drawing.Size(483, 134)
        Me.pnlCheckBoxed.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(20, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(451, 27)
        Me.Label2.TabIndex = 68
        Me.Label2.Text = "How do you want to synchronize your Email Tags list with Outlook's Master Category" & _
            " List?"
        '
        'chkUpdateMasterCategory
        '
        Me.chkUpdateMasterCategory.Location = New System.Drawing.Point(23, 99)
        Me.chkUpdateMasterCategory.Name = "chkUpdateMasterCategory"
        Me.chkUpdateMasterCategory.Size = New System.Drawing.Size(448, 31)
        Me.chkUpdateMasterCategory.TabIndex = 67
        Me.chkUpdateMasterCategory.Text = "Automatically update Outlook Master Categories list whenever  I update my Email T" & _
            "ags list in the future."
        Me.chkUpdateMasterCategory.UseVisualStyleBackColor = True
        '
        'chkTagsToMaster
        '
        Me.chkTagsToMaster.AutoSize = True
        Me.chkTagsToMaster.Location = New System.Drawing.Point(23, 69)
        Me.chkTagsToMaster.Name = "chkTagsToMaster"
        Me.chkTagsToMaster.Size = New System.Drawing.Size(231, 17)
        Me.chkTagsToMaster.TabIndex = 3
        Me.chkTagsToMaster.Text = "Copy tags to Outlook's Master Category List"
        Me.chkTagsToMaster.UseVisualStyleBackColor = True
        '
        'chkMasterToTags
        '
        Me.chkMasterToTags.AutoSize = True
        Me.chkMasterToTags.Location = New System.Drawing.Point(23, 48)
        Me.chkMasterToTags.Name = "chkMasterToTags"
        Me.chkMasterToTags.Size = New System.Drawing.Size(262, 17)
        Me.chkMasterToTags.TabIndex = 2
        Me.chkMasterToTags.Text = "Copy Outlook's Master Categories List to Tags List"
        Me.chkMasterToTags.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar1.Location = New System.Drawing.Point(15, 40)
        Me.ProgressBar1.MarqueeAnimationSpeed = 50
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(456, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(12, 87)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(459, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Please wait. Peforming action(s)  ..."
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmCategoryTagConfirm
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(483, 172)
        Me.ControlBox = False
        Me.Controls.Add(Me.pnlCheckBoxed)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmCategoryTagConfirm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sync Tags and Categories - Email Tags"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCheckBoxed.ResumeLayout(False)
        Me.pnlCheckBoxed.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents pnlCheckBoxed As System.Windows.Forms.Panel
    Friend WithEvents chkTagsToMaster As System.Windows.Forms.CheckBox
    Friend WithEvents chkMasterToTags As System.Windows.Forms.CheckBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkUpdateMasterCategory As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
