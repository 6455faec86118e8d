' Option Compare Text makes every string comparison here case-insensitive. The control is a
' tag-entry box: while empty it is editable on white, and once it holds text it is disabled,
' grayed on light cyan, and shows a clear label. Load fills txtMain's suggestions from the strTag
' column of g_clsTags and creates a TextBoxWithAdvAutoComplete helper over txtMain. Key,
' validation and focus handlers run ControlsRefresh and then raise ControlValidated, passing True
' for Enter or Tab commits and False for validation or focus loss. The helper's own events are
' forwarded unchanged, and TextChanged keeps mText equal to txtMain.Text.
Option Compare Text

Public Class TextBoxSpecial_1

    Private mText As String = ""
    ''' <summary>
    ''' When False, ControlsRefresh returns at once, so text changes and commits no longer lock or
    ''' restyle the box.
    ''' </summary>
    Private blnControlRefresh As Boolean = True
    Const strDelimeter = ","
    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can forward its events. It stays Nothing
    ''' until LoadList runs with g_clsTags set, which is why its uses check for Nothing first.
    ''' </summary>
    Private WithEvents txtAutoComplete1 As TextBoxWithAdvAutoComplete

#Region "Declarations"

#Region "Events"


    Event DeleteClicked()
    Event ControlValidated(ByVal EnterPressed As Boolean)

    Event RefreshAllAutoCompleteList()
    Event ListDown(ByVal ListDown As Boolean)

#End Region

#End Region

    Public Property ControlRefresh() As Boolean
        Get
            Return blnControlRefresh

        End Get
        Set(ByVal Value As Boolean)
            blnControlRefresh = Value
        End Set
    End Property

    Public Overloads Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            ' Trimming means " red " is stored and shown as "red", and a blank value unlocks the
            ' box.
            mText = Value.Trim
            txtMain.Text = mText
            ControlsRefresh()
        End Set
    End Property

    'Disable non-related controls
    Public Sub ControlsRefresh()

        If Not blnControlRefresh Then
            Exit Sub
        End If
        ' mText follows txtMain.Text through TextChanged, so an empty string here means the box
        ' holds nothing.
        If mText = "" Then
            lblClear.Visible = False
            txtMain.Enabled = True
            txtMain.ForeColor = System.Drawing.Color.Black
            txtMain.BackColor = System.Drawing.Color.White
            txtMain.Visible = True

        Else

            lblClear.Visible = True
            ' If the helper is still Nothing, the GetCorrectCaseTag call throws and the exception
            ' is swallowed. Disabling and graying have already happened by then, so the box still
            ' locks but keeps the casing that was typed.
            Try
                txtMain.Enabled = False
                txtMain.ForeColor = System.Drawing.Color.DimGray
                ' Setting txtMain.Text raises TextChanged, which copies the corrected casing into
                ' mText.
                txtMain.Text = txtAutoComplete1.GetCorrectCaseTag(txtMain.Text)
                txtAutoComplete1.ListShown = False
            Catch
            End Try

            txtMain.BackColor = System.Drawing.Color.LightCyan

        End If

    End Sub

#Region "Text Fields"
    Private Sub txtMain_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMain.KeyDown

        If e.KeyCode = System.Windows.Forms.Keys.Enter Or e.KeyCode = System.Windows.Forms.Keys.Tab Then
            ControlsRefresh()

            RaiseEvent ControlValidated(True)
        End If


    End Sub

    Private Sub txtMain_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMain.KeyPress

    End Sub

    Private Sub txtMain_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMain.LostFocus


    End Sub

    Private Sub lblClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClear.Click
        ' Clearing raises TextChanged first, so mText is "" before ControlsRefresh runs, and the
        ' box unlocks and the clear label hides.
        txtMain.Text = ""
        ControlsRefresh()
        If Not txtAutoComplete1 Is Nothing Then txtAutoComplete1.ListShown = False
        RaiseEvent DeleteClicked()
        ' Shown after TextChanged hid it, so the empty box displays its hint again.
        lblDefaultText.Visible = True
        txtMain.Focus()
    End Sub

    Private Sub txtMain_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtMain.PreviewKeyDown
        If (txtAutoComplete1 Is Nothing OrElse Not txtAutoComplete1.ListShown) And e.KeyCode = System.Windows.Forms.Keys.Tab Then
            'Pass it off to KeyDown to change focus
            Exit Sub
        End If
        ' Reached only while the list is open. IsInputKey keeps Tab from moving focus, so it is
        ' handled as a commit instead.
        If Not e.Shift And e.KeyCode = System.Windows.Forms.Keys.Tab And Not txtMain.Text.Trim.Equals("") Then
            ControlsRefresh()

            RaiseEvent ControlValidated(True)
            e.IsInputKey = True
        End If
        ' Escape, Enter or Tab with the list open commit the entry. ControlsRefresh sets ListShown
        ' to False, which closes the list.
        If Not txtAutoComplete1 Is Nothing AndAlso txtAutoComplete1.ListShown And (e.KeyCode = System.Windows.Forms.Keys.Escape Or e.KeyCode = System.Windows.Forms.Keys.Enter Or e.KeyCode = System.Windows.Forms.Keys.Tab) Then
            ControlsRefresh()

            RaiseEvent ControlValidated(True)
            e.IsInputKey = True
        End If

    End Sub
    Private Sub txtMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMain.TextChanged
        If lblDefaultText.Visible Then
            lblDefaultText.Visible = False
        End If
        ' Unlike the Text setter, this copy is not trimmed.
        mText = txtMain.Text

    End Sub
