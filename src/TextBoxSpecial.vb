' Provides a tag-entry box that locks into a tinted, read-only display once it holds text and
' returns to an editable white box when cleared. mText mirrors txtMain on every edit, and
' ControlsRefresh switches between the two looks based on it. LoadList fills txtMain's suggestions
' from g_clsTags sorted by strTag and creates a TextBoxWithAdvAutoComplete helper whose events are
' passed on. Enter, Tab, validation and focus loss all run ControlsRefresh and then raise
' ControlValidated, but the last two are skipped while the helper's list is shown. Option Compare
' Text makes string comparisons such as mText = "" ignore case.
Option Compare Text

Public Class TextBoxSpecial

#Region "variables"
    Private mText As String = ""
    Private WithEvents txtAutoComplete1 As TextBoxWithAdvAutoComplete
#End Region

    Public Shadows Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            ' Setting "  abc " stores "abc". Pushing it into txtMain fires TextChanged, which
            ' copies the same value back into mText, and ControlsRefresh then locks the box.
            mText = value.Trim

            txtMain.Text = mText
            ControlsRefresh()
        End Set
    End Property


#Region "Events"
    Public Event DeleteClicked()
    Public Event ControlValidated(ByVal EnterPressed As Boolean)
    Public Event RefreshAllAutoCompleteList()
#End Region
#Region "Control Updating"
    Public Sub ControlsRefresh()

        If mText = "" Then
            lblClear.Visible = False
            txtMain.Enabled = True
            txtMain.ForeColor = Color.Black
            txtMain.BackColor = Color.White
            lnkTagList.Visible = True
            txtMain.Visible = True
        Else
            lblClear.Visible = True
            Try
                txtMain.Enabled = False
                txtMain.ForeColor = Color.DimGray
                ' Changing the text here fires TextChanged, so mText takes on the corrected
                ' casing.
                txtMain.Text = txtAutoComplete1.GetCorrectCaseTag(txtMain.Text)
                txtAutoComplete1.ListShown = False
            Catch ex As Exception
            End Try


            txtMain.BackColor = Color.LightCyan
            lblClear.BackColor = Color.LightCyan
            lnkTagList.Visible = False

        End If
    End Sub
#End Region


#Region "CONTROL EVENTS"
    Private Sub txtMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMain.KeyDown

        ' Tab reaches KeyDown only after PreviewKeyDown has confirmed it.
        If e.KeyCode = Keys.Enter Then
            ControlsRefresh()
            RaiseEvent ControlValidated(True)
        End If


    End Sub

    Private Sub txtMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMain.KeyPress

    End Sub

    Private Sub txtMain_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMain.LostFocus

    End Sub

    Private Sub lblClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClear.Click
        ' This fires TextChanged and empties mText, so ControlsRefresh takes the editable branch.
        txtMain.Text = ""
        ControlsRefresh()
        If txtAutoComplete1 IsNot Nothing Then txtAutoComplete1.ListShown = False
        RaiseEvent DeleteClicked()
    End Sub

    Private Sub txtMain_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtMain.PreviewKeyDown
        ' Only an unshifted Tab on non-blank text is turned into an input key. Shift+Tab, or Tab
        ' in an empty box, keeps normal focus navigation.
        If Not e.Shift AndAlso e.KeyCode = Keys.Tab And Not txtMain.Text.Trim.Equals(String.Empty) Then
            ControlsRefresh()
            RaiseEvent ControlValidated(True)
            e.IsInputKey = True
        End If

    End Sub
    Private Sub txtMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMain.TextChanged
        If lblDefaultText.Visible Then lblDefaultText.Visible = False

        ' The text is copied untrimmed. Only the Text setter trims.
        mText = txtMain.Text

    End Sub
    Private Sub TextBoxSpecial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Parenting the hint label to txtMain places it at (5,1) inside the box, where it acts as
        ' a placeholder.
        lblDefaultText.Parent = txtMain
        lblDefaultText.Location = New System.Drawing.Point(5, 1)


        LoadList()
        If txtMain.Text <> "" Then If lblDefaultText.Visible Then lblDefaultText.Visible = False
    End Sub

    Private Sub txtMain_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMain.Validated
        ' False tells handlers the validation came from leaving the box, not from Enter or Tab.
        If txtAutoComplete1 Is Nothing OrElse Not txtAutoComplete1.ListShown Then
            ControlsRefresh()


            RaiseEvent ControlValidated(False)

        End If

    End Sub
    Private Sub lnkTagList_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkTagList.LinkClicked

    End Sub
