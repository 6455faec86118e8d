Namespace CompanyUtils.Forms

    ''' <summary>
    ''' Lets the mouse wheel scroll a panel while the pointer is over it, although the keyboard
    ''' focus (which gets the wheel messages) is elsewhere, e.g. in the tag text box.
    ''' </summary>
    Public Class ScrollPanelMessageFilter
        Implements IMessageFilter

        Private Const WM_MOUSEWHEEL As Integer = &H20A

        Private mPanel As Panel

        Public Sub New(ByVal pnl As Panel)
            mPanel = pnl
        End Sub

        Public Function PreFilterMessage(ByRef m As Message) As Boolean Implements IMessageFilter.PreFilterMessage
            Dim intDelta As Integer
            Dim intY As Integer

            If m.Msg <> WM_MOUSEWHEEL Then Return False
            If mPanel Is Nothing OrElse mPanel.IsDisposed OrElse Not mPanel.Visible Then Return False
            If Not mPanel.RectangleToScreen(mPanel.ClientRectangle).Contains(Control.MousePosition) Then Return False

            ' The high word of WParam is the signed wheel distance, 120 per notch; up is positive.
            intDelta = CInt((m.WParam.ToInt64() >> 16) And &HFFFF)
            If intDelta > &H7FFF Then intDelta = intDelta - &H10000

            ' Scrolls the system's lines per notch, a line being the panel's font height.
            ' AutoScrollPosition reads negative and is set with positive values.
            intY = Math.Max(0, -mPanel.AutoScrollPosition.Y - intDelta * SystemInformation.MouseWheelScrollLines * mPanel.Font.Height \ 120)
            mPanel.AutoScrollPosition = New Point(-mPanel.AutoScrollPosition.X, intY)

            Return True
        End Function

    End Class

End Namespace
