' Declares two existing COM interfaces for the Office ribbon so managed code can bind to them.
' IRibbonControl gives a control's Id, Context and Tag; IRibbonExtensibility's GetCustomUI takes a
' ribbon ID and returns a string. Both marshal strings as BStr.
Namespace Outlook2003AddinRibbonEtc.Office
    ''' <summary>
    ''' ComImport with this Guid binds the interface to an existing COM identity. FDual with
    ''' FDispatchable lets callers reach members by DispId too, so the DispId values must stay as
    ''' declared.
    ''' </summary>
    <System.Runtime.InteropServices.ComImport(), System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable Or System.Runtime.InteropServices.TypeLibTypeFlags.FDual), System.Runtime.InteropServices.GuidAttribute("000C0395-0000-0000-C000-000000000046")> _
    Public Interface IRibbonControl
        <System.Runtime.InteropServices.DispIdAttribute(1)> _
        ReadOnly Property Id() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> String
        ''' <summary>
        ''' Context comes across as IDispatch, a late-bound Object whose real type the caller has to
        ''' check.
        ''' </summary>
        <System.Runtime.InteropServices.DispIdAttribute(2)> _
        ReadOnly Property Context() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.IDispatch)> Object
        <System.Runtime.InteropServices.DispIdAttribute(3)> _
        ReadOnly Property Tag() As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> String
    End Interface

    ''' <summary>
    ''' Same binding rules as above, under its own Guid.
    ''' </summary>
    <System.Runtime.InteropServices.ComImport(), System.Runtime.InteropServices.TypeLibTypeAttribute(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable Or System.Runtime.InteropServices.TypeLibTypeFlags.FDual), System.Runtime.InteropServices.GuidAttribute("000C0396-0000-0000-C000-000000000046")> _
    Public Interface IRibbonExtensibility
        ' Methods
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.InternalCall), System.Runtime.InteropServices.DispIdAttribute(1)> _
        Function GetCustomUI(<System.Runtime.InteropServices.InAttribute(), System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> ByVal RibbonID As String) As <System.Runtime.InteropServices.MarshalAsAttribute(System.Runtime.InteropServices.UnmanagedType.BStr)> String
    End Interface
End Namespace
