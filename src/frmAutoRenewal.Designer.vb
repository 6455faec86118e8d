<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoRenewal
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
        Me.lblRenewal = New System.Windows.Forms.Label()
        Me.cmdRenew = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblRenewal
        '
        Me.lblRenewal.Location = New System.Drawing.Point(12, 9)
        Me.lblRenewal.Name = "lblRenewal"
        Me.lblRenewal.Size = New System.Drawing.Size(320, 45)
        Me.lblRenewal.TabIndex = 0
        Me.lblRenewal.Text = "Your licence can be renewed online."
        '
        'cmdRenew
        '
        Me.cmdRenew.Location = New System.Drawing.Point(146, 62)
        Me.cmdRenew.Name = "cmdRenew"
        Me.cmdRenew.Size = New System.Drawing.Size(90, 25)
        Me.cmdRenew.TabIndex = 1
        Me.cmdRenew.Text = "&Renew Online"
        Me.cmdRenew.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdClose.Location = New System.Drawing.Point(242, 62)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(90, 25)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "&Close"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'frmAutoRenewal
        '
        Me.AcceptButton = Me.cmdRenew
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdClose
        Me.ClientSize = New System.Drawing.Size(344, 99)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdRenew)
        Me.Controls.Add(Me.lblRenewal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoRenewal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Renewal"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblRenewal As System.Windows.Forms.Label
    Friend WithEvents cmdRenew As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
End Class
