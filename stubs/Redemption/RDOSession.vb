' Stand-in for the Redemption session (ProgId "etRedemption.etRDOSession"), for the EmailTags add-in, its host and
' tests. Not the real component: it only holds the MAPI session it is given.
Namespace etRedemption

    <System.Runtime.InteropServices.ProgId("etRedemption.etRDOSession")>
    Public Class etRDOSession
        Private mMapi As Object

        ' The session's MAPI object; LoggedOn is True once it is set.
        Public Property MAPIOBJECT As Object
            Get
                Return mMapi
            End Get
            Set(value As Object)
                mMapi = value
            End Set
        End Property

        Public ReadOnly Property LoggedOn As Boolean
            Get
                Return mMapi IsNot Nothing
            End Get
        End Property
    End Class

End Namespace
