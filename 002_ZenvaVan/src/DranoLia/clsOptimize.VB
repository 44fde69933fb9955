Imports System.IO
Imports System.Configuration.Install
Imports FirebirdSql.Data.Services
Imports DevExpress.XtraEditors
Namespace DranoLia
Public Class clsOptimize
#Region "Variable declarations"
    Dim blnOpt As Boolean
    Public dlgOpt As DevExpress.Utils.WaitDialogForm
#End Region

#Region "Functions"
    Public Sub New()

    End Sub
    Public Sub New(ByVal opt As Boolean)
        blnOpt = opt
    End Sub

    Public Function Optimize(Optional ByVal blnMode As Boolean = False) As Boolean
        Try
            blnBackupRestoreRunning = True
            If blnOpt = True Then
                dlgOpt = New DevExpress.Utils.WaitDialogForm("", "Optimization is in progress." & vbNewLine & "Please wait...", New Size(250, 75))
            End If
            RestoreOptimization_StopService()
            Try
            Catch ex As Exception
            End Try

            Call OpenConnection()

            Try
                If blnMode = False Then
                    BackUpDB()
                    RestoreOptimization_StopService()
                    Call Restore()
                    Return True
                End If
            Catch ex As Exception
                WriteLog(ex.ToString)

                Throw ex
            End Try
        Catch ex As Exception
            WriteLog(ex.ToString)

            If Show_Error Then MessageBox.Show(ex.ToString)
            Return False
        Finally
            RestoreOptimization_StartService()
            blnBackupRestoreRunning = False
            If blnOpt = True Then dlgOpt.Close()
        End Try
    End Function
    Private Sub OptimizeFolder(ByVal Path As String)
        Dim objDir As DirectoryInfo
        Dim dirs() As String
        Try


            Dim objFile As FileInfo
            Dim files() As String
            Dim strFileID As String
            Dim cnt As Short

            Dim strFolder As String
            Dim strFile As String
            files = Directory.GetFiles(Path)

            For Each strFile In files

                objFile = New FileInfo(strFile)
                strFileID = strFile.Substring(strFile.LastIndexOf("\") + 1)
                If InStr(strFileID, ".", CompareMethod.Text) > 0 Then

                    strFileID = strFileID.Substring(0, strFileID.LastIndexOf("."))
                End If

                If strFileID.Length = 10 Then
                    cnt = objDB.cmdExecuteScalar("select count(*) from container where fileid='" & Replace(strFileID, "'", "''") & "'", False)
                    If cnt = 0 Then
                        File.SetAttributes(strFile, FileAttributes.Normal)
                        Application.DoEvents()
                        Try
                            File.Delete(strFile)
                        Catch ex As Exception
                        End Try
                    End If
                ElseIf strFileID.Length = 15 Then
                    cnt = objDB.cmdExecuteScalar("select count(*) from fileversion where fileid='" & Replace(strFileID, "'", "''") & "'", False)
                    If cnt = 0 Then
                        File.SetAttributes(strFile, FileAttributes.Normal)
                        Application.DoEvents()
                        Try
                            File.Delete(strFile)
                        Catch ex As Exception
                        End Try
                    End If
                Else
                    Try
                        File.Delete(strFile)
                    Catch ex As Exception
                    End Try
                End If
            Next
            dirs = Directory.GetDirectories(Path)
            For Each strFolder In dirs
                objDir = New DirectoryInfo(strFolder)

                Dim strSubFiles() As String = Directory.GetFiles(strFolder)
                Dim strSubDirs() As String = Directory.GetDirectories(strFolder)
                If strSubFiles.Length = 0 And strSubDirs.Length = 0 Then
                    objDir.Delete()
                Else
                    OptimizeFolder(strFolder)
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)

            Throw ex
        End Try
    End Sub
    Private Sub OptimizeEmptyFolder(ByVal Path As String)

        Dim objDir As DirectoryInfo
        Dim dirs() As String

        Try

            dirs = Directory.GetDirectories(Path)

            For Each strFolder As String In dirs
                objDir = New DirectoryInfo(strFolder)
                Dim strSubFiles() As String = Directory.GetFiles(strFolder)
                Dim strSubDirs() As String = Directory.GetDirectories(strFolder)
                If strSubFiles.Length = 0 And strSubDirs.Length = 0 Then
                    objDir.Delete()
                Else
                    OptimizeFolder(strFolder)
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)

            Throw ex
        End Try

    End Sub
    Private Function CheckOpen(ByVal path As String) As Boolean
        Dim B As Integer
        Try
            B = FreeFile()
            FileOpen(FreeFile(), path, OpenMode.Random, OpenAccess.Read, OpenShare.LockRead)
            FileClose(B)
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)

            Return False
        End Try
    End Function

    Private Sub BackUpDB()
        Dim bak As New FbStreamingBackup
        Try

            Directory.CreateDirectory(Path.GetTempPath() & "Melranex")
            bak.ConnectionString = connectionString
            bak.Options = FbBackupFlags.IgnoreLimbo
            ' The backup streams through this process, which writes DVPro.gbk: the temp folder need
            ' not be writable for the database server, whoever made it.
            Using gbk As New FileStream((Path.GetTempPath() & "Melranex\DVPro.gbk").Replace("\", Path.DirectorySeparatorChar), FileMode.Create)
                bak.OutputStream = gbk
                bak.Execute()
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)

            Throw ex
        End Try
    End Sub
    Private Sub Restore()
        Try
            CreateSafePoint()
            RestoreDB()
            DeleteSafePoint()
        Catch ex As Exception
            WriteLog(ex.ToString)

            If TypeOf ex Is IOException Then
                If blnOpt = True Then
                    dlgOpt.Close()
                End If
                XtraMessageBox.Show(objMain, Message("OP1"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Throw ex
            Else
                RestoreSafePoint()
                Throw ex
            End If
        End Try
    End Sub
    Private Sub RestoreDB()
        Try
            Directory.CreateDirectory(Path.GetDirectoryName(strDocsLocation) & "\Tab")

            Dim bakRes As New FbStreamingRestore
            bakRes.Options = FbRestoreFlags.Create Or FbRestoreFlags.Replace
            bakRes.PageSize = 4096
            bakRes.Verbose = True
            bakRes.ConnectionString = connectionString

            Using gbk As New FileStream((Path.GetTempPath() & "Melranex\DVPro.gbk").Replace("\", Path.DirectorySeparatorChar), FileMode.Open, FileAccess.Read)
                bakRes.InputStream = gbk
                bakRes.Execute()
            End Using
        Catch ex As Exception
            WriteLog(ex.ToString)

            Throw ex
        End Try
    End Sub
    Public Sub CloseConnection()
        Try
            If objDB.fbcon.State = ConnectionState.Open Then objDB.fbcon.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)

            Throw ex
        End Try
    End Sub
    Public Sub OpenConnection()
        Try
            If objDB.fbcon.State = ConnectionState.Closed Then objDB.fbcon.Open()
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

    Private Sub CreateSafePoint()
        Try

            If Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Tab1") Then
                Directory.Delete(Path.GetDirectoryName(strDocsLocation) & "\Tab1", True)
            End If

            If Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Tab") Then
                Directory.Move(Path.GetDirectoryName(strDocsLocation) & "\Tab", Path.GetDirectoryName(strDocsLocation) & "\Tab1")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            Throw ex
        End Try
    End Sub
    Private Sub RestoreSafePoint()
        Try
            If Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Tab") And Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Tab1") Then
                Directory.Delete(Path.GetDirectoryName(strDocsLocation) & "\Tab", True)
            End If
            If Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Tab1") Then
                Directory.Move(Path.GetDirectoryName(strDocsLocation) & "\Tab1", Path.GetDirectoryName(strDocsLocation) & "\Tab")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            Throw ex
        End Try
    End Sub
    Private Sub DeleteSafePoint()
        Try
            If Directory.Exists(Path.GetDirectoryName(strDocsLocation) & "\Tab1") Then
                Directory.Delete(Path.GetDirectoryName(strDocsLocation) & "\Tab1", True)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)

            Throw ex
        End Try
    End Sub
#End Region
End Class
End Namespace
