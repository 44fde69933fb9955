Imports System.Windows.Forms.Application
Imports System.Reflection
Imports System.Drawing.Bitmap
Imports system.resources
Imports Microsoft.Win32
Module ModMain
    Public ArrCheckOutDocument As New Hashtable
    Public ArrOpenDocument As New Hashtable
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this Word application's events.
    ''' </summary>
    Public WithEvents objApplication As Microsoft.Office.Interop.Word.Application
    Public appVersion As Double
    Public Const MELRANEX_IDENTITY_PRO As String = "MELRANEX_IDENTITY_PROF"
    Public Const DVPRO_MESSAGEFROM As String = "ZENVAVAN_TO_WORD"
    ''' <summary>
    ''' Adds the pair only when the key's lookup returns Nothing, so an existing key keeps its first
    ''' value: adding "a"→"1" then "a"→"2" leaves "1". Errors, such as a Nothing key, are swallowed
    ''' and shown only when GalbeRio.ModMain.show_error is True.
    ''' </summary>
    Public Sub AddHashTableData(ByRef hashTbl As Hashtable, ByVal StrKet As String, ByVal strVal As String)
        Try
            If (hashTbl(StrKet) Is Nothing) Then
                hashTbl.Add(StrKet, strVal)
            End If
        Catch ex As Exception
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Removes the key only if its stored value isn't Nothing; absent keys are ignored.
    ''' </summary>
    Public Sub RemoveHashTableData(ByRef hashTbl As Hashtable, ByVal StrKet As String)
        Try
            If (hashTbl(StrKet) IsNot Nothing) Then
                hashTbl.Remove(StrKet)
            End If
        Catch ex As Exception
            If GalbeRio.ModMain.show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Module
