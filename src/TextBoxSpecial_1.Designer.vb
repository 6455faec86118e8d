<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextBoxSpecial_1
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtMain = New System.Windows.Forms.TextBox
        Me.lblClear = New System.Windows.Forms.Label
        Me.lblDefaultText = New System.Windows.Forms.Label
        Me.pctTextBoxSpecial = New System.Windows.Forms.PictureBox
        CType(Me.pctTextBoxSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtMain
        '
        Me.txtMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMain.BackColor = System.Drawing.Color.White
        Me.txtMain.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMain.Location = New System.Drawing.Point(5, 5)
        Me.txtMain.Name = "txtMain"
        Me.txtMain.Size = New System.Drawing.Size(260, 13)
        Me.txtMain.TabIndex = 0
        '
        'lblClear
        '
        Me.lblClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblClear.AutoSize = True
        Me.lblClear.BackColor = System.Drawing.Color.White
        Me.lblClear.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClear.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblClear.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblClear.Location = New System.Drawing.Point(270, 2)
        Me.lblClear.Name = "lblClear"
        Me.lblClear.Size = New System.Drawing.Size(13, 13)
        Me.lblClear.TabIndex = 1
        Me.lblClear.Text = "x"
        Me.lblClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDefaultText
        '
        Me.lblDefaultText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDefaultText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDefaultText.ForeColor = System.Drawing.Color.Gray
        Me.lblDefaultText.Location = New System.Drawing.Point(20, 3)
        Me.lblDefaultText.Name = "lblDefaultText"
        Me.lblDefaultText.Size = New System.Drawing.Size(267, 13)
        Me.lblDefaultText.TabIndex = 3
        Me.lblDefaultText.Text = "Type your tags here (Seperate tags with commas)"
        '
        'pctTextBoxSpecial
        '
        Me.pctTextBoxSpecial.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pctTextBoxSpecial.BackColor = System.Drawing.Color.White
        Me.pctTextBoxSpecial.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pctTextBoxSpecial.Location = New System.Drawing.Point(1, 1)
        Me.pctTextBoxSpecial.Name = "pctTextBoxSpecial"
        Me.pctTextBoxSpecial.Size = New System.Drawing.Size(286, 20)
        Me.pctTextBoxSpecial.TabIndex = 5
        Me.pctTextBoxSpecial.TabStop = False
        '
        'TextBoxSpecial_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblClear)
        Me.Controls.Add(Me.lblDefaultText)
        Me.Controls.Add(Me.txtMain)
        Me.Controls.Add(Me.pctTextBoxSpecial)
        Me.Name = "TextBoxSpecial_1"
        Me.Size = New System.Drawing.Size(290, 24)
        CType(Me.pctTextBoxSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub


#End Region


#Region " Internal components created at design time "

    Friend WithEvents txtMain As System.Windows.Forms.TextBox
    Friend WithEvents lblClear As System.Windows.Forms.Label
    Friend WithEvents lblDefaultText As System.Windows.Forms.Label
    Friend WithEvents pctTextBoxSpecial As System.Windows.Forms.PictureBox

#End Region

End Class
