<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTagList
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.dgTags = New System.Windows.Forms.DataGridView
        Me.optAZ = New System.Windows.Forms.RadioButton
        Me.optRecentlyUsed = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdLoadMasterCategories = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        CType(Me.dgTags, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgTags
        '
        Me.dgTags.AllowUserToAddRows = False
        Me.dgTags.AllowUserToDeleteRows = False
        Me.dgTags.AllowUserToResizeColumns = False
        Me.dgTags.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgTags.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgTags.BackgroundColor = System.Drawing.Color.White
        Me.dgTags.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTags.ColumnHeadersVisible = False
        Me.dgTags.Location = New System.Drawing.Point(18, 21)
        Me.dgTags.MultiSelect = False
        Me.dgTags.Name = "dgTags"
        Me.dgTags.ReadOnly = True
        Me.dgTags.RowHeadersVisible = False
        Me.dgTags.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgTags.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgTags.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgTags.Size = New System.Drawing.Size(400, 204)
        Me.dgTags.TabIndex = 0
        '
        'optAZ
        '
        Me.optAZ.AutoSize = True
        Me.optAZ.Checked = True
        Me.optAZ.Location = New System.Drawing.Point(65, 233)
        Me.optAZ.Name = "optAZ"
        Me.optAZ.Size = New System.Drawing.Size(42, 17)
        Me.optAZ.TabIndex = 1
        Me.optAZ.TabStop = True
        Me.optAZ.Text = "A-Z"
        Me.optAZ.UseVisualStyleBackColor = True
        '
        'optRecentlyUsed
        '
        Me.optRecentlyUsed.AutoSize = True
        Me.optRecentlyUsed.Location = New System.Drawing.Point(113, 233)
        Me.optRecentlyUsed.Name = "optRecentlyUsed"
        Me.optRecentlyUsed.Size = New System.Drawing.Size(95, 17)
        Me.optRecentlyUsed.TabIndex = 2
        Me.optRecentlyUsed.Text = "Recently Used"
        Me.optRecentlyUsed.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 235)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(44, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Sort By:"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(343, 256)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 5
        Me.cmdCancel.Text = "&Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(226, 256)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 23)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "&Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdLoadMasterCategories
        '
        Me.cmdLoadMasterCategories.Location = New System.Drawing.Point(18, 256)
        Me.cmdLoadMasterCategories.Name = "cmdLoadMasterCategories"
        Me.cmdLoadMasterCategories.Size = New System.Drawing.Size(156, 23)
        Me.cmdLoadMasterCategories.TabIndex = 3
        Me.cmdLoadMasterCategories.Text = "&Import/Sync with Categories"
        Me.cmdLoadMasterCategories.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(396, 269)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(39, 22)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'frmTagList
        '
        Me.AcceptButton = Me.cmdCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(435, 291)
        Me.ControlBox = False
        Me.Controls.Add(Me.cmdLoadMasterCategories)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.optRecentlyUsed)
        Me.Controls.Add(Me.optAZ)
        Me.Controls.Add(Me.dgTags)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTagList"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Tags"
        CType(Me.dgTags, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgTags As System.Windows.Forms.DataGridView
    Friend WithEvents optAZ As System.Windows.Forms.RadioButton
    Friend WithEvents optRecentlyUsed As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdLoadMasterCategories As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
