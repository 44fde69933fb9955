''' <summary>
''' Converts an Image into IPictureDisp Interface
''' </summary>
Public Class ConvertImage
   Inherits AxHost
   Sub New()
      ' AxHost requires a CLSID. Inheriting is only a way to reach the protected shared picture
      ' converter.
      MyBase.New("59EE46BA-677D-4d20-BF10-8D8067CB8B32")
   End Sub

   ''' <summary>
   ''' Converts an Image into IPictureDisp Interface
   ''' </summary>
   ''' <param name="Image">an Image object to convert</param>
   Public Shared Function Convert(ByVal Image As Image) As stdole.IPictureDisp

      Return CType(AxHost.GetIPictureFromPicture(Image), stdole.IPictureDisp)
   End Function
End Class
