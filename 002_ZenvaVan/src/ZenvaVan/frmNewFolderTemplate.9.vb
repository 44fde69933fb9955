' Checks whether an undeleted file or folder with a given name already exists under a parent
' folder. It compares names case-insensitively and returns the matching id from a single scalar
' query.
Imports System.Data.SqlClient
Imports GalbeRio
Imports DVPIPC_MS
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports Microsoft.Office.Interop
Imports AxMCDBXLib.AxMCDBX
Imports System.Drawing.Imaging.ImageFormat
Imports System.Windows.Forms
Imports System.ComponentModel
Imports GdPicture
Imports System.Runtime.InteropServices
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmNewFolderTemplate
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' FileOrFolder 0 searches files in Container by FOLDERid, and 1 searches folders in
    ''' FOLDERSTRUCTURE by FOLDERHEADER; any other value runs no query and returns Nothing.
    ''' </summary>
    Private Function CheckDuplicate(ByVal FileOrFolder As Int16, ByVal FileFolderName As String, ByVal HeaderId As String) As String

        Try
            If FileOrFolder = 0 Then
                ' Quotes are doubled before the name goes into the SQL literal, and both sides are
                ' upper-cased, so Bob's matches 'BOB''S' in any letter case.
                CheckDuplicate = objDB.cmdExecuteScalar("select FileId from Container where upper(Filename) ='" & _
                    UCase(Replace(FileFolderName, "'", "''")) & "' and FOLDERid ='" & _
                    Replace(HeaderId, "'", "''") & "' AND FILEDELETEFLAG='N'", False)
            ElseIf FileOrFolder = 1 Then
                CheckDuplicate = objDB.cmdExecuteScalar("select folderid from FOLDERSTRUCTURE where upper(FOLDERNAME) ='" & _
                        UCase(Replace(FileFolderName, "'", "''")) & "' and FOLDERHEADER ='" & _
                        Replace(HeaderId, "'", "''") & "' AND FOLDERDELETEFLAG='N'", False)

            End If


        Catch ex As Exception
            ' After an error the exception is logged and passed on to the caller.
            WriteLog(ex.ToString)
            ' The log entry is always written, but the message box appears only while show_error
            ' is set.
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
            Throw

        End Try


    End Function


End Class
End Namespace
