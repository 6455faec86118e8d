Option Compare Text
Option Explicit On 

Imports Microsoft.Office.Core
''' <summary>
''' Builds Office command bars and their controls. Each method first removes an existing item with
''' the same name or tag, then adds a fresh temporary one, so repeated calls do not pile up
''' duplicates.
''' </summary>
Public Class clsCommandBarsMaker

    ''' <summary>
    ''' Returns the new bar, or Nothing if any step throws.
    ''' </summary>
    Public Function NewBar(ByVal Bars As Microsoft.Office.Core.CommandBars, _
                           ByVal barName As String, _
                           ByVal Show As Boolean, _
                           ByVal Enabled As Boolean) As CommandBar
        Dim cbresult As CommandBar = Nothing
        Dim barTest As CommandBar
        Dim i As Integer

        Try
            ' Loops from the end because deleting a bar shifts the indices of the bars after it.
            ' Every bar with this name is removed, not just the first.
            For i = Bars.Count To 1 Step -1
                barTest = Bars.Item(i)
                If barTest.Name = barName Then
                    barTest.Delete()
                End If
            Next

            ' Temporary:=True means Office discards the bar when the host application closes, so
            ' nothing persists between sessions.
            cbresult = Bars.Add(barName, MsoBarPosition.msoBarTop, Temporary:=True)

            If Not cbresult Is Nothing Then
                cbresult.Enabled = Enabled
                cbresult.Visible = Show
            End If
        Catch
            cbresult = Nothing
        End Try

        Return cbresult

    End Function

    ''' <summary>
    ''' Returns the new popup, or Nothing on any error. A lngBefore of 0 appends the popup at the
    ''' end; any other value inserts it before that position.
    ''' </summary>
    Public Function NewMenu(ByVal Bar As CommandBar, _
                           ByVal popName As String, _
                           ByVal Tag As Object, _
                           ByVal Show As Boolean, _
                           ByVal ProgID As String, _
                           ByVal ShowDivider As Boolean, _
                           ByVal TipText As String, _
                           ByVal Enabled As Boolean, Optional ByVal lngBefore As Long = 0) As CommandBarPopup

        Dim MenuItem As CommandBarPopup = Nothing

        Try
            ' FindControl returns only the first popup with this tag, searching submenus too, so
            ' only that one is deleted before adding.
            MenuItem = TryCast(Bar.FindControl(MsoControlType.msoControlPopup, , Tag, , True), CommandBarPopup)
            If Not MenuItem Is Nothing Then
                MenuItem.Delete(False)
                MenuItem = Nothing
            End If

            If lngBefore = 0 Then
                MenuItem = TryCast(Bar.Controls.Add(MsoControlType.msoControlPopup, , , , True), CommandBarPopup)
            Else
                MenuItem = TryCast(Bar.Controls.Add(MsoControlType.msoControlPopup, , , lngBefore, True), CommandBarPopup)
            End If

            If Not MenuItem Is Nothing Then
                With MenuItem
                    .Tag = Tag.ToString
                    .Caption = popName
                    .Visible = Show
                    .Enabled = Enabled
                    .BeginGroup = ShowDivider
                    ' ProgID is stored as given here, unlike in NewComboBox, which wraps it.
                    .OnAction = ProgID
                    .TooltipText = TipText
                End With
            End If
        Catch
            MenuItem = Nothing
        End Try

        Return MenuItem
    End Function

    ''' <summary>
    ''' Unlike in NewBar and NewMenu, only the lookup and delete are guarded here. An error while
    ''' adding or configuring the button reaches the caller.
    ''' </summary>
    Public Function NewButton(ByVal Bar As CommandBar, _
                              ByVal buttonName As String, _
                              ByVal Tag As String, _
                              ByVal Show As Boolean, _
                              ByVal ProgID As String, _
                              ByVal Style As MsoButtonStyle, _
                              ByVal ShowDivider As Boolean, _
                              ByVal TipText As String, _
                              ByVal Enabled As Boolean, _
                              Optional ByVal ipd As stdole.IPictureDisp = Nothing) As CommandBarButton

        Dim MenuItem As CommandBarButton = Nothing

        Try
            ' TryCast gives Nothing when the first control with this tag is not a button, and then
            ' nothing is deleted.
            MenuItem = TryCast(Bar.FindControl(Tag:=Tag, Recursive:=True), CommandBarButton)
            If Not MenuItem Is Nothing Then
                MenuItem.Delete(False)
            End If
        Catch ex As Exception
        End Try

        MenuItem = TryCast(Bar.Controls.Add(MsoControlType.msoControlButton, , , , True), CommandBarButton)

        If Not MenuItem Is Nothing Then
            With MenuItem
                .Caption = buttonName
                .Visible = Show
                .Enabled = Enabled
                .Style = Style
                .BeginGroup = ShowDivider
                .Tag = Tag
                .OnAction = ProgID
                .TooltipText = TipText

                ' The picture is set only when one is supplied; otherwise the button's picture is
                ' left untouched.
                If Not ipd Is Nothing Then
                    .Picture = ipd
                End If
            End With
        End If

        Return MenuItem
    End Function
    ''' <summary>
    ''' Follows the same remove-then-add flow as NewButton, for a combo box, and errors while adding
    ''' also reach the caller.
    ''' </summary>
    Public Function NewComboBox(ByVal Bar As CommandBar, _
                                     ByVal comboName As String, _
                                     ByVal Tag As String, _
                                     ByVal Show As Boolean, _
                                     ByVal ProgID As String, _
                                     ByVal Style As MsoComboStyle, _
                                     ByVal ShowDivider As Boolean, _
                                     ByVal TipText As String, _
                                     ByVal Enabled As Boolean) As CommandBarComboBox

        Dim MenuItem As CommandBarComboBox = Nothing

        Try
            MenuItem = TryCast(Bar.FindControl(Tag:=Tag, Recursive:=True), CommandBarComboBox)
            If Not MenuItem Is Nothing Then
                MenuItem.Delete(False)
            End If
        Catch ex As Exception
        End Try

        MenuItem = TryCast(Bar.Controls.Add(MsoControlType.msoControlComboBox, , , , True), CommandBarComboBox)

        If Not MenuItem Is Nothing Then
            With MenuItem
                .Caption = comboName
                .Visible = Show
                .Enabled = Enabled
                .Style = Style
                .BeginGroup = ShowDivider
                .Tag = Tag
                ' "!<ProgID>" is the OnAction form that sends the control's action to the COM
                ' add-in with that ProgID.
                .OnAction = "!<" & ProgID & ">"
                .TooltipText = TipText
            End With
        End If

        Return MenuItem

    End Function

End Class
