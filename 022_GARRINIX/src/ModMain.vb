Imports System.Collections.Generic
Imports Microsoft.Office.Tools.Ribbon
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.PowerPoint.PpFileDialogType
Imports Microsoft.Office.Interop.PowerPoint.PpUpdateOption
Imports Microsoft.Office.Interop.PowerPoint.PpSlideLayout
Module ModMain

    ''' <summary>
    ''' Declared WithEvents so that handlers declared with Handles on this field receive the
    ''' PowerPoint application's events.
    ''' </summary>
    Public WithEvents objApplication As PowerPoint.Application
    Public appVersion As Double
    Public Const MELRANEX_IDENTITY_PRO As String = "MELRANEX_IDENTITY_PROF"
    Public Const DVPRO_MESSAGEFROM As String = "ZENVAVAN_TO_POWERPOINT"
    ''' <summary>
    ''' When True, exceptions caught by the helpers below and by the IPC window procedure are shown
    ''' in a message box. When False, they are swallowed without notice.
    ''' </summary>
    Public show_error As Boolean = True
    ''' <summary>
    ''' Maps a checked-out presentation's full path to the string that arrived with it in the
    ''' message. Entries are added on checkout and save-as, and removed on check-in and undo
    ''' checkout.
    ''' </summary>
    Public ArrCheckOutDocument As New Hashtable
    Public ArrOpenDocument As New Hashtable

    ''' <summary>
    ''' Adds only when the key is absent, so a duplicate key keeps its first value. A Nothing key
    ''' makes Hashtable.Item throw, and that exception goes to the Catch.
    ''' </summary>
    Public Sub AddHashTableData(ByRef hashTbl As Hashtable, ByVal StrKet As String, ByVal strVal As String)
        Try


            If hashTbl.Item(StrKet) Is Nothing Then
                hashTbl.Add(StrKet, strVal)
            End If
        Catch ex As Exception
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Removing a key that is not present does nothing.
    ''' </summary>
    Public Sub RemoveHashTableData(ByRef hashTbl As Hashtable, ByVal StrKet As String)
        Try


            If Not hashTbl.Item(StrKet) Is Nothing Then
                hashTbl.Remove(StrKet)
            End If
        Catch ex As Exception
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

End Module
