Imports outlook = Microsoft.Office.Interop.Outlook
Imports office = Microsoft.Office.Core
Imports System.Text.RegularExpressions
Imports GalbeRio.ModMain
Module ModMain
    Public WithEvents objApplication As outlook.Application
    Public appVersion As Double
    Public Const DOCSVAULT_IDENTITY_PRO As String = "MELRANEX_IDENTITY_PROF"
    Public Const DVPRO_MESSAGEFROM As String = "ZENVAVAN_TO_OUTLOOK"
    Public ArrCheckOutDocument As New Hashtable
    Public ArrOpenDocument As New Hashtable
    Public blnAttachent As Boolean
    ''' <summary>
    ''' Makes a name usable as a file name: \ / and * become "-", ":" becomes ";", and ? &lt; &gt; |
    ''' and quotes become spaces. Tabs become spaces, and anything over 100 characters is cut. For
    ''' example, "a/b:c?" becomes "a-b;c ". On an exception it logs the error and returns Nothing.
    ''' </summary>
    Public Function changeString(ByVal strName As String) As String
        Try
            strName = Replace(strName, "\", "-")
            strName = Replace(strName, "/", "-")
            strName = Replace(strName, ":", ";")
            strName = Replace(strName, "*", "-")
            strName = Replace(strName, "?", " ")
            strName = Replace(strName, "<", " ")
            strName = Replace(strName, ">", " ")
            strName = Replace(strName, "|", " ")
            strName = Replace(strName, """", " ")
            ' Regex.Replace throws on a null input, so a Nothing name is returned before it is
            ' reached.
            If strName Is Nothing Then Return Nothing
            strName = Regex.Replace(strName, "\t", " ")

            ' A 150-character name keeps its first 100 characters plus "...", 103 characters in
            ' all.
            If strName.Length > 100 Then
                Return strName.Substring(0, 100) + "..."

            Else
                Return strName

            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
            If GalbeRio.ModMain.show_error Then
                MsgBox(ex.ToString())

            End If
        End Try
    End Function

    ''' <summary>
    ''' Only a MailItem gives "*.msg"; any other item reaches the end of the function and returns
    ''' Nothing.
    ''' </summary>
    Public Function getExtensionString(ByVal selectedItem As Object) As String
        Try
            If TypeOf selectedItem Is outlook.MailItem Then
                Return "*.msg"
            End If

        Catch ex As Exception
            WriteLog(ex.ToString())
            If GalbeRio.ModMain.show_error Then
                MsgBox(ex.ToString())

            End If
        End Try

    End Function

    Private Function nameLengthProblemSolver(ByVal strToChkNModify As String) As String
        Try
            ' A string of 213 or more characters is cut to its first 212. Shorter strings come
            ' back unchanged, and a Nothing input fails on Length, is logged and returns Nothing.
            If strToChkNModify.Length >= 213 Then
                strToChkNModify = strToChkNModify.Substring(0, 212)
            End If
            Return strToChkNModify
        Catch ex As Exception
            WriteLog(ex.ToString())
            If GalbeRio.ModMain.show_error Then
                MsgBox(ex.ToString())

            End If
        End Try
    End Function


    ''' <summary>
    ''' The Hashtable indexer gives Nothing for a missing key, so this condition means the key is
    ''' absent or maps to Nothing. An existing value is never overwritten. A key that is present
    ''' with a Nothing value makes Add throw, and that error is only shown, not logged.
    ''' </summary>
    Public Sub AddHashTableData(ByRef hashTbl As Hashtable, ByVal StrKet As String, ByVal strVal As String)
        Try
            If (Not hashTbl(StrKet) Is Nothing) = False Then

                hashTbl.Add(StrKet, strVal)

            End If
        Catch ex As Exception
            If GalbeRio.ModMain.show_error Then
                MsgBox(ex.ToString())

            End If
        End Try
    End Sub

    Public Sub RemoveHashTableData(ByRef hashTbl As Hashtable, ByVal StrKet As String)
        Try
            ' Removes the entry only when the key maps to a non-Nothing value; missing keys are
            ' ignored.
            If (Not hashTbl(StrKet) Is Nothing) Then

                hashTbl.Remove(StrKet)

            End If
        Catch ex As Exception
            If GalbeRio.ModMain.show_error Then
                MsgBox(ex.ToString())

            End If
        End Try
    End Sub

End Module