#End Region

    Private Sub TextBoxSpecial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With lblDefaultText
            ' Making the label a child of txtMain draws the hint inside the box, 5 pixels from its
            ' left edge.
            .Parent = Me.txtMain
            .Location = New System.Drawing.Point(5, 0)
        End With
        LoadList()
        ' Hides the hint when Text was assigned before Load ran.
        If (txtMain.Text) <> "" And lblDefaultText.Visible Then lblDefaultText.Visible = False


    End Sub

#Region "Autocomplete"


    Private Sub txtMain_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMain.Validated
        ' While the suggestion list is open, validation is ignored so picking from the list does
        ' not commit early. The commit comes later from keys or from the helper's event.
        If txtAutoComplete1 Is Nothing OrElse txtAutoComplete1.ListShown = False Then
            ControlsRefresh()

            RaiseEvent ControlValidated(False)

        End If
    End Sub


    Private Function UpdateList(ByVal boolRefresh As Boolean) As Boolean

    End Function

    Public Sub ReloadAutoCompleteList()
        LoadList(True)
    End Sub

    Private Sub LoadList(Optional ByVal blnSkip As Boolean = False)

        ' Built fresh on each call and swapped in whole, so old suggestions never linger.
        Dim autoComplete As New System.Windows.Forms.AutoCompleteStringCollection()

        ' With no tags, the suggestions stay as they were and no helper is created.
        If g_clsTags Is Nothing Then
            Exit Sub
        End If


        Dim dvTemp As DataView
        Dim i As Integer

        Try
            dvTemp = New DataView
            ' DefaultView is the table's single shared view, so this sort also reorders anyone
            ' else reading that view.
            dvTemp = g_clsTags.DataTable.DefaultView
            dvTemp.Sort = "strTag Asc"

            ' Any error while reading rows is swallowed, and the rows added before it are still
            ' used.
            For i = 0 To dvTemp.Count - 1
                ''need to fill autocomplete collection with the items in datatable

                autoComplete.Add(dvTemp.Item(i).Item("strTag").ToString)

            Next
        Catch ex As Exception
        End Try



        ' SuggestAppend both drops down matches and completes the typed text inline.
        txtMain.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        txtMain.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        txtMain.AutoCompleteCustomSource = autoComplete


        If blnSkip Then
            If Not txtAutoComplete1 Is Nothing Then

                txtAutoComplete1.AutoCompleteListReload()

            Else
                ' Load ran without g_clsTags, so the first reload after it is set creates the helper.
                txtAutoComplete1 = New TextBoxWithAdvAutoComplete(Me.txtMain, pctTextBoxSpecial)
            End If
        Else
            ' Created on Load; later reloads pass blnSkip to refresh this same helper.
            txtAutoComplete1 = New TextBoxWithAdvAutoComplete(Me.txtMain, pctTextBoxSpecial)


        End If

    End Sub

    Private Sub txtMain_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMain.Validating

        ' A blank box has nothing to validate.
        If txtMain.Text.Trim = "" Then
            Exit Sub
        End If



        If (txtMain.Text) <> "" And lblDefaultText.Visible Then lblDefaultText.Visible = False


        UpdateList(False)
    End Sub



    ''' <summary>
    ''' Lets the helper commit an entry, for example when a list item is chosen, through this
    ''' control's own event.
    ''' </summary>
    Private Sub txtAutoComplete1_ControlValidated(ByVal EnterPressed As Boolean) Handles txtAutoComplete1.ControlValidated
        RaiseEvent ControlValidated(EnterPressed)
    End Sub

    Private Sub txtAutoComplete1_ListDown(ByVal ListDown As Boolean) Handles txtAutoComplete1.ListDown
        RaiseEvent ListDown(ListDown)
    End Sub

    Private Sub TextBoxSpecial_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.LostFocus
        ' Same rule as Validated: focus lost while the list is open does not commit.
        If txtAutoComplete1 Is Nothing OrElse txtAutoComplete1.ListShown = False Then
            ControlsRefresh()

            RaiseEvent ControlValidated(False)

        End If
    End Sub

    Private Sub lblClear_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClear.MouseHover
        ' The uppercase X serves as a hover highlight, and MouseLeave restores the lowercase form.
        lblClear.Text = "X"
    End Sub

    Private Sub lblClear_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblClear.MouseLeave
        lblClear.Text = "x"
    End Sub

#End Region


    Private Sub lblDefaultText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDefaultText.Click
        ' Clicking the hint gives the box focus so typing can start at once.
        lblDefaultText.Visible = False
        txtMain.Focus()
    End Sub

End Class
