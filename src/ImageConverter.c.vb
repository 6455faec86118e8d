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
        Return CType(System.Windows.Forms.AxHost.GetIPictureDispFromPicture(image), stdole.IPictureDisp)
    End Function
End Class
