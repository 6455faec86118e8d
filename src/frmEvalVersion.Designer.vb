<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEvalVersion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEvalVersion))
        Me.lblDemo = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblEval = New System.Windows.Forms.Label()
        Me.lblCopyRightNotice = New System.Windows.Forms.Label()
        Me.cmdHelp = New System.Windows.Forms.Button()
        Me.cmdTry = New System.Windows.Forms.Button()
        Me.cmdOrder = New System.Windows.Forms.Button()
        Me.cmdRegister = New System.Windows.Forms.Button()
        Me.pctLogo = New System.Windows.Forms.PictureBox()
        CType(Me.pctLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblDemo
        '
        Me.lblDemo.AutoSize = True
        Me.lblDemo.BackColor = System.Drawing.Color.Transparent
        Me.lblDemo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblDemo.Location = New System.Drawing.Point(83, 105)
        Me.lblDemo.Name = "lblDemo"
        Me.lblDemo.Size = New System.Drawing.Size(181, 13)
        Me.lblDemo.TabIndex = 0
        Me.lblDemo.Text = "Evaluation Period: x Days Remaining"
        '
        'lblVersion
        '
        Me.lblVersion.AutoSize = True
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersion.Location = New System.Drawing.Point(369, 105)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(75, 13)
        Me.lblVersion.TabIndex = 1
        Me.lblVersion.Text = "Version Info"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Location = New System.Drawing.Point(84, 145)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(360, 13)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "This is a fully functional version of Email Tags with the following restrictions:" & _
    ""
        '
        'lblEval
        '
        Me.lblEval.BackColor = System.Drawing.Color.Transparent
        Me.lblEval.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEval.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblEval.Location = New System.Drawing.Point(84, 168)
        Me.lblEval.Name = "lblEval"
        Me.lblEval.Size = New System.Drawing.Size(353, 38)
        Me.lblEval.TabIndex = 3
        Me.lblEval.Text = "* Registration Screens displayed at Outlook startup and shut-down * The evaluatio" & _
    "n version will work for 7 days only."
        '
        'lblCopyRightNotice
        '
        Me.lblCopyRightNotice.AutoSize = True
        Me.lblCopyRightNotice.BackColor = System.Drawing.Color.Transparent
        Me.lblCopyRightNotice.Location = New System.Drawing.Point(124, 291)
        Me.lblCopyRightNotice.Name = "lblCopyRightNotice"
        Me.lblCopyRightNotice.Size = New System.Drawing.Size(239, 13)
        Me.lblCopyRightNotice.TabIndex = 4
        Me.lblCopyRightNotice.Text = "Copyright © 2012 Veldebex (South Pacific) Limited"
        '
        'cmdHelp
        '
        Me.cmdHelp.Location = New System.Drawing.Point(13, 266)
        Me.cmdHelp.Name = "cmdHelp"
        Me.cmdHelp.Size = New System.Drawing.Size(80, 25)
        Me.cmdHelp.TabIndex = 8
        Me.cmdHelp.Text = "&Help"
        Me.cmdHelp.UseVisualStyleBackColor = True
        '
        'cmdTry
        '
        Me.cmdTry.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdTry.Location = New System.Drawing.Point(234, 267)
        Me.cmdTry.Name = "cmdTry"
        Me.cmdTry.Size = New System.Drawing.Size(80, 25)
        Me.cmdTry.TabIndex = 5
        Me.cmdTry.Text = "&Try"
        Me.cmdTry.UseVisualStyleBackColor = True
        '
        'cmdOrder
        '
        Me.cmdOrder.Location = New System.Drawing.Point(321, 267)
        Me.cmdOrder.Name = "cmdOrder"
        Me.cmdOrder.Size = New System.Drawing.Size(90, 25)
        Me.cmdOrder.TabIndex = 6
        Me.cmdOrder.Text = "&Order Online"
        Me.cmdOrder.UseVisualStyleBackColor = True
        '
        'cmdRegister
        '
        Me.cmdRegister.Location = New System.Drawing.Point(417, 267)
        Me.cmdRegister.Name = "cmdRegister"
        Me.cmdRegister.Size = New System.Drawing.Size(80, 25)
        Me.cmdRegister.TabIndex = 7
        Me.cmdRegister.Text = "&Register"
        Me.cmdRegister.UseVisualStyleBackColor = True
        '
        'pctLogo
        '
        Me.pctLogo.BackColor = System.Drawing.Color.Transparent
        Me.pctLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pctLogo.Image = CType(resources.GetObject("pctLogo.Image"), System.Drawing.Image)
        Me.pctLogo.Location = New System.Drawing.Point(86, 17)
        Me.pctLogo.Name = "pctLogo"
        Me.pctLogo.Size = New System.Drawing.Size(64, 64)
        Me.pctLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pctLogo.TabIndex = 9
        Me.pctLogo.TabStop = False
        '
        'frmEvalVersion
        '
        Me.AcceptButton = Me.cmdTry
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.CancelButton = Me.cmdTry
        Me.ClientSize = New System.Drawing.Size(480, 283)
        Me.ControlBox = False
        Me.Controls.Add(Me.pctLogo)
        Me.Controls.Add(Me.cmdRegister)
        Me.Controls.Add(Me.cmdOrder)
        Me.Controls.Add(Me.cmdTry)
        Me.Controls.Add(Me.cmdHelp)
        Me.Controls.Add(Me.lblCopyRightNotice)
        Me.Controls.Add(Me.lblEval)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.lblDemo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEvalVersion"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EmailTags for Outlook"
        CType(Me.pctLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDemo As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lblEval As System.Windows.Forms.Label
    Friend WithEvents lblCopyRightNotice As System.Windows.Forms.Label
    Friend WithEvents cmdHelp As System.Windows.Forms.Button
    Friend WithEvents cmdTry As System.Windows.Forms.Button
    Friend WithEvents cmdOrder As System.Windows.Forms.Button
    Friend WithEvents cmdRegister As System.Windows.Forms.Button
    Friend WithEvents pctLogo As System.Windows.Forms.PictureBox
End Class
