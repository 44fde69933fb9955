Namespace ZenvaVan
Public Class StructureProperty
    ''' <summary>
    ''' Stores the three strings unchecked; a Nothing argument becomes an empty segment when joined,
    ''' since VB's &amp; treats Nothing as "".
    ''' </summary>
    Public Sub New(ByVal proId As String, ByVal proValue As String, ByVal varpropDataType As String)
        propertyId = proId
        propertyValue = proValue
        propDataType = varpropDataType
    End Sub
    Private propertyId As String
    Private propertyValue As String
    Private propDataType As String
    ''' <summary>
    ''' Declared As Object but always returns a String, in id, value, type order.
    ''' </summary>
    Public Function GetProIdValue() As Object
        ' Delimited by "@", e.g. "12@Invoice@Text"; a value containing "@" adds fields.
        Return propertyId & "@" & propertyValue & "@" & propDataType

    End Function
End Class
End Namespace
