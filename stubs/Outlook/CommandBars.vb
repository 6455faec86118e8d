' Stand-in for Outlook/Office (command bars, menus and their controls), for the EmailTags add-in, its host and tests.
' Not the real object model. Each explorer and inspector starts with a "Menu Bar" holding a "&Tools" popup.
'
' Stand-in-only: CommandBarButton.Execute() raises Click as a user's click does; CommandBarControl.Parent.
Namespace Microsoft.Office.Core

    ''' <summary>
    ''' Keeps command bars and their controls as in-memory lists: CommandBars holds the bars, each
    ''' bar owns a CommandBarControls list, and each popup carries its own ownerless bar whose
    ''' Controls it shares, so a Recursive FindControl reaches popup contents through that bar.
    ''' </summary>
    Public Enum MsoControlType
        msoControlButton = 1
        msoControlEdit = 2
        msoControlDropdown = 3
        msoControlComboBox = 4
        msoControlPopup = 10
    End Enum

    Public Enum MsoButtonStyle
        msoButtonAutomatic = 0
        msoButtonIcon = 1
        msoButtonCaption = 2
        msoButtonIconAndCaption = 3
    End Enum

    Public Enum MsoBarPosition
        msoBarLeft = 0
        msoBarTop = 1
        msoBarRight = 2
        msoBarBottom = 3
        msoBarFloating = 4
        msoBarPopup = 5
    End Enum

    Public Enum MsoComboStyle
        msoComboNormal = 0
        msoComboLabel = 1
    End Enum

    Public Class CommandBars
        Friend ReadOnly List As New List(Of CommandBar)

        Friend Sub New()
        End Sub

        ' The bars a new window starts with.
        Friend Shared Function Standard() As CommandBars
            Dim bars As New CommandBars
            Dim menu As CommandBar = bars.Add("Menu Bar", MsoBarPosition.msoBarTop, True)
            menu.Visible = True
            menu.Controls.Add(MsoControlType.msoControlPopup).Caption = "&Tools"
            Return bars
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' By name (case-insensitive) or number (1-based); throws when missing.
        Default Public ReadOnly Property Item(Index As Object) As CommandBar
            Get
                If TypeOf Index Is String Then
                    Dim b As CommandBar = List.FirstOrDefault(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If b Is Nothing Then Throw New ArgumentException("Invalid procedure call or argument: no bar " & CStr(Index))
                    Return b
                End If
                Dim i As Integer = CInt(Index)
                If i < 1 OrElse i > List.Count Then Throw New ArgumentException("Invalid procedure call or argument.")
                Return List(i - 1)
            End Get
        End Property

        ''' <summary>
        ''' Position, MenuBar and Temporary are ignored in this stub, unlike Office, where Position
        ''' sets where the new bar is placed.
        ''' </summary>
        Public Function Add(Optional Name As Object = Nothing, Optional Position As Object = Nothing, Optional MenuBar As Object = Nothing,
                            Optional Temporary As Object = Nothing) As CommandBar
            Dim b As New CommandBar(Me, If(Name Is Nothing, "Custom " & (List.Count + 1), CStr(Name)))
            List.Add(b)
            Return b
        End Function
    End Class

    Public Class CommandBar
        Private ReadOnly mOwner As CommandBars

        Public Property Name As String
        Public Property Visible As Boolean
        Public Property Enabled As Boolean = True
        Public ReadOnly Property Controls As CommandBarControls

        ' owner is Nothing for the bar of a popup.
        Friend Sub New(owner As CommandBars, name As String)
            mOwner = owner
            Me.Name = name
            _Controls = New CommandBarControls(Me)
        End Sub

        Public Sub Delete()
            If mOwner IsNot Nothing Then mOwner.List.Remove(Me)
        End Sub

        ' The first control matching every given criterion; Recursive looks into popups too. Nothing when none.
        Public Function FindControl(Optional Type As Object = Nothing, Optional Id As Object = Nothing, Optional Tag As Object = Nothing,
                                    Optional Visible As Object = Nothing, Optional Recursive As Object = Nothing) As CommandBarControl
            ' Id is never compared in this stub, so a search by Id alone returns the first
            ' control, unlike Office, where FindControl matches on the control's Id.
            For Each c As CommandBarControl In _Controls.List
                If (Type Is Nothing OrElse c.Type = CType(Type, MsoControlType)) AndAlso
                   (Tag Is Nothing OrElse String.Equals(c.Tag, CStr(Tag), StringComparison.OrdinalIgnoreCase)) AndAlso
                   (Visible Is Nothing OrElse Not CBool(Visible) OrElse c.Visible) Then Return c
                If Recursive IsNot Nothing AndAlso CBool(Recursive) AndAlso TypeOf c Is CommandBarPopup Then
                    Dim found As CommandBarControl = DirectCast(c, CommandBarPopup).CommandBar.FindControl(Type, Id, Tag, Visible, Recursive)
                    If found IsNot Nothing Then Return found
                End If
            Next
            Return Nothing
        End Function
    End Class

    Public Class CommandBarControls
        Friend ReadOnly List As New List(Of CommandBarControl)
        Friend ReadOnly Bar As CommandBar

        Friend Sub New(bar As CommandBar)
            Me.Bar = bar
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        ' By caption (case and "&" ignored) or number (1-based); throws when missing.
        Default Public ReadOnly Property Item(Index As Object) As CommandBarControl
            Get
                If TypeOf Index Is String Then
                    Dim key As String = CStr(Index).Replace("&", "")
                    Dim c As CommandBarControl = List.FirstOrDefault(Function(x) String.Equals(If(x.Caption, "").Replace("&", ""), key, StringComparison.OrdinalIgnoreCase))
                    If c Is Nothing Then Throw New ArgumentException("Invalid procedure call or argument: no control " & CStr(Index))
                    Return c
                End If
                Dim i As Integer = CInt(Index)
                If i < 1 OrElse i > List.Count Then Throw New ArgumentException("Invalid procedure call or argument.")
                Return List(i - 1)
            End Get
        End Property

        ' A button, popup or combo box (by Type, default button), inserted before the 1-based position Before or at the end.
        Public Function Add(Optional Type As Object = Nothing, Optional Id As Object = Nothing, Optional Parameter As Object = Nothing,
                            Optional Before As Object = Nothing, Optional Temporary As Object = Nothing) As CommandBarControl
            ' Id, Parameter and Temporary are ignored, so an Id never yields a built-in control
            ' here, unlike Office, where Add with an Id adds that built-in command.
            Dim t As MsoControlType = If(Type Is Nothing, MsoControlType.msoControlButton, CType(Type, MsoControlType))
            Dim c As CommandBarControl
            Select Case t
                Case MsoControlType.msoControlButton : c = New CommandBarButton
                Case MsoControlType.msoControlPopup : c = New CommandBarPopup
                Case MsoControlType.msoControlEdit, MsoControlType.msoControlDropdown, MsoControlType.msoControlComboBox : c = New CommandBarComboBox(t)
                Case Else : Throw New ArgumentException("Invalid procedure call or argument: control type " & CInt(t))
            End Select
            c.Owner = Me
            Dim pos As Integer = If(Before Is Nothing, List.Count + 1, CInt(Before))
            If pos < 1 OrElse pos > List.Count Then pos = List.Count + 1
            List.Insert(pos - 1, c)
            Return c
        End Function
    End Class

    Public Class CommandBarControl
        Friend Owner As CommandBarControls

        Public Property Caption As String = ""
        Public Property Tag As String = ""
        Public Property TooltipText As String = ""
        Public Property Enabled As Boolean = True
        Public Property Visible As Boolean = True
        Public Property BeginGroup As Boolean
        Public Property OnAction As String = ""
        Public Property Priority As Integer
        Public ReadOnly Property Type As MsoControlType

        Friend Sub New(type As MsoControlType)
            _Type = type
        End Sub

        ' 1-based position in its bar.
        Public ReadOnly Property Index As Integer
            Get
                Return Owner.List.IndexOf(Me) + 1
            End Get
        End Property

        ' The bar holding the control.
        Public ReadOnly Property Parent As CommandBar
            Get
                Return Owner.Bar
            End Get
        End Property

        Public Sub Delete(Optional Temporary As Object = Nothing)
            Owner.List.Remove(Me)
        End Sub
    End Class

    Public Class CommandBarButton
        Inherits CommandBarControl

        Public Property Style As MsoButtonStyle
        Public Property Picture As stdole.IPictureDisp
        Public Property FaceId As Integer

        Public Event Click(Ctrl As CommandBarButton, ByRef CancelDefault As Boolean)

        Friend Sub New()
            MyBase.New(MsoControlType.msoControlButton)
        End Sub

        ' Raises Click as a user's click does.
        Public Sub Execute()
            Dim cancel As Boolean = False
            RaiseEvent Click(Me, cancel)
        End Sub
    End Class

    Public Class CommandBarPopup
        Inherits CommandBarControl
        Private ReadOnly mBar As New CommandBar(Nothing, "")

        Friend Sub New()
            MyBase.New(MsoControlType.msoControlPopup)
        End Sub

        Public ReadOnly Property Controls As CommandBarControls
            Get
                Return mBar.Controls
            End Get
        End Property

        ' The menu the popup opens; it shares Controls with the popup.
        Public ReadOnly Property CommandBar As CommandBar
            Get
                mBar.Name = Caption
                Return mBar
            End Get
        End Property
    End Class

    Public Class CommandBarComboBox
        Inherits CommandBarControl

        Public Property Style As MsoComboStyle

        Friend Sub New(type As MsoControlType)
            MyBase.New(type)
        End Sub
    End Class

End Namespace