#End Region


    Private Function UpdateList(ByVal boolRefresh As Boolean) As Boolean


    End Function
    Public Sub ReloadAutoCompleteList()
        LoadList(True)
    End Sub

    ''' <summary>
    ''' When g_clsTags is Nothing, this returns before the suggestion source is set and before any
    ''' helper exists, so txtAutoComplete1 stays Nothing. A read error midway leaves only the tags
    ''' added so far.
    ''' </summary>
    Private Sub LoadList(Optional ByVal blnSkip As Boolean = False)
        Dim strtags As New AutoCompleteStringCollection
        If g_clsTags Is Nothing Then Return
        Try
            Dim dvTags As New DataView
            ' DefaultView belongs to the table, so the Sort applied below also affects every other
            ' user of that view.
            dvTags = g_clsTags.DataTable.DefaultView
            dvTags.Sort = "strTag Asc"
            For i As Integer = 0 To dvTags.Count - 1
                strtags.Add(dvTags.Item(i)("strTag").ToString)
            Next

        Catch ex As Exception

        End Try


        txtMain.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        txtMain.AutoCompleteSource = AutoCompleteSource.CustomSource
        txtMain.AutoCompleteCustomSource = strtags


        ' A reload refreshes the existing helper, or creates it when Load ran without g_clsTags.
        If blnSkip Then
            If txtAutoComplete1 IsNot Nothing Then
                txtAutoComplete1.AutoCompleteListReload()
            Else
                txtAutoComplete1 = New TextBoxWithAdvAutoComplete(txtMain, txtMain)
            End If
        Else

            ' The first load always builds a fresh helper around txtMain.
            txtAutoComplete1 = New TextBoxWithAdvAutoComplete(txtMain, txtMain)
        End If

    End Sub

    Private Sub txtMain_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMain.Validating
        ' Blank or whitespace-only text skips validation work.
        If txtMain.Text.Trim = "" Then Exit Sub

        If txtMain.Text <> "" Then If lblDefaultText.Visible Then lblDefaultText.Visible = False

        UpdateList(False)
    End Sub

    ''' <summary>
    ''' Validations reported by the helper reach callers through the same event.
    ''' </summary>
    Private Sub txtAutoComplete1_ControlValidated(ByVal EnterPressed As Boolean) Handles txtAutoComplete1.ControlValidated
        RaiseEvent ControlValidated(EnterPressed)
    End Sub

    Private Sub txtAutoComplete1_ListDown(ByVal ListDown As Boolean) Handles txtAutoComplete1.ListDown
        ' The tag-list link is hidden while the helper's list is dropped down.
        If ListDown Then
            lnkTagList.Visible = False
        Else
            lnkTagList.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' This mirrors txtMain_Validated for focus leaving the whole control.
    ''' </summary>
    Private Sub TextBoxSpecial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        If txtAutoComplete1 Is Nothing OrElse Not txtAutoComplete1.ListShown Then
            ControlsRefresh()

            RaiseEvent ControlValidated(False)
        End If

    End Sub

    Private Sub lblClear_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClear.MouseHover
        ' The clear label shows a capital X while hovered and a lowercase x otherwise.
        lblClear.Text = "X"
    End Sub

    Private Sub lblClear_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClear.MouseLeave
        lblClear.Text = "x"
    End Sub

    ''' <summary>
    ''' Clicking the placeholder hides it and sends focus to the box underneath.
    ''' </summary>
    Private Sub lblDefaultText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDefaultText.Click
        lblDefaultText.Visible = False
        txtMain.Focus()
    End Sub
End Class
