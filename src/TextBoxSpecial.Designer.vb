<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextBoxSpecial
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.txtMain = New System.Windows.Forms.TextBox
        Me.lblClear = New System.Windows.Forms.Label
        Me.lnkTagList = New System.Windows.Forms.LinkLabel
        Me.lblDefaultText = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'txtMain
        '
        Me.txtMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMain.BackColor = System.Drawing.Color.White
        Me.txtMain.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtMain.Location = New System.Drawing.Point(0, 0)
        Me.txtMain.Name = "txtMain"
        Me.txtMain.Size = New System.Drawing.Size(265, 20)
        Me.txtMain.TabIndex = 0
        '
        'lblClear
        '
        Me.lblClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClear.AutoSize = True
        Me.lblClear.BackColor = System.Drawing.Color.Transparent
        Me.lblClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblClear.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblClear.Location = New System.Drawing.Point(250, 1)
        Me.lblClear.Name = "lblClear"
        Me.lblClear.Size = New System.Drawing.Size(12, 13)
        Me.lblClear.TabIndex = 1
        Me.lblClear.Text = "x"
        Me.lblClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblClear.Visible = False
        '
        'lnkTagList
        '
        Me.lnkTagList.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lnkTagList.AutoSize = True
        Me.lnkTagList.Location = New System.Drawing.Point(217, 24)
        Me.lnkTagList.Name = "lnkTagList"
        Me.lnkTagList.Size = New System.Drawing.Size(48, 13)
        Me.lnkTagList.TabIndex = 2
        Me.lnkTagList.TabStop = True
        Me.lnkTagList.Text = "My Tags"
        '
        'lblDefaultText
        '
        Me.lblDefaultText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultText.ForeColor = System.Drawing.Color.Gray
        Me.lblDefaultText.Location = New System.Drawing.Point(14, 3)
        Me.lblDefaultText.Name = "lblDefaultText"
        Me.lblDefaultText.Size = New System.Drawing.Size(123, 13)
        Me.lblDefaultText.TabIndex = 3
        Me.lblDefaultText.Text = "Type your tag here"
        '
        'TextBoxSpecial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblDefaultText)
        Me.Controls.Add(Me.lnkTagList)
        Me.Controls.Add(Me.lblClear)
        Me.Controls.Add(Me.txtMain)
        Me.Name = "TextBoxSpecial"
        Me.Size = New System.Drawing.Size(265, 66)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtMain As System.Windows.Forms.TextBox
    Friend WithEvents lblClear As System.Windows.Forms.Label
    Friend WithEvents lnkTagList As System.Windows.Forms.LinkLabel
    Friend WithEvents lblDefaultText As System.Windows.Forms.Label

End Class
