Imports System.IO
Imports Xunit
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.Win32

' 009_ValreZa, the Firebird indexing service, run the way the system runs it: under mono-service.
Public Class ValreZaTests
    ''' <summary>
    ''' Read once from the install's registry key; the paths below are appended straight onto it
    ''' ("Tab/DVPro.FDB", "Docs", "Idx Data"), so it must end with a separator.
    ''' </summary>
    Private Shared ReadOnly DocsLocation As String = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"))

    ''' <summary>
    ''' Each call opens a new SYSDBA connection that the caller must dispose; the polling loop opens
    ''' one on every pass.
    ''' </summary>
    Private Shared Function Connect() As FbConnection
        Dim con As New FbConnection("Server=localhost;Database=" & DocsLocation & "Tab/DVPro.FDB;User=SYSDBA;Password=masterkey")
        con.Open()
        Return con
    End Function

    Private Shared Function Scalar(ByVal con As FbConnection, ByVal sql As String, ParamArray values() As Object) As Object
        Using cmd As New FbCommand(sql, con)
            For i As Integer = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Return cmd.ExecuteScalar()
        End Using
    End Function

    <Fact>
    Public Sub ServiceIndexesATextFileOfTheStore()
        ' The ticks make the term unique to this run, so the single hit checked at the end cannot
        ' come from an earlier run's index.
        Dim word As String = "zebracrossing" & DateTime.Now.Ticks
        Using con As FbConnection = Connect()
            ' Rows left by an earlier, interrupted run are removed first, so the inserts below do
            ' not fail on duplicate ids.
            Scalar(con, "delete from CONTAINER where FILEID in ('FL90000001', 'FL90000002')")
            Scalar(con, "delete from FOLDERSTRUCTURE where FOLDERID = 'FD90000001'")
            Scalar(con, "insert into FOLDERSTRUCTURE (FOLDERID, FOLDERHEADER, FOLDERNAME, OWNERID, FOLDERDELETEFLAG, INDEXFLG) values ('FD90000001', 'DR0001', @p0, 'UR0001', 'N', 'N')", "Index try")
            Scalar(con, "insert into CONTAINER (FILEID, FOLDERID, FILENAME, OWNERID, FILEDELETEFLAG, INDEXFLG) values ('FL90000001', 'FD90000001', 'note.txt', 'UR0001', 'N', 'N')")
            ' An imported TIFF (OCR_FLAG 0, no OCR asked) is indexed as well; it must not stay 'N'.
            Scalar(con, "insert into CONTAINER (FILEID, FOLDERID, FILENAME, OWNERID, FILEDELETEFLAG, INDEXFLG) values ('FL90000002', 'FD90000001', 'scan.tif', 'UR0001', 'N', 'N')")
            ' The part of GETPATH's result before the first ">" is the file's id path in the
            ' store. Backslashes become slashes so the file can be written under Mono.
            Dim idPath As String = CStr(Scalar(con, "select FPATH from GETPATH('FL90000001', 'Y')")).Split(">"c)(0)
            Dim file As String = Path.Combine(DocsLocation & "Docs", idPath.Replace("\", "/") & ".txt")
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            System.IO.File.WriteAllText(file, "minutes of the meeting about the " & word)
        End Using

        Dim exe As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../009_ValreZa/src/bin/Debug/ValreZa.exe"))
        ' A fresh lock file name on each run keeps this start apart from any other mono-service
        ' lock. MONO_IOMAP=all lets the service's Windows-style paths resolve.
        Dim psi As New ProcessStartInfo("mono-service", "--debug -l:" & Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".lock") & " """ & exe & """")
        psi.UseShellExecute = False
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        Dim service As Process = Process.Start(psi)
        Dim flag As String = ""
        Try
            Dim until As DateTime = DateTime.Now.AddSeconds(90)
            ' Polls every second for up to 90 s. Since 'N' sorts before 'Y', min(INDEXFLG) reads
            ' "Y" only once both rows are indexed, the TIFF as well as the text file.
            Do While DateTime.Now < until AndAlso flag <> "Y"
                Threading.Thread.Sleep(1000)
                Using con As FbConnection = Connect()
                    flag = CStr(Scalar(con, "select min(INDEXFLG) from CONTAINER where FILEID in ('FL90000001', 'FL90000002')"))
                End Using
            Loop
        Finally
            ' The service is ended before the rows are deleted, so it cannot touch them during
            ' cleanup. This runs even when polling timed out.
            If Not service.HasExited Then service.Kill()
            service.WaitForExit()
            Using con As FbConnection = Connect()
                Scalar(con, "delete from CONTAINER where FILEID in ('FL90000001', 'FL90000002')")
                Scalar(con, "delete from FOLDERSTRUCTURE where FOLDERID = 'FD90000001'")
            End Using
        End Try
        ' Checked only after cleanup, so a timeout still leaves no test rows behind.
        Assert.Equal("Y", flag)

        Using dir = Lucene.Net.Store.FSDirectory.Open(DocsLocation & "Idx Data")
            Using reader = Lucene.Net.Index.DirectoryReader.Open(dir)
                Dim searcher As New Lucene.Net.Search.IndexSearcher(reader)
                ' Exactly one hit, and it must be the text file and not the TIFF, since only the
                ' text file holds the word.
                Dim hits = searcher.Search(New Lucene.Net.Search.TermQuery(New Lucene.Net.Index.Term("TEXT", word)), 10)
                Assert.Equal(1, hits.TotalHits)
                Assert.Equal("FL90000001", searcher.Doc(hits.ScoreDocs(0).Doc).Get("FILEID"))
            End Using
        End Using
    End Sub
End Class
