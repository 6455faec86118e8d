' Adds a drop-down suggestion list to an existing TextBox that holds comma-separated tags, and
' turns off the box's built-in autocomplete. The constructor copies the box's
' AutoCompleteCustomSource into an array and places a ListBox under a given control. On key
' release, the text after the last comma is matched against that array, the list is filled and
' shown, and the first match is completed inline. Down moves focus into the list, where a
' selection rewrites the last tag and other keys are passed back to the text box with SendKeys. A
' Tag marker set on Escape in the list lets VisibleChanged hide the next showing, and the ListDown
' and ControlValidated events report visibility and completion to the owning form.
Option Compare Text

Public Class TextBoxWithAdvAutoComplete

    'Helper class for textbox with custom list
    'based on advanced autocompletion
    'Rewritten using some pieces from CustomAutoComplete class

    Private WithEvents mtxtBox As System.Windows.Forms.TextBox 'text
    Private WithEvents mlstSuggestions As System.Windows.Forms.ListBox ' custom list
    ''' <summary>
    ''' Holds a copy taken by AutoCompleteListReload, so later changes to AutoCompleteCustomSource
    ''' are not seen until that method runs again.
    ''' </summary>
    Private mSuggestions() As System.String 'custom list 'This stores custom suggestions
    ''' <summary>
    ''' The list height is ItemHeight times this, so four rows show at once and longer match lists
    ''' scroll.
    ''' </summary>
    Private Const NUMITEMS As System.Int32 = 4 'item count to show in intellisense list

    ''' <summary>
    ''' Separates tags in the text; only the part after its last occurrence is matched and replaced.
    ''' </summary>
    Private Const strDelimeter As System.String = ","

    'Events we want to communicate back to the main form
    Public Delegate Sub ListDownEventHandler(ByVal ListDown As Boolean)
    ''' <summary>
    ''' Raised with the list's visibility; the VisibleChanged handler raises it with False on every
    ''' hide.
    ''' </summary>
    Public Event ListDown As ListDownEventHandler    '=========================================================================================================

    Public Delegate Sub ControlValidatedEventHandler(ByVal EnterPressed As Boolean)
    ''' <summary>
    ''' Raised with True when Enter, Escape or Tab finishes input in the text box, or when an item
    ''' is clicked in the list.
    ''' </summary>
    Public Event ControlValidated As ControlValidatedEventHandler


    ''' <summary>
    ''' txt must already have a Parent, because the list is added to that parent's Controls. pct
    ''' supplies Top, Left and Width, so it should share that parent for the coordinates to line up.
    ''' A failure is only shown in a message box, leaving the object partly set up.
    ''' </summary>
    Public Sub New(ByVal txt As TextBox, ByVal pct As Control) 'constructor: the list opens under pct
        Me.mtxtBox = txt

        Try
            'receives textbox
            Me.mtxtBox.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None  'This is the hack
            ' Runs before the list exists, so the suggestion array is filled before any key
            ' handler can read it.
            AutoCompleteListReload()
            Me.mlstSuggestions = New ListBox

            txt.Parent.Controls.Add(mlstSuggestions)

            Me.mlstSuggestions.Visible = False
            Me.mlstSuggestions.BorderStyle = BorderStyle.FixedSingle
            Me.mlstSuggestions.Top = pct.Bottom '60


            Me.mlstSuggestions.Left = pct.Left '5
            Me.mlstSuggestions.Width = pct.Width '287
            Me.mlstSuggestions.Height = (Me.mlstSuggestions.ItemHeight * NUMITEMS)


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub mtxtBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mtxtBox.KeyDown
        ' Called when user opts out
        If e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Oemcomma Then

            ' Escape and comma hide the list on key down, before KeyUp runs; Escape is also marked
            ' handled and moves the caret to the end, which drops any inline-completed selection.
            If mlstSuggestions.Visible Then
                mlstSuggestions.Hide()
            End If

            If e.KeyCode = Keys.Escape Then
                e.Handled = True
                mtxtBox.SelectionStart = mtxtBox.Text.Length
            End If

        End If

    End Sub

    Private Sub mtxtBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles mtxtBox.KeyUp

        ' Setting SelectedIndex fires SelectedIndexChanged, which writes the first item into the
        ' text before focus moves to the list.
        If e.KeyCode = Keys.Down And mlstSuggestions.Visible Then
            mlstSuggestions.SelectedIndex = 0
            mlstSuggestions.Focus()
            Exit Sub
        End If

        ' A trailing comma means a tag was just finished, so there is nothing to match yet.
        If mtxtBox.Text.TrimEnd.EndsWith(strDelimeter) Then
            mlstSuggestions.Visible = False
            RaiseEvent ListDown(False)
        Else
            If Not mlstSuggestions.Visible Then

                ' With no list showing, Tab is ignored here and raises no ControlValidated.
                If e.KeyCode = Keys.Tab Then
                    Exit Sub
                End If

            End If

            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Escape Or e.KeyCode = Keys.Tab Then

                RaiseEvent ControlValidated(True)

                If mlstSuggestions.Items.Count > 0 Then
                    ' The text is only replaced when it equals the first item apart from case, so
                    ' "apple" becomes "Apple"; a partial entry is left as typed.
                    If String.Compare(mlstSuggestions.Items(0).ToString, mtxtBox.Text, True).Equals(0) Then
                        mtxtBox.Text = mlstSuggestions.Items(0).ToString
                    End If
                End If
                mtxtBox.SelectionStart = mtxtBox.Text.Length

                mlstSuggestions.Visible = False
                RaiseEvent ListDown(False)

            Else
                Dim strTyped As String = mtxtBox.Text.Trim
                If strTyped = "" Then
                    mlstSuggestions.Visible = False
                    RaiseEvent ListDown(False)
                Else

                    Try
                        Dim arrMatches() As String
                        ' FindMatches reads the current text and caret itself, so the predicate
                        ' needs only the candidate string.
                        arrMatches = Array.FindAll(mSuggestions, AddressOf Me.FindMatches) 'override substring match to a beginswith match

                        If arrMatches.Length = 0 Then
                            mlstSuggestions.Visible = False
                            RaiseEvent ListDown(False)
                        Else
                            mlstSuggestions.Items.Clear()
                            mlstSuggestions.Items.AddRange(arrMatches)
                            mlstSuggestions.Visible = True
                            ' False when VisibleChanged hid the list again after an Escape.
                            RaiseEvent ListDown(mlstSuggestions.Visible)

                            ' Delete and Backspace skip inline completion so the removed
                            ' characters are not added straight back.
                            If (Not e.KeyCode = Keys.Delete) And (Not e.KeyCode = Keys.Back) Then
                                'take care of keys that affect text in textbox
                                If mlstSuggestions.Items(0).ToString.StartsWith(mtxtBox.Text, StringComparison.OrdinalIgnoreCase) Then
                                    Dim intSelStart As Int32 = mtxtBox.SelectionStart
                                    ' Mid is one-based and the check uses the whole text: with
                                    ' "ap" and first item "Apple", Mid("Apple", 3) is "ple", the
                                    ' text becomes "apple", and the appended part is selected from
                                    ' the old caret position 2, so further typing replaces it.
                                    mtxtBox.Text += Mid(mlstSuggestions.Items(0).ToString, mtxtBox.Text.Length + 1)
                                    mtxtBox.SelectionStart = intSelStart
                                    mtxtBox.SelectionLength = mtxtBox.Text.Length - intSelStart + 1
                                End If
                            End If
                            RaiseEvent ListDown(mlstSuggestions.Visible)
                        End If

                    Catch exi As Exception
                        MsgBox(exi.Message)
                    End Try

                End If

            End If

        End If

    End Sub


    ''' <summary>
    ''' Predicate for Array.FindAll over the suggestions: a candidate matches when it starts with
    ''' the current tag or has a word that starts with it.
    ''' </summary>
    Private Function FindMatches(ByVal s As System.String) As Boolean 'override default searching function

        Dim strTyped As String = mtxtBox.Text.Trim

        Dim intSelStart As Int32 = 0
        Dim intLastDelimPosn As Int32 = 0

        If strTyped.Contains(strDelimeter) Then

            intSelStart = mtxtBox.SelectionStart
            ' With "red, gr" and the caret at 7, the last comma is at 3, so the tag is "gr";
            ' "Green" matches by prefix and "Dark grey" by the test on " gr".
            intLastDelimPosn = strTyped.LastIndexOf(strDelimeter)

            If intSelStart > intLastDelimPosn Then
                strTyped = strTyped.Substring(intLastDelimPosn + 1).TrimStart 'only match the tag after the last delimiter
            Else
                ' With the caret at or before the last comma every candidate is rejected, so KeyUp
                ' hides the list.
                Return False
            End If
        End If

        Return ((s.StartsWith(strTyped, StringComparison.OrdinalIgnoreCase)) Or (s.ToLower.Contains(" " & strTyped.ToLower)))

    End Function

    ''' <summary>
    ''' SelectedIndexChanged has already written the item into the text, so a click only hides the
    ''' list, reports completion and moves the caret to the end.
    ''' </summary>
    Private Sub mlstSuggestions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mlstSuggestions.Click
        mlstSuggestions.Hide()
        RaiseEvent ControlValidated(True)
        If Not mlstSuggestions.SelectedItem Is Nothing Then
            mtxtBox.SelectionStart = mtxtBox.Text.Length
        End If
    End Sub

    Private Sub mlstSuggestions_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mlstSuggestions.DoubleClick
        mlstSuggestions.Hide()
    End Sub

    Private Sub mlstSuggestions_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles mlstSuggestions.KeyDown

        If e.KeyCode = Keys.Escape Then
            mlstSuggestions.Hide()
            Exit Sub
        End If

        ' Enter and Tab reach this handler only because PreviewKeyDown marks them as input keys.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Then
            mlstSuggestions.Hide()
            mtxtBox.Focus()
            mtxtBox.SelectionStart = mtxtBox.Text.Length
            Exit Sub
        End If

        If e.KeyCode = Keys.Up Then 'this is to make selection from list
            ' Up from the first item leaves the list and drops the last tag, keeping everything
            ' through the last comma: "red,Green" becomes "red,".
            If mlstSuggestions.SelectedIndex = 0 Then
                'cant go up the list
                mtxtBox.Focus()

                If mtxtBox.Text.LastIndexOf(strDelimeter) > 0 Then 'to require that the delimeter is really there but not at position zero
                    mtxtBox.Text = mtxtBox.Text.Substring(0, mtxtBox.Text.LastIndexOf(strDelimeter) + 1)
                End If
                mtxtBox.SelectionStart = mtxtBox.Text.Length
            End If
        End If

        If e.KeyCode = Keys.Back Then
            mtxtBox.Focus()
            mtxtBox.SelectionStart = mtxtBox.Text.Length

            ' Focus and caret move first so the replayed Backspace deletes the last character of
            ' the text box.
            SendKeys.SendWait("{BACKSPACE}")
            Exit Sub
        End If

        ' Arrow keys stay in the list for navigation; any other key moves focus back to the text
        ' box, and a character key is replayed there with SendKeys.
        If Not ((e.KeyCode = Keys.Up) Or (e.KeyCode = Keys.Down) Or (e.KeyCode = Keys.Right) Or (e.KeyCode = Keys.Left)) Then 'characters that go to the text box must be sent there
            mtxtBox.Focus()
            mtxtBox.SelectionStart = mtxtBox.Text.Length

            If e.KeyValue >= Keys.A And e.KeyValue <= Keys.Z Then
                ' IIf returns Object, hence CStr; Chr of a letter key value is the upper-case
                ' letter, and Shift picks the case.
                SendKeys.SendWait(CStr(IIf(e.Shift, Chr(e.KeyValue).ToString.ToUpper, Chr(e.KeyValue).ToString.ToLower)))
            Else

                ' Chr of the OemComma key value is not a comma, so the delimiter itself is sent.
                ' Only digit and space key values are their own characters; other keys are not typed.
                If e.KeyCode = Keys.OemComma Then
                    SendKeys.SendWait(strDelimeter) 'comma character
                ElseIf (e.KeyCode >= Keys.D0 And e.KeyCode <= Keys.D9) Or e.KeyCode = Keys.Space Then
                    SendKeys.SendWait(Chr(e.KeyValue))
                ElseIf e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9 Then
                    ' NumPad key values are consecutive, so subtracting NumPad0 gives the digit,
                    ' e.g. NumPad7 sends "7".
                    SendKeys.SendWait(CStr(e.KeyValue - Keys.NumPad0))
                End If
            End If
        End If
    End Sub

    Private Sub mlstSuggestions_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles mlstSuggestions.PreviewKeyDown

        ' Escape, Tab and Enter are marked as input keys so they arrive at the list's KeyDown
        ' handler instead of being taken for dialog navigation.
        If e.KeyCode = Keys.Escape Then
            mlstSuggestions.Hide()
            mtxtBox.Focus()
            mtxtBox.SelectionStart = mtxtBox.Text.Length

            mlstSuggestions.Tag = "HIDE" 'to indicate to mlstsuggestions on visible changed event that list hide is intentional

            e.IsInputKey = True

        ElseIf e.KeyCode = Keys.Tab Then

            e.IsInputKey = True

        ElseIf e.KeyCode = Keys.Enter Then
            e.IsInputKey = True

        End If


    End Sub

    ''' <summary>
    ''' Each selection change rewrites the last tag. Without a comma the whole text becomes the
    ''' item; otherwise the text before the last comma is kept and the item follows the comma
    ''' directly, so "red, gr" with "Green" gives "red,Green". When SelectedItem is Nothing, the
    ''' text is left unchanged.
    ''' </summary>
    Private Sub mlstSuggestions_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mlstSuggestions.SelectedIndexChanged
        Dim delimIndex As Int32 = -1
        Try
            delimIndex = Me.mtxtBox.Text.LastIndexOf(strDelimeter)
            If delimIndex < 0 Then
                If Not mlstSuggestions.SelectedItem Is Nothing Then
                    mtxtBox.Text = mlstSuggestions.SelectedItem.ToString
                End If
            Else
                If Not mlstSuggestions.SelectedItem Is Nothing Then
                    mtxtBox.Text = mtxtBox.Text.Substring(0, delimIndex) & strDelimeter & mlstSuggestions.SelectedItem.ToString
                End If
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Must be called again after AutoCompleteCustomSource changes. An empty source makes the ReDim
    ''' upper bound -1, an empty array, so nothing matches. Setting the mode to None again keeps the
    ''' built-in autocomplete off.
    ''' </summary>
    Public Sub AutoCompleteListReload()
        'generate mSuggestions() array from the textbox's AutoCompleteCustomSource
        ReDim mSuggestions(Me.mtxtBox.AutoCompleteCustomSource.Count - 1)

        mtxtBox.AutoCompleteCustomSource.CopyTo(mSuggestions, 0)

        mtxtBox.AutoCompleteMode = Windows.Forms.AutoCompleteMode.None

    End Sub


    ''' <summary>
    ''' Setting True shows the list with whatever items it last held; VisibleChanged may hide it
    ''' again.
    ''' </summary>
    Public Property ListShown As Boolean
        Get
            Return mlstSuggestions.Visible
        End Get
        Set(value As Boolean)
            mlstSuggestions.Visible = value
        End Set
    End Property

    ''' <summary>
    ''' Checks only the items now in the list, not the whole suggestion array, with culture-aware
    ''' case-insensitive comparison. It returns the list's spelling of the first equal item, or the
    ''' input unchanged when none matches or the list is empty.
    ''' </summary>
    Function GetCorrectCaseTag(ByVal strUserTypedTag As String) As String
        Dim ind As Int32
        'entered by user

        If mlstSuggestions.Items.Count > 0 Then
            For ind = 0 To mlstSuggestions.Items.Count - 1
                If strUserTypedTag.Equals(mlstSuggestions.Items(ind).ToString, StringComparison.CurrentCultureIgnoreCase) Then
                    Return mlstSuggestions.Items(ind).ToString
                End If
            Next
        End If

        Return strUserTypedTag
    End Function

    ''' <summary>
    ''' When the list becomes visible while Tag holds "HIDE", set by Escape in the list, it is
    ''' hidden once and the marker cleared. That keeps the first showing after that Escape closed.
    ''' Every hide raises ListDown(False).
    ''' </summary>
    Private Sub mlstSuggestions_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mlstSuggestions.VisibleChanged

        If mlstSuggestions.Visible Then
            If (Not mlstSuggestions.Tag Is Nothing) Then
                If mlstSuggestions.Tag.ToString.Equals("HIDE") Then
                    mlstSuggestions.Visible = False
                    RaiseEvent ListDown(False)
                    mlstSuggestions.Tag = ""
                End If
            End If
        Else
            RaiseEvent ListDown(False)
        End If

    End Sub

End Class
