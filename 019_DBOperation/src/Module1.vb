''' <summary>
''' Holds one program-wide Boolean flag, Show_Error, which starts out False.
''' </summary>
Module Module1

    Public Show_Error As Boolean = False
End Module
