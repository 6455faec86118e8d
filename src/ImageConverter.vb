Option Compare Text
Imports System.Drawing

''' <summary>
''' Inherits AxHost only to reach its protected GetIPictureDispFromPicture method.
''' </summary>
Class ImageConverter
    Inherits System.Windows.Forms.AxHost
    Sub New()
        MyBase.New(Nothing)
    End Sub

    Public Shared Function Convert(ByVal image As Image) As stdole.IPictureDisp
        Try
            Return CType(System.Windows.Forms.AxHost.GetIPictureDispFromPicture(image), stdole.IPictureDisp)
        Catch ex As NotImplementedException
            ' No COM picture support on this platform: the caller goes on without the image.
            Return Nothing
        End Try
    End Function
End Class
