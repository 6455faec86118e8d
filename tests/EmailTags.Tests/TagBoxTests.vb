Imports EmailTags

''' <summary>
''' The tag entry boxes (TextBoxSpecial_1 in the search and tag dialogs, TextBoxSpecial) and their
''' suggestion list: without the tag table at load, after a reload, and keys typed in the list.
''' </summary>
Public Class TagBoxTests

    ' Raises a control's event as Windows does, through its protected On... method.
    Private Sub Raise(ByVal ctl As Control, ByVal strMethod As String, ByVal e As EventArgs)
        Dim t As Type = ctl.GetType()
        Dim m As Reflection.MethodInfo = Nothing
        While m Is Nothing
            m = t.GetMethod(strMethod, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance, Nothing, {e.GetType()}, Nothing)
            t = t.BaseType
        End While
        Try
            m.Invoke(ctl, {e})
        Catch ex As Reflection.TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ' Gives the form the X input focus, as a window manager would (xvfb-run has none): SendKeys
    ' types into the active window's focused control.
    Private Sub Activate(ByVal frm As Form)
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.Instance
        Dim x11 = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11")
        Dim hwnd = GetType(Form).Assembly.GetType("System.Windows.Forms.Hwnd").GetMethod("ObjectFromHandle").Invoke(Nothing, {frm.Handle})
        Dim focus = x11.GetMethod("XSetInputFocus", flags)
        focus.Invoke(Nothing, {x11.GetField("DisplayHandle", flags).GetValue(Nothing), hwnd.GetType().GetField("whole_window", flags).GetValue(hwnd), [Enum].ToObject(focus.GetParameters()(2).ParameterType, 0), IntPtr.Zero})
    End Sub

    ' The text typed so far, then the key up that the suggestion list follows.
    Private Sub Type(ByVal txt As TextBox, ByVal strText As String)
        txt.Text = strText
        txt.SelectionStart = strText.Length
        Raise(txt, "OnKeyUp", New KeyEventArgs(Keys.A))
    End Sub

    <Fact>
    Public Sub SearchBoxWithoutTagTableAtLoadThenReloaded()
        Ui.Reset()
        TestHost.Start()
        Dim clsTags = g_clsTags
        Dim frm As New frmSearch
        Try
            TagsUpdate("Work", Now)
            g_clsTags = Nothing
            frm.Show()
            Dim deleted As Integer = 0
            AddHandler frm.txtTag1.DeleteClicked, Sub() deleted += 1

            Raise(frm.txtTag1.txtMain, "OnPreviewKeyDown", New PreviewKeyDownEventArgs(Keys.W))
            frm.txtTag1.Text = "Work"
            Raise(frm.txtTag1.txtMain, "OnValidated", EventArgs.Empty)
            Raise(frm.txtTag1, "OnLostFocus", EventArgs.Empty)
            Raise(frm.txtTag1.lblClear, "OnClick", EventArgs.Empty)
            Assert.Equal(1, deleted)
            Assert.Equal("", frm.txtTag1.Text)

            ' Once the table is there, a reload sets up the suggestion list.
            g_clsTags = clsTags
            frm.txtTag1.ReloadAutoCompleteList()
            Type(frm.txtTag1.txtMain, "Wo")
            Dim lst = frm.txtTag1.Controls.OfType(Of ListBox).Single()
            Assert.True(lst.Visible)
            Assert.Equal("Work", lst.Items(0))
            Assert.False(frm.lblRecentlyUsed.Visible)
        Finally
            g_clsTags = clsTags
            frm.Close()
            TestHost.StopAddin()
        End Try
    End Sub

    <Fact>
    Public Sub PlainTagBoxWithAndWithoutTagStore()
        Ui.Reset()
        TestHost.Start()
        Dim clsTags = g_clsTags
        Dim frm As New Form
        Dim box As New TextBoxSpecial
        frm.Controls.Add(box)
        Try
            TagsUpdate("Work", Now)
            g_clsTags = Nothing
            frm.Show()
            Dim deleted As Integer = 0
            AddHandler box.DeleteClicked, Sub() deleted += 1

            box.Text = "Work"
            Raise(box.txtMain, "OnValidated", EventArgs.Empty)
            Raise(box, "OnLostFocus", EventArgs.Empty)
            Raise(box.lblClear, "OnClick", EventArgs.Empty)
            Assert.Equal(1, deleted)

            ' With the store set, the suggestion list opens under the text box, where the My Tags
            ' link gives way to it.
            g_clsTags = clsTags
            Dim box2 As New TextBoxSpecial With {.Top = 80}
            frm.Controls.Add(box2)
            Type(box2.txtMain, "Wo")
            Dim lst = box2.Controls.OfType(Of ListBox).Single()
            Assert.True(lst.Visible)
            Assert.Equal("Work", lst.Items(0))
            Assert.Equal(box2.txtMain.Bottom, lst.Top)
            Assert.False(box2.lnkTagList.Visible)
            Assert.Empty(Ui.Messages)
        Finally
            g_clsTags = clsTags
            frm.Close()
            TestHost.StopAddin()
        End Try
    End Sub

    ' Keys pressed while the suggestion list has focus go back to the text box once, as typed.
    ' Typing "Wor" completes it to "Work".
    <Fact>
    Public Sub KeysInSuggestionListGoToTheBox()
        Ui.Reset()
        TestHost.Start()
        TagsUpdate("Work", Now)
        Dim frm As New frmSearch
        Try
            frm.Show()
            Activate(frm)
            Dim txt = frm.txtTag1.txtMain
            Dim lst = frm.txtTag1.Controls.OfType(Of ListBox).Single()
            Dim results As New List(Of String)
            For Each k As Keys In {Keys.Back, Keys.Delete, Keys.F12, Keys.NumPad1, Keys.S}
                Type(txt, "Wor")
                lst.Focus()
                Raise(lst, "OnKeyDown", New KeyEventArgs(k))
                Application.DoEvents()
                results.Add(txt.Text)
            Next

            Assert.Equal({"Wor", "Work", "Work", "Work1", "Works"}, results)
        Finally
            frm.Close()
            TestHost.StopAddin()
        End Try
    End Sub

End Class
