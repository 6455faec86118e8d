' Stand-in for Outlook/Office (ribbon interfaces and the COM add-in object), for the EmailTags add-in, its host and
' tests. Not the real object model.
'
' Stand-in-only: RibbonControl (what a ribbon button hands to the add-in's callbacks), RibbonUI (raises Invalidated
' when the add-in invalidates the ribbon or one control; ControlID is Nothing for the whole ribbon).
Namespace Microsoft.Office.Core

    Public Interface IRibbonUI
        Sub Invalidate()
        Sub InvalidateControl(ControlID As String)
    End Interface

    Public Interface IRibbonControl
        ReadOnly Property Id As String
        ReadOnly Property Context As Object
        ReadOnly Property Tag As String
    End Interface

    Public Interface IRibbonExtensibility
        Function GetCustomUI(RibbonID As String) As String
    End Interface

    Public Class RibbonControl
        Implements IRibbonControl
        Public ReadOnly Property Id As String Implements IRibbonControl.Id
        Public ReadOnly Property Tag As String Implements IRibbonControl.Tag
        Public ReadOnly Property Context As Object Implements IRibbonControl.Context

        ' Context is the Explorer or Inspector whose ribbon holds the control.
        Public Sub New(Id As String, Tag As String, Context As Object)
            _Id = Id
            _Tag = Tag
            _Context = Context
        End Sub
    End Class

    Public Class RibbonUI
        Implements IRibbonUI

        Public Event Invalidated(ControlID As String)

        Public Sub Invalidate() Implements IRibbonUI.Invalidate
            RaiseEvent Invalidated(Nothing)
        End Sub

        Public Sub InvalidateControl(ControlID As String) Implements IRibbonUI.InvalidateControl
            RaiseEvent Invalidated(ControlID)
        End Sub
    End Class

    Public Class COMAddIn
        Public ReadOnly Property ProgId As String
        ' What the add-in exposes of itself.
        Public Property [Object] As Object

        Public Sub New(ProgId As String)
            _ProgId = ProgId
        End Sub
    End Class

End Namespace
