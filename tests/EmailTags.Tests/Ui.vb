''' <summary>
''' Answers the dialogs a test expects, as a user would: each queued answer runs once a visible
''' form of its type is open (inside that form's modal loop). Message boxes are recorded in
''' Messages and closed with the next queued result, or OK. A form left unanswered for 10 s is
''' closed and recorded, so no test hangs.
''' </summary>
Public Module Ui
    Public ReadOnly Messages As New List(Of String)
    ' Every dialog seen, disposed by TestHost.StopAddin: under Mono the finalizer of an undisposed dialog that owned
    ' a message box may lay it out after its images are gone, which ends the test run.
    Public ReadOnly Shown As New List(Of Form)
    Private ReadOnly mAnswers As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private ReadOnly mMsgResults As New Queue(Of DialogResult)
    Private ReadOnly mMsgBoxType As Type = GetType(Form).Assembly.GetType("System.Windows.Forms.MessageBox+MessageBoxForm")
    Private ReadOnly mSeen As New Dictionary(Of Form, Date)
    Private mHooked As Boolean
    Private mBusy As Boolean

    Public Sub Reset()
        Hook()
        Messages.Clear()
        mAnswers.Clear()
        mMsgResults.Clear()
        mSeen.Clear()
    End Sub

    Public Sub Answer(Of T As Form)(ByVal action As Action(Of T))
        Hook()
        mAnswers.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) action(DirectCast(f, T))))
    End Sub

    Public Sub AnswerMsgBox(ByVal result As DialogResult)
        Hook()
        mMsgResults.Enqueue(result)
    End Sub

    ''' <summary>Clicks the first link of a LinkLabel, as the mouse does.</summary>
    Public Sub ClickLink(ByVal lnk As LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lnk, {New LinkLabelLinkClickedEventArgs(lnk.Links(0))})
    End Sub

    ''' <summary>True when a recorded message box text contains the given words.</summary>
    Public Function Said(ByVal words As String) As Boolean
        Return Messages.Any(Function(m) m.Contains(words))
    End Function

    Private Sub Hook()
        If mHooked Then Return
        mHooked = True
        AddHandler Application.Idle, AddressOf OnIdle
        Dim tmr As New Timer With {.Interval = 50}
        AddHandler tmr.Tick, AddressOf OnIdle
        tmr.Start()
    End Sub

    Private Sub OnIdle(ByVal sender As Object, ByVal e As EventArgs)
        If mBusy Then Return
        mBusy = True
        Dim todo As Action = Nothing
        Try
            For Each f As Form In Application.OpenForms.Cast(Of Form).OrderBy(Function(x) If(x.GetType() Is mMsgBoxType, 0, 1)).ToList()
                If Not f.Visible OrElse Not f.Modal Then Continue For
                If Not Shown.Contains(f) Then Shown.Add(f)
                Dim frm As Form = f
                If f.GetType() Is mMsgBoxType Then
                    Messages.Add(CStr(mMsgBoxType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                    f.DialogResult = If(mMsgResults.Count > 0, mMsgResults.Dequeue(), DialogResult.OK)
                    Return
                End If
                Dim idx As Integer = mAnswers.FindIndex(Function(a) a.Key.IsInstanceOfType(frm))
                If idx >= 0 Then
                    Dim answer As Action(Of Form) = mAnswers(idx).Value
                    mAnswers.RemoveAt(idx)
                    todo = Sub() answer(frm)
                    Exit For
                End If
                If Not mSeen.ContainsKey(f) Then mSeen(f) = Now
                If Now.Subtract(mSeen(f)).TotalSeconds > 10 Then
                    Messages.Add("Unanswered: " & f.GetType().Name)
                    f.DialogResult = DialogResult.Cancel
                    Return
                End If
            Next
        Finally
            mBusy = False
        End Try
        If todo IsNot Nothing Then todo()
    End Sub
End Module
