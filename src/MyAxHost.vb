Imports Microsoft.VisualBasic

Public Class MyAxHost ' used only to convert IPictureDisp to and from an Image
    Inherits System.Windows.Forms.AxHost

    Public Sub New()
        MyBase.New("{59EE46BA-677D-4d20-BF10-8D8067CB8B33}")
    End Sub

    ''' <summary>
    ''' AxHost keeps its picture conversion protected, so this subclass makes it callable from
    ''' outside.
    ''' </summary>
    Public Function IPictureDispFromImage(ByVal Image As Image) As stdole.IPictureDisp
        IPictureDispFromImage = CType(GetIPictureDispFromPicture(Image), stdole.IPictureDisp)
    End Function
End Class
