' Stand-in for Outlook's inspector windows (part of the stand-in Outlook, for the EmailTags add-in): a sent or received
' mail opens for reading (the add-in's Mail.Read ribbon; From, To, Subject, Categories, Body; Reply, Reply All), any
' other mail for composing (the Mail.Compose ribbon; To, Subject, Body, written into the mail as typed; Send).
Imports Outlook = Microsoft.Office.Interop.Outlook

Namespace OutlookStandIn

    Friend Class InspectorWindow
        Inherits Form
        Private WithEvents mApp As Outlook.Application
        Private WithEvents mInsp As Outlook.Inspector
        Private ReadOnly mMail As Outlook.MailItem
        Private ReadOnly mRead As Boolean
        Private ReadOnly mFields As New TableLayoutPanel With {.Dock = DockStyle.Top, .ColumnCount = 2, .AutoSize = True}
        ''' <summary>
        ''' The body is a plain text box showing MailItem.Body, so an HTML mail appears as plain
        ''' text without its formatting, unlike in Outlook's inspector.
        ''' </summary>
        Private ReadOnly txtBody As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ScrollBars = ScrollBars.Vertical}
        Private ReadOnly txtFrom, txtTo, txtSubject, txtCategories As TextBox
        Private mClosing As Boolean

        Friend Sub New(app As Outlook.Application, insp As Outlook.Inspector)
            mApp = app
            mInsp = insp
            mMail = DirectCast(insp.CurrentItem, Outlook.MailItem)
            mRead = mMail.Sent
            Width = 700
            Height = 500
            Text = insp.Caption
            mFields.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
            mFields.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
            If mRead Then txtFrom = Field("From:")
            ' Only these fields appear, with no Cc, Bcc or attachment line as in Outlook's
            ' inspector.
            txtTo = Field("To:")
            txtSubject = Field("Subject:")
            If mRead Then txtCategories = Field("Categories:")
            txtBody.ReadOnly = mRead
            Dim tools As New ToolStrip With {.GripStyle = ToolStripGripStyle.Hidden, .ShowItemToolTips = False}
            If mRead Then
                tools.Items.Add("Reply", Nothing, Sub() Reply(False))
                tools.Items.Add("Reply All", Nothing, Sub() Reply(True))
            Else
                ' A mail being composed offers only Send here, while Outlook's compose window can
                ' also save, attach and format.
                tools.Items.Add("Send", Nothing, Sub() mMail.Send())
            End If
            Controls.Add(txtBody)
            Controls.Add(mFields)
            Dim ribbon As RibbonView = RibbonView.Create(If(mRead, "Microsoft.Outlook.Mail.Read", "Microsoft.Outlook.Mail.Compose"), insp)
            If ribbon IsNot Nothing Then Controls.Add(ribbon)
            Controls.Add(tools)
            ShowMail()
            If Not mRead Then
                AddHandler txtTo.TextChanged, Sub() mMail.To = txtTo.Text
                AddHandler txtSubject.TextChanged, Sub()
                                                       mMail.Subject = txtSubject.Text
                                                       Text = mInsp.Caption
                                                   End Sub
                AddHandler txtBody.TextChanged, Sub() mMail.Body = txtBody.Text
            End If
        End Sub

        Private Function Field(caption As String) As TextBox
            Dim t As New TextBox With {.Dock = DockStyle.Fill, .ReadOnly = mRead}
            mFields.Controls.Add(New Label With {.Text = caption, .AutoSize = True, .Anchor = AnchorStyles.Left})
            mFields.Controls.Add(t)
            Return t
        End Function

        Private Sub ShowMail()
            txtTo.Text = mMail.To
            txtSubject.Text = mMail.Subject
            txtBody.Text = mMail.Body
            If Not mRead Then Return
            txtFrom.Text = mMail.SenderName & " <" & mMail.SenderEmailAddress & ">"
            txtCategories.Text = mMail.Categories
        End Sub

        Private Sub Reply(all As Boolean)
            Dim r As Outlook.MailItem = mMail.ReplyTo(all)
            If r IsNot Nothing Then mApp.OpenItem(r)
        End Sub

        ' A read mail shows its categories again after the add-in tagged it.
        Private Sub mApp_FolderChanged(Folder As Outlook.MAPIFolder) Handles mApp.FolderChanged
            If mRead Then ShowMail()
        End Sub

        Private Sub mInsp_Activate() Handles mInsp.Activate
            If IsHandleCreated AndAlso ActiveForm IsNot Me Then Activate()
        End Sub

        Private Sub mInsp_Close() Handles mInsp.Close
            If mClosing Then Return
            mClosing = True
            Close()
        End Sub

        Protected Overrides Sub OnActivated(e As EventArgs)
            MyBase.OnActivated(e)
            If mInsp IsNot Nothing AndAlso mApp.ActiveInspector() IsNot mInsp Then mInsp.ActivateInspector()
        End Sub

        Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
            MyBase.OnFormClosing(e)
            If mClosing Then Return
            mClosing = True
            mInsp.CloseInspector()
        End Sub

        Protected Overrides Sub OnFormClosed(e As FormClosedEventArgs)
            mInsp = Nothing
            mApp = Nothing
            MyBase.OnFormClosed(e)
        End Sub
    End Class

End Namespace
