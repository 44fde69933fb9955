''' <summary>
''' Subclasses AxHost only to reach its protected GetIPictureDispFromPicture, exposing a shared
''' wrapper that converts an Image to a COM IPictureDisp.
''' </summary>
Public Class ClsIcon
    Inherits AxHost

    Public Sub New()
        MyBase.New("59EE46BA-677D-4d20-BF10-8D8067CB8B55")

    End Sub

    Public Shared Function GettIPictureDispFromPicture(ByVal image As Image) As stdole.IPictureDisp
        Return CType(AxHost.GetIPictureDispFromPicture(image), stdole.IPictureDisp)
    End Function
End Class
