<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTour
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTour))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.pctStep1 = New System.Windows.Forms.PictureBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.pctStep2 = New System.Windows.Forms.PictureBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.pctStep3 = New System.Windows.Forms.PictureBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.lblQuestion = New System.Windows.Forms.Label
        Me.optNo = New System.Windows.Forms.RadioButton
        Me.optYes = New System.Windows.Forms.RadioButton
        Me.lblArchiveExists = New System.Windows.Forms.Label
        Me.lblArchiveCreate = New System.Windows.Forms.Label
        Me.lnkSettings = New System.Windows.Forms.LinkLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.pctStep4 = New System.Windows.Forms.PictureBox
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.pctStep5 = New System.Windows.Forms.PictureBox
        Me.chkShowAtStartUp = New System.Windows.Forms.CheckBox
        Me.cmdBack = New System.Windows.Forms.Button
        Me.cmdNext = New System.Windows.Forms.Button
        Me.cmdFinish = New System.Windows.Forms.Button
        Me.lblPage = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.pctStep1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.pctStep2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        CType(Me.pctStep3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        CType(Me.pctStep4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.pctStep5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Location = New System.Drawing.Point(-4, -22)
        Me.TabControl1.Margin = New System.Windows.Forms.Padding(0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.Padding = New System.Drawing.Point(0, 0)
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(608, 498)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.pctStep1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(600, 472)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(135, 63)
        Me.Label2.MaximumSize = New System.Drawing.Size(410, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(407, 165)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = resources.GetString("Label2.Text")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(135, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(369, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Email Tags ... Stop Searching and Start Finding!"
        '
        'pctStep1
        '
        Me.pctStep1.Image = CType(resources.GetObject("pctStep1.Image"), System.Drawing.Image)
        Me.pctStep1.Location = New System.Drawing.Point(0, 0)
        Me.pctStep1.Name = "pctStep1"
        Me.pctStep1.Size = New System.Drawing.Size(600, 477)
        Me.pctStep1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctStep1.TabIndex = 2
        Me.pctStep1.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.White
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.pctStep2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(600, 472)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "TabPage2"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(136, 110)
        Me.Label11.MaximumSize = New System.Drawing.Size(400, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(396, 75)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Tag emails with the customer's name, the project name... anything you want." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can use mult" & _
            "iple tags on an email... so that the email can be found EVERY way you want."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(135, 33)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(316, 19)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "Tags make your emails more FINDABLE!"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(136, 64)
        Me.Label3.MaximumSize = New System.Drawing.Size(400, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(383, 30)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Just click Email Tags on the Outlook ribbon/toolbar when you want to add tags to " & _
            "an email."
        '
        'pctStep2
        '
        Me.pctStep2.Image = CType(resources.GetObject("pctStep2.Image"), System.Drawing.Image)
        Me.pctStep2.Location = New System.Drawing.Point(0, 0)
        Me.pctStep2.Name = "pctStep2"
        Me.pctStep2.Size = New System.Drawing.Size(600, 477)
        Me.pctStep2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctStep2.TabIndex = 6
        Me.pctStep2.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.White
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.pctStep3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(600, 472)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TabPage3"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(136, 63)
        Me.Label7.MaximumSize = New System.Drawing.Size(400, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(392, 30)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "Simply click Search Tags on the Outlook toolbar/Ribbon and select the tag you are" & _
            " looking for. "
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.White
        Me.Label8.Location = New System.Drawing.Point(135, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(284, 19)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Finding Emails is now SUPER EASY"
        '
        'pctStep3
        '
        Me.pctStep3.Image = CType(resources.GetObject("pctStep3.Image"), System.Drawing.Image)
        Me.pctStep3.Location = New System.Drawing.Point(0, 0)
        Me.pctStep3.Name = "pctStep3"
        Me.pctStep3.Size = New System.Drawing.Size(600, 477)
        Me.pctStep3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctStep3.TabIndex = 14
        Me.pctStep3.TabStop = False
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.White
        Me.TabPage4.Controls.Add(Me.lblQuestion)
        Me.TabPage4.Controls.Add(Me.optNo)
        Me.TabPage4.Controls.Add(Me.optYes)
        Me.TabPage4.Controls.Add(Me.lblArchiveExists)
        Me.TabPage4.Controls.Add(Me.lblArchiveCreate)
        Me.TabPage4.Controls.Add(Me.lnkSettings)
        Me.TabPage4.Controls.Add(Me.Label5)
        Me.TabPage4.Controls.Add(Me.Label6)
        Me.TabPage4.Controls.Add(Me.pctStep4)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(600, 472)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "TabPage4"
        '
        'lblQuestion
        '
        Me.lblQuestion.AutoSize = True
        Me.lblQuestion.BackColor = System.Drawing.Color.Transparent
        Me.lblQuestion.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuestion.Location = New System.Drawing.Point(136, 269)
        Me.lblQuestion.MaximumSize = New System.Drawing.Size(400, 0)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(296, 15)
        Me.lblQuestion.TabIndex = 19
        Me.lblQuestion.Text = "Would you like Email Tags to create a bucket for you?"
        '
        'optNo
        '
        Me.optNo.AutoSize = True
        Me.optNo.BackColor = System.Drawing.Color.Transparent
        Me.optNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNo.Location = New System.Drawing.Point(159, 361)
        Me.optNo.Name = "optNo"
        Me.optNo.Size = New System.Drawing.Size(278, 19)
        Me.optNo.TabIndex = 18
        Me.optNo.TabStop = True
        Me.optNo.Text = "No. I do not want to create buckets at this time."
        Me.optNo.UseVisualStyleBackColor = False
        '
        'optYes
        '
        Me.optYes.AutoSize = True
        Me.optYes.BackColor = System.Drawing.Color.Transparent
        Me.optYes.Checked = True
        Me.optYes.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optYes.Location = New System.Drawing.Point(159, 289)
        Me.optYes.Name = "optYes"
        Me.optYes.Size = New System.Drawing.Size(295, 19)
        Me.optYes.TabIndex = 17
        Me.optYes.TabStop = True
        Me.optYes.Text = "Yes. Create bucket using recommended settings."
        Me.optYes.UseVisualStyleBackColor = False
        '
        'lblArchiveExists
        '
        Me.lblArchiveExists.AutoSize = True
        Me.lblArchiveExists.BackColor = System.Drawing.Color.Transparent
        Me.lblArchiveExists.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblArchiveExists.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblArchiveExists.Location = New System.Drawing.Point(136, 269)
        Me.lblArchiveExists.MaximumSize = New System.Drawing.Size(400, 0)
        Me.lblArchiveExists.Name = "lblArchiveExists"
        Me.lblArchiveExists.Size = New System.Drawing.Size(309, 30)
        Me.lblArchiveExists.TabIndex = 16
        Me.lblArchiveExists.Text = "You already have buckets setup to use with Email Tags." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click the link below" & _
            " if you need to make changes."
        '
        'lblArchiveCreate
        '
        Me.lblArchiveCreate.AutoSize = True
        Me.lblArchiveCreate.BackColor = System.Drawing.Color.Transparent
        Me.lblArchiveCreate.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.lblArchiveCreate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lblArchiveCreate.Location = New System.Drawing.Point(176, 310)
        Me.lblArchiveCreate.MaximumSize = New System.Drawing.Size(400, 0)
        Me.lblArchiveCreate.Name = "lblArchiveCreate"
        Me.lblArchiveCreate.Size = New System.Drawing.Size(380, 45)
        Me.lblArchiveCreate.TabIndex = 15
        Me.lblArchiveCreate.Text = "Email Tags will create ONE bucket for you called Email Archive. (The data file Em" & _
            "ail Archives.PST will be created in your My Documents folder)."
        '
        'lnkSettings
        '
        Me.lnkSettings.AutoSize = True
        Me.lnkSettings.BackColor = System.Drawing.Color.Transparent
        Me.lnkSettings.Location = New System.Drawing.Point(136, 394)
        Me.lnkSettings.Name = "lnkSettings"
        Me.lnkSettings.Size = New System.Drawing.Size(279, 13)
        Me.lnkSettings.TabIndex = 14
        Me.lnkSettings.TabStop = True
        Me.lnkSettings.Text = "I want to manually select/create folders to use as buckets"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(136, 94)
        Me.Label5.MaximumSize = New System.Drawing.Size(400, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(400, 150)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = resources.GetString("Label5.Text")
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(135, 33)
        Me.Label6.MaximumSize = New System.Drawing.Size(400, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(371, 38)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Do you want to Tag your emails and file/archive them at the same time?"
        '
        'pctStep4
        '
        Me.pctStep4.Image = CType(resources.GetObject("pctStep4.Image"), System.Drawing.Image)
        Me.pctStep4.Location = New System.Drawing.Point(0, 0)
        Me.pctStep4.Name = "pctStep4"
        Me.pctStep4.Size = New System.Drawing.Size(600, 477)
        Me.pctStep4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctStep4.TabIndex = 12
        Me.pctStep4.TabStop = False
        '
        'TabPage5
        '
        Me.TabPage5.BackColor = System.Drawing.Color.White
        Me.TabPage5.Controls.Add(Me.Label13)
        Me.TabPage5.Controls.Add(Me.Label12)
        Me.TabPage5.Controls.Add(Me.Label9)
        Me.TabPage5.Controls.Add(Me.Label10)
        Me.TabPage5.Controls.Add(Me.pctStep5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(600, 472)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "TabPage5"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(136, 165)
        Me.Label13.MaximumSize = New System.Drawing.Size(400, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(312, 15)
        Me.Label13.TabIndex = 8
        Me.Label13.Text = "Click Finish to go to Outlook and start using Email Tags."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(136, 121)
        Me.Label12.MaximumSize = New System.Drawing.Size(400, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(389, 30)
        Me.Label12.TabIndex = 7
        Me.Label12.Text = "Your emails will still be available in Outlook even if you choose to stop using E" & _
            "mail Tags!"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(136, 61)
        Me.Label9.MaximumSize = New System.Drawing.Size(400, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(370, 45)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "* Email Tags is built using standard Outlook functionality" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "* Email Tags works inside Outlook" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "* Your emails stay safely in Outlook... where the" & _
            "y have always been"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(135, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(406, 19)
        Me.Label10.TabIndex = 4
        Me.Label10.Text = "And remember…Your emails are SAFE and SECURE"
        '
        'pctStep5
        '
        Me.pctStep5.Image = CType(resources.GetObject("pctStep5.Image"), System.Drawing.Image)
        Me.pctStep5.Location = New System.Drawing.Point(0, 0)
        Me.pctStep5.Name = "pctStep5"
        Me.pctStep5.Size = New System.Drawing.Size(600, 477)
        Me.pctStep5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctStep5.TabIndex = 6
        Me.pctStep5.TabStop = False
        '
        'chkShowAtStartUp
        '
        Me.chkShowAtStartUp.AutoSize = True
        Me.chkShowAtStartUp.Location = New System.Drawing.Point(15, 511)
        Me.chkShowAtStartUp.Name = "chkShowAtStartUp"
        Me.chkShowAtStartUp.Size = New System.Drawing.Size(217, 17)
        Me.chkShowAtStartUp.TabIndex = 8
        Me.chkShowAtStartUp.Text = "Do not show the next time Outlook starts"
        Me.chkShowAtStartUp.UseVisualStyleBackColor = True
        '
        'cmdBack
        '
        Me.cmdBack.Enabled = False
        Me.cmdBack.Location = New System.Drawing.Point(328, 499)
        Me.cmdBack.Name = "cmdBack"
        Me.cmdBack.Size = New System.Drawing.Size(75, 23)
        Me.cmdBack.TabIndex = 1
        Me.cmdBack.Text = "< Back"
        Me.cmdBack.UseVisualStyleBackColor = True
        '
        'cmdNext
        '
        Me.cmdNext.Location = New System.Drawing.Point(409, 499)
        Me.cmdNext.Name = "cmdNext"
        Me.cmdNext.Size = New System.Drawing.Size(75, 23)
        Me.cmdNext.TabIndex = 2
        Me.cmdNext.Text = "Next >"
        Me.cmdNext.UseVisualStyleBackColor = True
        '
        'cmdFinish
        '
        Me.cmdFinish.Enabled = False
        Me.cmdFinish.Location = New System.Drawing.Point(490, 499)
        Me.cmdFinish.Name = "cmdFinish"
        Me.cmdFinish.Size = New System.Drawing.Size(75, 23)
        Me.cmdFinish.TabIndex = 3
        Me.cmdFinish.Text = "Finish"
        Me.cmdFinish.UseVisualStyleBackColor = True
        '
        'lblPage
        '
        Me.lblPage.AutoSize = True
        Me.lblPage.Location = New System.Drawing.Point(12, 495)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(62, 13)
        Me.lblPage.TabIndex = 4
        Me.lblPage.Text = "Page 1 of 5"
        '
        'frmTour
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(583, 537)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkShowAtStartUp)
        Me.Controls.Add(Me.lblPage)
        Me.Controls.Add(Me.cmdFinish)
        Me.Controls.Add(Me.cmdNext)
        Me.Controls.Add(Me.cmdBack)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmTour"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Welcome to Email Tags for Outlook"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.pctStep1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        CType(Me.pctStep2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.pctStep3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        CType(Me.pctStep4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.pctStep5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents cmdBack As System.Windows.Forms.Button
    Friend WithEvents cmdNext As System.Windows.Forms.Button
    Friend WithEvents cmdFinish As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkShowAtStartUp As System.Windows.Forms.CheckBox
    Friend WithEvents pctStep1 As System.Windows.Forms.PictureBox
    Friend WithEvents pctStep2 As System.Windows.Forms.PictureBox
    Friend WithEvents pctStep3 As System.Windows.Forms.PictureBox
    Friend WithEvents pctStep4 As System.Windows.Forms.PictureBox
    Friend WithEvents pctStep5 As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents optNo As System.Windows.Forms.RadioButton
    Friend WithEvents optYes As System.Windows.Forms.RadioButton
    Friend WithEvents lblArchiveExists As System.Windows.Forms.Label
    Friend WithEvents lblArchiveCreate As System.Windows.Forms.Label
    Friend WithEvents lnkSettings As System.Windows.Forms.LinkLabel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label

End Class
