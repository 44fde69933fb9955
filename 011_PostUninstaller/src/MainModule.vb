''' <summary>
''' Entry point that shows the PostUnistaller dialog modally only when the first command-line
''' argument is exactly "S".
''' </summary>
Module MainModule

    Sub main(ByVal cmdPara() As String)
        Try

            If cmdPara.Length > 0 Then

                If cmdPara(0) = "S" Then

                    Dim postUn As New PostUnistaller
                    postUn.ShowDialog()

                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

End Module
