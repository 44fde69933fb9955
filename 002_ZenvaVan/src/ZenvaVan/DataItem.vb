Imports GalbeRio
Namespace ZenvaVan
''' <summary>
''' Name/value item for lists. ToString returns the name, so a list shows the name while GetData
''' returns the stored value. GetDesc returns the optional description passed to the constructor.
''' </summary>
Public Class DataItem

    Private ItemData As String
    Private Name As String
    Private Name1 As String
    Sub New(ByVal NameArgument As String, ByVal Value As String, Optional ByVal Name1Argument As String = Nothing)
        Try
            Name = NameArgument
            ItemData = Value
            Name1 = Name1Argument
        Catch ex As Exception
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Overrides Function ToString() As String
        Try
            ToString = Name
        Catch ex As Exception
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    Function GetData() As String
        Try
            GetData = ItemData
        Catch ex As Exception
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Function GetDesc() As String
        Try
            GetDesc = Name1
        Catch ex As Exception
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

End Class
End Namespace
