' Runs as a Windows service that keeps a Lucene full-text index in step with a Firebird document
' store, and runs OCR on scanned PDF and TIFF files through EZTwain. OnStart reads locations and
' the database password from the registry, then starts initilizeThread, which checks the OCR
' registration state and starts a 30-second timer. On each tick, when the machine looks idle and
' no pass is running, StartInexing works through batches of up to 25 rows: the OCR queue, folders,
' files, file versions and the Index_Delete table. Each row is resolved by GetPath, and
' CreateIndexing removes its Lucene document and, where needed, re-adds it through
' addOfficeDocument, which reads the current row through the shared dsData and j fields. Without
' registration, OCR stops at 100 pages, counted in OCR_PageCount and kept encrypted in the
' registry.
Imports System.IO
Imports Lucene.Net.Index
Imports Lucene.Net.Store
Imports Lucene.Net.Analysis
Imports Lucene.Net.Documents
Imports Lucene.Net.Search
Imports System.Configuration
Imports System.ServiceProcess
Imports System.Text
Imports Microsoft.Win32
Imports Index_Filter
Imports System.Runtime.InteropServices
Imports DBOperation
Imports Lucene.Net.Analysis.Standard
Imports System.Security.Cryptography
Imports System.Management
Imports System.Windows.Forms
Imports FirebirdSql.Data.FirebirdClient

Public Class ValreZa
    Inherits System.ServiceProcess.ServiceBase

    ' Required by the Component Designer
    Private components As System.ComponentModel.IContainer
    Public strVersionNote As String
    Public intAction As Short
    ''' <summary>
    ''' The batch StartInexing is working on. addOfficeDocument and the pass catch blocks read
    ''' dsData.Tables(0).Rows(j) from it, so it must hold the row being indexed when CreateIndexing
    ''' is called with blnAddDoc True.
    ''' </summary>
    Private dsData As DataSet
    ''' <summary>
    ''' Row index of whichever StartInexing loop is running. Being a field, it still points at the
    ''' failing row when a pass's catch block runs, and addOfficeDocument uses it to pick the row.
    ''' </summary>
    Dim j As Integer
    ''' <summary>
    ''' Set anew on each CreateIndexing call and closed by the end of that call (by CreateIndexing
    ''' or addOfficeDocument). Only one IndexWriter is open at a time.
    ''' </summary>
    Dim writer As IndexWriter
    Private myobj As New Parser
    ''' <summary>
    ''' Extension of the current file, including the dot (e.g. ".pdf"), or "" when the name has
    ''' none. It is set by StartInexing before CreateIndexing, and OCR_File and addOfficeDocument
    ''' append it to the extension-less path they receive.
    ''' </summary>
    Dim strExt As String
    ''' <summary>
    ''' True only during the file-version pass; addOfficeDocument turns it into the VERSIONFILE
    ''' field "1" instead of "0".
    ''' </summary>
    Dim blnFileVersion As Boolean
    Dim currentSearch As New Lucene.Net.Search.BooleanQuery
    ''' <summary>
    ''' Folder of the Lucene index, the "Idx Data" folder under DocsLocation; set in OnStart.
    ''' </summary>
    Dim strIdxPath As String
    Dim VarExt(4) As String
    ''' <summary>
    ''' Root the stored relative paths are joined to when files are opened, i.e. DocsLocation &amp;
    ''' "Docs\".
    ''' </summary>
    Dim strPhysicalLoc As String
    Dim strMode As String
    ''' <summary>
    ''' Re-entry guard. The timer fires every 30 s whatever the state of the last pass, so a tick
    ''' that finds this True does nothing.
    ''' </summary>
    Dim blnIndexingIsRunning As Boolean
    ''' <summary>
    ''' True only during the folder pass; addOfficeDocument then writes an empty VERSIONNOTE and
    ''' does not read that column from the row.
    ''' </summary>
    Dim blnIndexFolder As Boolean
    Dim strServerName As String = System.Net.Dns.GetHostName()
    Dim connectionString As String
    Public objDB As clsDBOperation
    ''' <summary>
    ''' Created by initilizeThread; OnStop stops and disposes it. If initilizeThread has not run
    ''' yet, OnStop's call fails and is swallowed by its empty catch.
    ''' </summary>
    Dim timerIndex As Threading.Timer
    Public arrParam, arrValue As ArrayList
    Public dbPwd As String
    ''' <summary>
    ''' Decrypted in OnStart and handed to EZTwain.OCR_SetEngineKey before each OCR run.
    ''' </summary>
    Private OCR_key As String
    Dim cpuID As String
    Dim iniThread As System.Threading.Thread
    ''' <summary>
    ''' Result of IsRegister. When False, every OCR'd page adds one to OCR_PageCount, and OCR is
    ''' only allowed while that count is below 100.
    ''' </summary>
    Private OCR_Register As Boolean
    ''' <summary>
    ''' Pages OCR'd while unregistered. It is loaded from the encrypted "Opcnt" registry value by
    ''' IsRegister, forced to 100 when the trial is over, and saved after each OCR row and in
    ''' OnStop.
    ''' </summary>
    Private OCR_PageCount As Short
    Private strDocsLocation As String
    ''' <summary>
    ''' Win32 call used by OptimizeMemory; with -1 for both sizes Windows trims as many pages as it
    ''' can from the process working set.
    ''' </summary>
    <DllImportAttribute("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
Private Shared Function SetProcessWorkingSetSize(procHandle As IntPtr, min As Integer, max As Integer) As Boolean
    End Function

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


    ' The main entry point for the process
    <MTAThread()> _
    Shared Sub Main()
        ' Standard service entry: ServiceBase.Run blocks and dispatches OnStart/OnStop to the
        ' single ValreZa instance.
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase

        ServicesToRun = New System.ServiceProcess.ServiceBase() {New ValreZa()}
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub
    ' Clean up any resources we are using
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region " Component Designer generated code "

    ' NOTE: The following procedure is required by the Component Designer
    ' It can be modified using the Component Designer.  Do not modify it
    ' using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
        Me.ServiceName = "MelranexOCRPro"
    End Sub

#End Region

    ''' <summary>
    ''' Any exception here is only logged, and then initilizeThread is never started, so no timer is
    ''' created and no indexing happens until the service is restarted.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        Try
            strDocsLocation = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation")
            ' DocsLocation is concatenated without a separator, so the registry value must end
            ' with a backslash for these paths and the database path below to be valid.
            strPhysicalLoc = strDocsLocation & "Docs\"
            strIdxPath = strDocsLocation & "Idx Data"
            ' Decrypt returns Nothing instead of throwing when it fails, so a bad key leaves
            ' OCR_key Nothing rather than stopping startup.
            OCR_key = Decrypt("<ENCRYPTED_OCR_ENGINE_KEY>", "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
            ' Seeds an encrypted default password the first time the service runs, so the Decrypt
            ' below always has a value to read.
            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBpwd") Is Nothing Then Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DBpwd", "<ENCRYPTED_DEFAULT_DB_PASSWORD>")

            ' DBpwd is written by the client's parts (002, 016), so it is read with their key.
            dbPwd = Decrypt(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBpwd"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV16_PLACEHOLDER", 192)


            ' Connects as SYSDBA to the database file under DocsLocation on this machine, using
            ' the host name from Dns.GetHostName as the server.
            connectionString = "Server=" & strServerName & ";Database=" & strDocsLocation & "Tab\DVPro.fdb" & ";User=SYSDBA" & _
                ";Password=" & dbPwd

            objDB = New clsDBOperation(connectionString)


            ' EZTwain is set up once per process here. It logs to the service's startup folder,
            ' and error messages are suppressed because a service has no desktop to show them on.
            EZTwain.SetAppTitle("Melranex")
            EZTwain.SetApplicationKey(0)
            EZTwain.SetLogFolder(Application.StartupPath)
            EZTwain.LogFile(1)
            EZTwain.SuppressErrorMessages(True)
            ' OCR engine 1 is selected only when OCR support and that engine are both present;
            ' otherwise later OCR calls run without a selected engine.
            Dim Check As Boolean = EZTwain.OCR_IsAvailable()
            If (Check) Then
                Dim retval As Boolean = EZTwain.OCR_IsEngineAvailable(1)
                If retval Then EZTwain.OCR_SelectEngine(1)
            End If


            ' Runs the WMI query and the registration check off the service-control thread, so
            ' OnStart returns without waiting for them.
            iniThread = New Threading.Thread(AddressOf initilizeThread)
            iniThread.Start()


        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' The Finally runs even when the timer was never created, so the page count is saved and the
    ''' database is closed in every case.
    ''' </summary>
    Protected Overrides Sub OnStop()
        Try

            timerIndex.Change(Threading.Timeout.Infinite, Threading.Timeout.Infinite)
            timerIndex.Dispose()


        Catch ex As Exception

        Finally
            ' Saves the in-memory trial page count so the next start picks it up through
            ' IsRegister.
            If OCR_Register = False Then
                Dim strPageCount As String = Encrypt(OCR_PageCount.ToString(), "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", strPageCount)
            End If

            Try

                objDB.closeConnection()
                objDB.Dispose()

            Catch ex As Exception

            End Try

        End Try

    End Sub

    ''' <summary>
    ''' Order matters: OCR_Register and OCR_PageCount must be set before the first timer tick,
    ''' because StartInexing reads both. A due time of 0 fires the first tick at once, then every
    ''' 30000 ms.
    ''' </summary>
    Sub initilizeThread()
        Try
            ' WMI is not to be had on every machine (Mono has none); the OCR check below does not use the id.
            Try
                cpuID = GetCpuid()
            Catch ex As Exception
            End Try
            OCR_Register = IsRegister()
            timerIndex = New Threading.Timer(AddressOf tmrIndex_TimerCallBack, Nothing, 0, 30000)
        Catch ex As Exception
            WriteLog(ex.ToString)
            ' The rethrow happens on this worker thread, not inside OnStart, so OnStart's catch
            ' never sees it.
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Timer callback; it runs on a thread-pool thread, so nothing stops ticks from overlapping
    ''' except the blnIndexingIsRunning check.
    ''' </summary>
    Private Sub tmrIndex_TimerCallBack(ByVal state As Object)
        Try
            Dim pProcesses() As Process
            pProcesses = Process.GetProcessesByName("Idle")
            ' WorkingSet is in bytes, so this reads the Idle process working set in KB. A pass
            ' starts only below 30 KB; for example, 24576 bytes is 24 KB and passes the check.
            ' Where there is no Idle process (not Windows), the machine counts as idle.
            If pProcesses.Length = 0 OrElse pProcesses(0).WorkingSet / 1024 < 30 Then
                ' The connection is opened for each pass and closed at the end of StartInexing.
                If blnIndexingIsRunning = False Then
                    objDB.OpenConnection()
                    StartInexing()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Makes up to seven WMI attempts (i from 0 to 6) and returns the ProcessorId of the first
    ''' processor on the first attempt that does not throw. If no processor instances are found,
    ''' that attempt returns "".
    ''' </summary>
    Friend Function GetCpuid()
        Try
            Dim isCpuId As Short = 6
            Dim i As Short
            For i = 0 To isCpuId
                Try
                    Dim retVal As String = String.Empty
                    Dim mc As New ManagementClass("Win32_Processor")
                    Dim moc As ManagementObjectCollection = mc.GetInstances()
                    For Each mo As ManagementObject In moc
                        If retVal = String.Empty Then
                            retVal = mo.Properties("ProcessorId").Value.ToString()
                        End If
                    Next
                    Return retVal
                Catch ex As Exception

                End Try
            Next
            ' Reached only if all seven attempts threw. The For loop then leaves i at 7, which is
            ' ≥ 6, so the error is logged and thrown.
            If i >= isCpuId Then
                WriteLog("Windows Management Instrumentation service is either not running or is not responding. This operating system service is required by Melranex andit needs to be running properly before startup can proceed. Please start this service and try again. Startup will now be terminated.")
                Throw New Exception("no. of CPU trail completed")
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Maps the decrypted OFLAG registry value to the registration state. "THREE" with a
    ''' decryptable OCRKey value returns True. "TWO", any other value or an exception returns False
    ''' and sets the page count to 100, which ends the trial. "ONE", or "THREE" without a key,
    ''' returns False and reads the stored page count.
    ''' </summary>
    Public Function IsRegister() As Boolean
        Try
            Dim strval As String = Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG")
            strval = Decrypt(strval, "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)

            Select Case strval
                Case "ONE"
                    ' Sets the return value without returning, so control drops to the page-count
                    ' read after the Select.
                    IsRegister = False
                Case "TWO"
                    OCR_PageCount = 100
                    WriteLog("OCR trial period is completed")
                    Return False
                Case "THREE"
                    Dim strval1 As String = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRKey")
                    strval1 = Decrypt(strval1, "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                    ' Decrypt returns Nothing on any failure, so a missing or unreadable OCRKey
                    ' fails this test.
                    If Not strval1 Is Nothing Then
                        Return True
                    Else
                        IsRegister = False
                    End If
                Case Else
                    OCR_PageCount = 100
                    Return False
            End Select
            ' Reached only for "ONE", or "THREE" without a key. A missing or unparsable Opcnt
            ' throws and ends up in the catch, which sets the count to 100.
            OCR_PageCount = CShort(Decrypt(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Opcnt").ToString(), "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192))
        Catch ex As Exception
            WriteLog(ex.ToString())
            OCR_PageCount = 100
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rijndael in CBC mode. The key comes from PasswordDeriveBytes over the pass phrase and ASCII
    ''' salt with the given hash and iteration count, so keySize 192 gives 192 / 8 = 24 key bytes.
    ''' The ASCII initVector must be 16 bytes, the default Rijndael block size. Input is Base64; on
    ''' any error the failure is logged and Nothing is returned.
    ''' </summary>
    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String


        Try
            Dim initVectorBytes As Byte()
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

            Dim cipherTextBytes As Byte()
            cipherTextBytes = Convert.FromBase64String(cipherText)

            Dim password As PasswordDeriveBytes
            password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As RijndaelManaged
            symmetricKey = New RijndaelManaged()

            symmetricKey.Mode = CipherMode.CBC

            Dim decryptor As ICryptoTransform
            decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            Dim memoryStream As MemoryStream
            memoryStream = New MemoryStream(cipherTextBytes)

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

            Dim plainTextBytes As Byte()
            ' ReDim takes an upper bound, so this buffer holds cipherTextBytes.Length + 1 bytes.
            ' CBC padding means the plaintext is never longer than the ciphertext, so one Read is
            ' enough.
            ReDim plainTextBytes(cipherTextBytes.Length)

            Dim decryptedByteCount As Integer
            decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

            memoryStream.Close()
            cryptoStream.Close()

            Dim plainText As String
            ' Only the decryptedByteCount bytes actually produced are decoded; the padding slack
            ' at the end of the buffer is ignored.
            plainText = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

            Return plainText
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Mirror of Decrypt with the same key derivation and mode. It returns Base64 ciphertext, or
    ''' Nothing after logging if something fails. Decrypt only reads these values back when called
    ''' with the same pass phrase, salt, hash, iterations, IV and key size.
    ''' </summary>
    Public Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

        Try
            Dim initVectorBytes As Byte()
            initVectorBytes = Encoding.ASCII.GetBytes(initVector)

            Dim saltValueBytes As Byte()
            saltValueBytes = Encoding.ASCII.GetBytes(saltValue)

            Dim plainTextBytes As Byte()
            plainTextBytes = Encoding.UTF8.GetBytes(plainText)

            Dim password As PasswordDeriveBytes
            password = New PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations)

            Dim keyBytes As Byte()
            keyBytes = password.GetBytes(keySize / 8)

            Dim symmetricKey As RijndaelManaged
            symmetricKey = New RijndaelManaged()

            symmetricKey.Mode = CipherMode.CBC

            Dim encryptor As ICryptoTransform
            encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

            Dim memoryStream As MemoryStream
            memoryStream = New MemoryStream()

            Dim cryptoStream As CryptoStream
            cryptoStream = New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)

            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
            ' FlushFinalBlock writes the padded last block; without it, ToArray below would lack
            ' the final block.
            cryptoStream.FlushFinalBlock()

            Dim cipherTextBytes As Byte()
            cipherTextBytes = memoryStream.ToArray()

            memoryStream.Close()
            cryptoStream.Close()

            Dim cipherText As String
            cipherText = Convert.ToBase64String(cipherTextBytes)

            Return cipherText
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' One indexing run. It takes the OCR queue, then folders, files, file versions and queued
    ''' deletions, each limited to 25 rows, and optimizes the index if anything was pending at the
    ''' start. For most errors, each pass marks the failing row as done so it is not retried. A
    ''' Lucene "Lock obtain timed out" or "read past EOF" error is rethrown to abort the whole run.
    ''' </summary>
    Private Sub StartInexing()
        blnIndexingIsRunning = True
        Try
            Dim intBlockCounter, intItemLength As Integer
            ' Batch size for every pass. Rows beyond the first 25 are picked up on later ticks, 30
            ' s apart.
            intItemLength = 25

            'Optimized Query
            intBlockCounter = objDB.cmdExecuteScalar("Select count(*) from FOLDERSTRUCTURE  WHERE FOLDERHEADER NOT LIKE 'DR%' AND FOLDERDELETEFLAG='N' AND (INDEXFLG ='N' or INDEXFLG IS NULL)", False)
            intBlockCounter = intBlockCounter + objDB.cmdExecuteScalar("select count(*) from container where FILEDELETEFLAG='N' AND (INDEXFLG='N' or INDEXFLG IS NULL)", False)
            intBlockCounter = intBlockCounter + objDB.cmdExecuteScalar("select count(*) from fileversion where INDEXFLG ='N' or INDEXFLG IS NULL", False)
            'for index update on rename
            intBlockCounter = intBlockCounter + objDB.cmdExecuteScalar("Select count(*) from Index_Delete", False)

            ' AndAlso binds tighter than OrElse, so this reads: registered, or (unregistered and
            ' fewer than 100 pages used). For example, 99 pages runs the OCR pass and 100 calls
            ' OCR_TrialCompleted instead.
            If OCR_Register = True OrElse OCR_Register = False AndAlso OCR_PageCount < 100 Then
                Try
                    ' OCR_FLAG=1 marks files waiting for OCR. Every branch below sets it to 2, so
                    ' no row is picked up twice, whether or not OCR succeeded.
                    dsData = objDB.cmdDataset("Select First " & intItemLength & " * from container where OCR_FLAG=" & 1)
                    For j = 0 To dsData.Tables(0).Rows.Count - 1
                        If Not dsData.Tables(0).Rows(j).Item("Fileid") Is System.DBNull.Value Then
                            ' GetPath returns "path>name". arrDP(0) is the stored path without
                            ' extension, or "False" when GetPath failed, and arrDP(1) is the name
                            ' the extension is taken from. For example, "A\0000000123>report.pdf"
                            ' gives strExt ".pdf".
                            Dim arrDP() As String = GetPath(dsData.Tables(0).Rows(j).Item("Fileid")).ToString.Split(New Char() {">"c})
                            If InStr(arrDP(1).ToString(), ".") Then
                                strExt = Path.GetExtension(arrDP(1))
                            Else
                                strExt = ""
                            End If
                            If strExt.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                                If arrDP(0).ToString <> "False" Then
                                    ' INDEXFLG is reset to 'N' before OCR so that the file pass
                                    ' re-indexes this PDF, with its new text layer, on this or a
                                    ' later run.
                                    Call objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=2,INDEXFLG='N' where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                                    OCR_File(arrDP(0).ToString)
                                Else
                                    Call objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=2 where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                                End If
                            ElseIf strExt.EndsWith(".tif", StringComparison.OrdinalIgnoreCase) OrElse strExt.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase) Then
                                ' Only TIFFs are indexed directly here: CreateIndexing →
                                ' addOfficeDocument OCRs each page and stores the text, then the
                                ' row is marked both indexed and OCR'd.
                                blnIndexFolder = False
                                blnFileVersion = False
                                If arrDP(0).ToString <> "False" Then
                                    CreateIndexing(arrDP(0).ToString & strExt, True)
                                    Call objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y',OCR_FLAG =2 where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                                Else
                                    Call objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y',OCR_FLAG =2 where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                                End If
                            End If
                        End If

                        ' Saves the running page count after each row, so pages already OCR'd
                        ' still count if the service stops abruptly.
                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", Encrypt(OCR_PageCount, "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192))
                    Next
                Catch ex As Exception
                    WriteLog(ex.ToString)
                    If ex.Message = "Lock obtain timed out" OrElse ex.Message = "read past EOF" Then
                        Throw ex
                    Else
                        ' Uses the row index j left by the loop, so the row that failed is taken
                        ' out of the queue rather than the whole batch.
                        Call objDB.cmdExecuteNonQuery("Update container set OCR_FLAG=2 where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                    End If
                Finally
                    dsData.Dispose()

                End Try

                ' Called after each pass; its work is done inside clsDBOperation.
                objDB.MemoryRefresh()
            Else
                OCR_TrialCompleted()
            End If
            'Folder Indexing 
            Try
                ' Folder columns are aliased to the container names (FILEID, OWNERID, FILENAME,
                ' FILEDELETEFLAG) so that addOfficeDocument can read a folder row the same way it
                ' reads a file row.
                dsData = objDB.cmdDataset("SELECT First " & intItemLength & " FOLDERID AS FILEID,OWNERID,FOLDERNAME AS FILENAME,FOLDERDESC AS FILEDESC, FOLDERCREATEDATE AS FILECREATEDDATE,FOLDERMODIFIEDDATE AS FILEMODIFIEDDATE, " & _
                    " FOLDERDELETEFLAG AS FILEDELETEFLAG, FOLDERACCESSEDDATE AS FILEACCESSEDDATE,CHECKOUTBY FROM FOLDERSTRUCTURE WHERE  INDEXFLG='N'")


                For j = 0 To dsData.Tables(0).Rows.Count - 1
                    blnIndexFolder = True
                    blnFileVersion = False

                    If Not IsDBNull(dsData.Tables(0).Rows(j).Item("Fileid")) Then
                        Dim arrDP() As String = GetPath(dsData.Tables(0).Rows(j).Item("Fileid")).ToString.Split(New Char() {">"c})
                        If InStr(arrDP(1).ToString(), ".") Then
                            strExt = Path.GetExtension(arrDP(1))
                        Else
                            strExt = ""
                        End If

                        If arrDP(0).ToString <> "False" Then
                            ' A deleted folder only has its Lucene document removed (blnAddDoc
                            ' False) and is then marked indexed.
                            If dsData.Tables(0).Rows(j).Item("FILEDELETEFLAG") = "Y" Then
                                CreateIndexing(arrDP(0).ToString & strExt, False)
                                Call objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set INDEXFLG='Y' where FOLDERID ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                            Else
                                ' Names ending .tif/.tiff get no indexing and no flag update in
                                ' this pass, so they keep INDEXFLG='N'.
                                If strExt.EndsWith(".tif", StringComparison.OrdinalIgnoreCase) OrElse strExt.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase) Then
                                Else
                                    CreateIndexing(arrDP(0).ToString & strExt, True)
                                    Call objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set INDEXFLG='Y' where FOLDERID ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                                End If
                            End If
                        Else
                            ' GetPath found no path ("False"), so the row is marked indexed
                            ' without touching Lucene, which keeps it from coming back on every
                            ' run.
                            Call objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set INDEXFLG='Y' where FOLDERID ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                        End If
                    End If
                Next
            Catch ex As Exception
                WriteLog(ex.ToString)
                If ex.Message = "Lock obtain timed out" OrElse ex.Message = "read past EOF" Then
                    Throw ex
                Else
                    Call objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set INDEXFLG='Y' where FOLDERID ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                End If
            Finally
                dsData.Dispose()
            End Try
            objDB.MemoryRefresh()
            '-----File Indexing-----
            Try
                ' Shortcut (.lnk) files are never selected, so they keep INDEXFLG='N'.
                dsData = objDB.cmdDataset("select First " & intItemLength & " * from container where INDEXFLG='N' and FILENAME NOT LIKE '%.lnk'")
                For j = 0 To dsData.Tables(0).Rows.Count - 1
                    blnIndexFolder = False
                    blnFileVersion = False
                    If Not IsDBNull(dsData.Tables(0).Rows(j).Item("Fileid")) Then
                        Dim arrDP() As String = GetPath(dsData.Tables(0).Rows(j).Item("Fileid")).ToString.Split(New Char() {">"c})
                        If InStr(arrDP(1).ToString(), ".") Then
                            strExt = Path.GetExtension(arrDP(1))
                        Else
                            strExt = ""
                        End If
                        If arrDP(0).ToString <> "False" Then
                            ' Deleted files are removed from the index only; the row is still
                            ' marked 'Y' so the removal is not repeated.
                            If dsData.Tables(0).Rows(j).Item("FILEDELETEFLAG") = "Y" Then
                                CreateIndexing(arrDP(0).ToString & strExt, False)
                                Call objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y' where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                            Else
                                ' TIFF rows flagged for OCR are skipped here while OCR is allowed and
                                ' keep INDEXFLG='N'. The OCR pass indexes them and sets INDEXFLG='Y'.
                                If (strExt.EndsWith(".tif", StringComparison.OrdinalIgnoreCase) OrElse strExt.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase)) AndAlso dsData.Tables(0).Rows(j).Item("OCR_FLAG").ToString = "1" AndAlso (OCR_Register = True OrElse OCR_PageCount < 100) Then
                                Else
                                    CreateIndexing(arrDP(0).ToString & strExt, True)
                                    Call objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y' where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                                End If
                            End If
                        Else
                            Call objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y' where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                        End If
                    End If
                Next
            Catch ex As Exception
                WriteLog(ex.ToString)
                If ex.Message = "Lock obtain timed out" OrElse ex.Message = "read past EOF" Then
                    Throw ex
                Else
                    Call objDB.cmdExecuteNonQuery("Update container set INDEXFLG='Y' where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                End If
            Finally
                dsData.Dispose()
            End Try

            '----- File Version Indexing-----
            Try
                ' A version is tied to its file by the first 10 characters of fileversion.fileid
                ' (substrlen(..., 1, 10)), and its owner comes from fileversion.userid, aliased to
                ' OWNERID as addOfficeDocument expects.
                dsData = objDB.cmdDataset("Select first " & intItemLength & " fileversion.fileid,Container.filename,fileversion.userid as OWNERID, fileversion.filesize,fileversion.versionnote,fileversion.FileCreateDate AS FILECREATEDDATE " & _
                                " from fileversion,CONTAINER " & _
                                " where container.Fileid = substrlen(fileversion.fileid,1,10) and fileversion.indexflg ='N' and Container.filename not like '%.lnk'")
                For j = 0 To dsData.Tables(0).Rows.Count - 1
                    blnIndexFolder = False
                    blnFileVersion = True
                    If Not IsDBNull(dsData.Tables(0).Rows(j).Item("Fileid")) Then
                        ' The path is looked up with the 10-character parent file id, because a
                        ' version has no entry of its own in GetPath.
                        Dim arrFV() As String = GetPath(dsData.Tables(0).Rows(j).Item("Fileid").ToString.Substring(0, 10)).ToString.Split(New Char() {">"c})
                        If InStr(arrFV(1).ToString(), ".") Then
                            ' Takes the text from the last dot on; for example, "plan.v2.docx"
                            ' gives ".docx", the same result as Path.GetExtension.
                            strExt = arrFV(1).ToString.Substring(arrFV(1).LastIndexOf("."))
                        Else : strExt = ""
                        End If


                        If arrFV(0).ToString <> "False" Then

                            ' Keeps the parent file's folder and uses the version's own fileid as
                            ' the file name. For example, "A\0000000123" with version id V becomes
                            ' "A\V", which is then indexed with the parent's extension.
                            arrFV(0) = arrFV(0).ToString.Substring(0, arrFV(0).LastIndexOf("\")) & "\" & dsData.Tables(0).Rows(j).Item("FILEID")
                            CreateIndexing(arrFV(0).ToString & strExt, True)
                        End If
                        ' Runs whether or not a path was found, so a version with no resolvable
                        ' parent is marked indexed and skipped from then on.
                        Call objDB.cmdExecuteNonQuery("Update fileversion set INDEXFLG='Y' where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                    End If
                Next
            Catch ex As Exception
                WriteLog(ex.ToString)
                If ex.Message = "Lock obtain timed out" OrElse ex.Message = "read past EOF" Then
                    Throw ex
                Else
                    Call objDB.cmdExecuteNonQuery("Update fileversion set INDEXFLG='Y' where fileid ='" & dsData.Tables(0).Rows(j).Item("FileID").ToString.Replace("'", "''") & "'", Nothing, Nothing)
                End If
            Finally
                dsData.Dispose()
            End Try
            '----- Index_Delete Table-----
            Try
                ' Each Index_Delete row holds a path in column 0 (idPATH). Its Lucene document is
                ' removed by file id and the queue row is deleted, whether or not removing the
                ' document succeeded.
                dsData = objDB.cmdDataset("Select first " & intItemLength & " * from index_Delete")
                For j = 0 To dsData.Tables(0).Rows.Count - 1

                    CreateIndexing(dsData.Tables(0).Rows(j).Item(0).ToString, False)
                    objDB.cmdExecuteNonQuery("Delete from index_Delete where idPATH ='" & dsData.Tables(0).Rows(j).Item(0).ToString.Replace("'", "''") & "'", Nothing, Nothing)

                Next
            Catch ex As Exception
                WriteLog(ex.ToString)

                If ex.Message = "Lock obtain timed out" OrElse ex.Message = "read past EOF" Then
                    Throw ex
                Else
                    objDB.cmdExecuteNonQuery("Delete from index_Delete where idPATH ='" & dsData.Tables(0).Rows(j).Item(0).ToString.Replace("'", "''") & "'", Nothing, Nothing)
                End If
            Finally
                dsData.Dispose()
            End Try

            Try

                ' Optimize merges the index segments. The writer is opened with create=False, so
                ' an existing index is kept.
                If intBlockCounter > 0 Then
                    writer = New IndexWriter(strIdxPath, New StandardAnalyzer, False)
                    writer.Optimize()
                    writer.Close()
                End If
            Catch ex As Exception

            End Try
            ' Trims the working set, then closes the connection and clears the Firebird pool, so
            ' no database connection stays open between ticks.
            OptimizeMemory()
            objDB.closeConnection()
            FbConnection.ClearPool(objDB.fbcon)
        Catch ex As Exception
            WriteLog(ex.ToString())
            Try
            Catch exx As Exception

            End Try
            ' Only for the two Lucene errors is the connection closed here; these are the errors
            ' rethrown by the passes and by CreateIndexing.
            If ex.Message = "Lock obtain timed out" OrElse ex.Message = "read past EOF" Then
                Try
                    objDB.closeConnection()
                    FbConnection.ClearPool(objDB.fbcon)
                Catch exx As Exception

                End Try

            End If

        Finally

            ' Always cleared, even after a failure, so the next tick can start a new run.
            blnIndexingIsRunning = False
        End Try
    End Sub

    ''' <summary>
    ''' Called when OCR is not allowed. With OFLAG "THREE" it re-checks registration and, if that
    ''' fails, sets the stored count to 100. With any other value it writes "TWO" to OFLAG, sets the
    ''' count to 100 and sets OCREnable = 0 in the setting table, so IsRegister reports the trial as
    ''' over from then on.
    ''' </summary>
    Public Sub OCR_TrialCompleted()
        Dim retVal_OCR As String
        Try

            retVal_OCR = Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG")

            retVal_OCR = Decrypt(retVal_OCR, "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)

            Dim strPageCount As String
            Select Case retVal_OCR
                Case "THREE"
                    OCR_Register = IsRegister()
                    If OCR_Register = False Then
                        OCR_PageCount = 100
                        strPageCount = Encrypt("100", "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                        Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", strPageCount)
                    End If

                Case Else
                    retVal_OCR = Encrypt("TWO", "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetValue("OFLAG", retVal_OCR)
                    OCR_PageCount = 100
                    strPageCount = Encrypt("100", "<PASS_PHRASE>", "<SALT_VALUE>", "MD5", 9, "<INIT_VECTOR_16>", 192)
                    Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", strPageCount)
                    objDB.cmdExecuteNonQuery("update setting set OCREnable = 0", Nothing, Nothing)
            End Select
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a PDF into a searchable PDF. Each page is loaded, recognized, and written with its
    ''' text layer into a temporary multipage PDF, which then replaces the original file. It returns
    ''' False, leaving the original untouched, if any page fails to load or recognize. It returns
    ''' True when the file has no pages.
    ''' </summary>
    Public Function OCR_File(ByVal path As String) As Boolean
        Dim page, PageCount As Integer
        Dim hdib As IntPtr
        Dim blnExitCode As Boolean
        Try
            page = 0
            EZTwain.LogFile(1)
            ' Relies on the strExt field set by StartInexing; for any other extension nothing is
            ' done and the function returns the default False.
            If strExt.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                Dim pdfDesPath As String = System.IO.Path.GetTempPath & ("Melranex_Temp.pdf")
                ' Only one temp file name is used, so a file left over from an earlier run is
                ' deleted first. If deleting fails because the file is still open,
                ' EndMultipageFile is called to release EZTwain's handle and the delete is
                ' retried.
                If File.Exists(pdfDesPath) Then
                    Try
                        File.Delete(pdfDesPath)
                    Catch ex As Exception
                        WriteLog(ex.ToString)
                        If ex.Message = ("The process cannot access the file '" & pdfDesPath & "' because it is being used by another process.") Then
                            EZTwain.EndMultipageFile()
                            File.Delete(pdfDesPath)
                        End If
                    End Try

                End If
                EZTwain.OCR_SetEngineKey(OCR_key)
                PageCount = EZTwain.PagesInFile(strPhysicalLoc & path & strExt.ToString)
                If PageCount > 0 Then
                    Try
                        EZTwain.SetFileAppendFlag(True)
                        ' With the append flag set, each DibWritePage below adds a page to this
                        ' file until EndMultipageFile closes it.
                        EZTwain.BeginMultipageFile(pdfDesPath)  'create a multipage PDF file and keep the file handle open
                        Try
                            While page < PageCount
                                hdib = EZTwain.DIB_LoadPage(strPhysicalLoc & path & strExt.ToString, page)
                                Application.DoEvents()
                                ' A zero handle means the page could not be loaded; the loop stops
                                ' and the original is kept.
                                If Not hdib <> IntPtr.Zero Then
                                    blnExitCode = True
                                    Exit While
                                End If
                                If EZTwain.OCR_RecognizeDib(hdib) > 0 Then
                                    EZTwain.OCR_WriteTextToPDF()
                                    EZTwain.DibWritePage(hdib) 'writes the DIB to the active file specified in the BeginMultipageFile call 
                                Else
                                    blnExitCode = True
                                End If
                                page = page + 1
                                EZTwain.DIB_Free(hdib)
                                ' Each page processed counts toward the trial, whether or not
                                ' recognition succeeded.
                                If OCR_Register = False Then
                                    OCR_PageCount = OCR_PageCount + 1
                                End If
                            End While
                        Catch ex As Exception
                            blnExitCode = True
                            WriteLog(ex.ToString)
                        End Try
                        ' Called before the file swap so the temp PDF is complete and closed
                        ' before it is copied.
                        EZTwain.EndMultipageFile()
                        If blnExitCode Then
                            Return False
                        Else
                            ' The original is renamed to "_old" before the copy and deleted only
                            ' after the copy succeeds. If the copy throws, the "_old" file is left
                            ' and the catch below returns False.
                            File.Move(strPhysicalLoc & path & strExt.ToString, strPhysicalLoc & path & "_old" & strExt.ToString)
                            Threading.Thread.Sleep(10)
                            File.Copy(pdfDesPath, strPhysicalLoc & path & strExt.ToString, True)
                            Threading.Thread.Sleep(10)
                            File.Delete(strPhysicalLoc & path & "_old" & strExt.ToString)
                            Return True
                        End If

                    Catch ex As Exception
                        WriteLog(ex.ToString)
                        Return False
                    End Try
                Else
                    Return True
                End If

            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        Finally
            OptimizeMemory()
        End Try
    End Function

    ''' <summary>
    ''' Called after each OCR run, after each document is added and at the end of a run.
    ''' </summary>
    Public Sub OptimizeMemory()
        Try
            Dim currentProcess As Process = Process.GetCurrentProcess()
            SetProcessWorkingSetSize(currentProcess.Handle,
                                     -1, -1)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Calls the GETPATH stored procedure with FID = the id and State = "Y", and returns its first
    ''' column as "path&gt;name". The value "False&gt;False" is returned when the procedure gives no
    ''' row, returns NULL or throws, so callers always get at least two parts after splitting on
    ''' '&gt;'.
    ''' </summary>
    Public Function GetPath(ByVal filefolderid As String) As String
        Dim objReader As FbDataReader
        Dim strPath As String = "False>False"
        Try
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Add("FID")
            arrValue.Add(filefolderid)
            arrParam.Add("State")
            arrValue.Add("Y")
            objReader = objDB.storeProcedureReader("GETPATH", arrParam, arrValue)
            If objReader.Read Then
                If Not IsDBNull((objReader(0))) Then
                    strPath = objReader(0)
                Else
                    strPath = "False>False"
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            strPath = "False>False"
        Finally
            If Not objReader Is Nothing Then objReader.Close()
        End Try
        Return strPath
    End Function

    ''' <summary>
    ''' Removes the Lucene document whose FILEID is the last path segment without its extension. For
    ''' example, "A\0000000123.pdf" becomes "A\0000000123", and the term is FILEID = "0000000123".
    ''' When blnAddDoc is True, addOfficeDocument then adds a fresh document with the same writer,
    ''' so adding always replaces any earlier copy.
    ''' </summary>
    Public Function CreateIndexing(ByVal strFilePath As String, Optional ByVal blnAddDoc As Boolean = False) As Boolean

        Try
            Dim reader As IndexReader
            Dim dirx As Lucene.Net.Store.Directory = Nothing
            ' A new index is created (create=True) when the folder is missing or has no "segments"
            ' file; otherwise the existing index is opened.
            If Not System.IO.Directory.Exists(strIdxPath) Then
                writer = New IndexWriter(strIdxPath, New StandardAnalyzer, True)
                dirx = FSDirectory.GetDirectory(strIdxPath, False)
                reader = IndexReader.Open(dirx)
            Else
                If File.Exists(strIdxPath & "\segments") Then
                    writer = New IndexWriter(strIdxPath, New StandardAnalyzer, False)
                    dirx = FSDirectory.GetDirectory(strIdxPath, False)
                    reader = IndexReader.Open(dirx)
                Else
                    writer = New IndexWriter(strIdxPath, New StandardAnalyzer, True)
                    dirx = FSDirectory.GetDirectory(strIdxPath, False)
                    reader = IndexReader.Open(dirx)
                End If
            End If
            Try
                ' Unlock forcibly clears the index lock, which the writer opened above holds,
                ' before deleting through a reader on the same directory.
                IndexReader.Unlock(dirx)
                If InStr(strFilePath, ".") Then
                    strFilePath = strFilePath.ToString.Substring(0, strFilePath.LastIndexOf("."))
                End If
                reader.Close()
                reader = IndexReader.Open(dirx)
                Dim deleteterm As Term = New Term("FILEID", strFilePath.ToString.Substring(strFilePath.LastIndexOf("\") + 1))
                reader.Delete(deleteterm)
                reader.Close()
                dirx.Close()
            Catch ex As Exception
                WriteLog(ex.ToString())
                reader.Close()
            End Try
            If blnAddDoc Then
                If addOfficeDocument(strFilePath.ToString) = False Then
                    Return False
                End If
            Else
                ' In the remove-only case the writer is closed here, because addOfficeDocument is
                ' not called to close it.
                writer.Close()
            End If
            Return True

        Catch ex As Exception
            WriteLog(ex.ToString())
            ' These two errors are treated as a corrupt or stuck index. Every file in the index
            ' folder is deleted and all rows (for folders, only those marked 'Y') are reset to
            ' INDEXFLG='N', so the whole store is re-indexed over the following runs. The rethrow
            ' then aborts the current run.
            If ex.Message = "Lock obtain timed out" OrElse ex.Message = "read past EOF" Then


                If System.IO.Directory.Exists(strIdxPath) Then
                    Dim strFile As String
                    For Each strFile In System.IO.Directory.GetFiles(strIdxPath)
                        Try
                            File.Delete(strFile)
                        Catch ex1 As Exception

                        End Try
                    Next

                    objDB.cmdExecuteScalar("update container set IndexFlg = 'N'", False)
                    objDB.cmdExecuteScalar("update FileVersion set IndexFlg = 'N'", False)
                    objDB.cmdExecuteScalar("update Folderstructure set IndexFlg = 'N' where IndexFlg='Y'", False)
                    Throw ex
                End If
            End If
            Return False

        End Try

    End Function

    ''' <summary>
    ''' Builds one Lucene document for the current row and adds it with the writer CreateIndexing
    ''' opened. Text comes from page-by-page OCR for TIFFs while OCR is allowed, and from Parser
    ''' otherwise. FILEID, PATH and the other metadata fields come from dsData row j. The writer is
    ''' always closed here, on success or failure.
    ''' </summary>
    Private Function addOfficeDocument(ByVal path As String) As Boolean
        Dim doc As New Document
        Dim pathIDS, S1 As String
        Dim NoOfPages, Page As Integer
        Dim hdib As IntPtr
        Try

            ' path arrives without an extension (CreateIndexing has removed it), and strExt is
            ' appended again whenever the file itself is opened.
            pathIDS = path.ToString.Substring(path.ToString.LastIndexOf("\") + 1)
            Application.DoEvents()
            Try
                If OCR_Register = True OrElse OCR_Register = False AndAlso OCR_PageCount < 100 Then
                    If strExt.EndsWith(".tif", StringComparison.OrdinalIgnoreCase) OrElse strExt.EndsWith(".tiff", StringComparison.OrdinalIgnoreCase) Then
                        S1 = ""
                        Page = 0
                        Try
                            Page = 0
                            EZTwain.OCR_SetEngineKey(OCR_key)
                            NoOfPages = EZTwain.PagesInFile(strPhysicalLoc.ToString & path & strExt.ToString)
                            If NoOfPages > 0 Then
                                ' Pages are OCR'd one at a time, and their text is joined with a
                                ' newline before each page. Pages that fail recognition add
                                ' nothing, but still count toward the trial.
                                While Page < NoOfPages
                                    EZTwain.DIB_SelectPageToLoad(Page)
                                    hdib = EZTwain.DIB_LoadFromFilename(strPhysicalLoc.ToString & path & strExt.ToString)
                                    If EZTwain.OCR_RecognizeDib(hdib) > 0 Then
                                        S1 = S1 & vbNewLine & EZTwain.OCR_Text()
                                    End If
                                    EZTwain.DIB_Free(hdib)
                                    hdib = IntPtr.Zero
                                    Page = Page + 1
                                    If OCR_Register = False Then
                                        OCR_PageCount = OCR_PageCount + 1
                                    End If
                                End While
                                doc.Add(Field.UnStored("TEXT", S1))
                            Else
                                doc.Add(Field.UnStored("TEXT", ""))
                            End If
                        Catch ex As Exception
                            doc.Add(Field.UnStored("TEXT", ""))
                            WriteLog(ex.ToString)
                        End Try
                    Else
                        ' When Parser.Parse throws, the document gets no TEXT field at all, rather
                        ' than an empty one.
                        If Parser.IsParseable(strPhysicalLoc.ToString & path & strExt.ToString) = True Then
                            Try
                                doc.Add(Field.UnStored("TEXT", Parser.Parse(strPhysicalLoc.ToString & path & strExt.ToString)))
                            Catch ex As Exception
                            End Try
                        Else
                            doc.Add(Field.UnStored("TEXT", ""))
                        End If
                    End If
                Else
                    If Parser.IsParseable(strPhysicalLoc.ToString & path & strExt.ToString) = True Then
                        Try
                            doc.Add(Field.UnStored("TEXT", Parser.Parse(strPhysicalLoc.ToString & path & strExt.ToString)))
                        Catch ex As Exception

                        End Try

                    Else
                        doc.Add(Field.UnStored("TEXT", ""))

                    End If
                    ' This branch means the 100-page limit is reached, so the trial state is
                    ' settled (see OCR_TrialCompleted) after the text is taken without OCR.
                    OCR_TrialCompleted()
                End If

                '-----Adding FILEID-----
                If InStr(path.ToString, ".") Then
                    ' Takes the part of the last segment between the last "\" and the last ".";
                    ' for example, "A\x.y" gives start 2 and length 3 - 1 - 1 = 1, so "x".
                    Dim NewSS As String = path.Substring(path.LastIndexOf("\") + 1, path.LastIndexOf(".") - 1 - path.LastIndexOf("\"))
                    doc.Add(Field.Keyword("FILEID", NewSS.ToString))
                Else
                    doc.Add(Field.Keyword("FILEID", path.Substring(path.LastIndexOf("\") + 1)))

                End If
                '-----Adding Versionnote
                If blnIndexFolder = False Then
                    ' Outside the folder pass, VERSIONNOTE is read from the current row; both
                    ' DBNull and Nothing give an empty field.
                    If Not IsDBNull(dsData.Tables(0).Rows(j).Item("VERSIONNOTE")) AndAlso Not dsData.Tables(0).Rows(j).Item("VERSIONNOTE") Is Nothing Then
                        doc.Add(Field.Text("VERSIONNOTE", dsData.Tables(0).Rows(j).Item("VERSIONNOTE")))
                    Else
                        doc.Add(Field.Text("VERSIONNOTE", ""))
                    End If
                Else
                    doc.Add(Field.Text("VERSIONNOTE", ""))
                End If
                ' OWNERID and FILENAME are read from every row that reaches this point, which is
                ' why the folder and version queries alias their columns to these names.
                doc.Add(Field.Text("OWNERID", dsData.Tables(0).Rows(j).Item("OWNERID")))

                '-----Adding PATH-----
                If InStr(path.ToString, ".") Then
                    ' PATH is the relative path without its extension, stored as a single keyword
                    ' term.
                    doc.Add(Field.Keyword("PATH", path.ToString.Substring(0, path.LastIndexOf("."))))
                Else
                    doc.Add(Field.Keyword("PATH", path.ToString))
                End If
                '-----Adding FILENAME-----
                doc.Add(Field.Text("FILENAME", dsData.Tables(0).Rows(j).Item("FILENAME")))

                '-----Adding VersionFile -----
                If blnFileVersion = False Then
                    doc.Add(Field.Text("VERSIONFILE", "0"))
                Else
                    doc.Add(Field.Text("VERSIONFILE", "1"))
                End If
                ' Closing the writer right after adding commits the document and releases the
                ' index lock before the next row opens a new writer.
                writer.AddDocument(doc)
                writer.Close()
                Return True
            Catch ex As Exception
                WriteLog(ex.ToString())
                Try
                    writer.Close()
                Catch exx As Exception

                End Try
                Return False
            End Try

        Catch ex As Exception
            WriteLog(ex.ToString())
            Return False
        Finally
            OptimizeMemory()
        End Try
    End Function


    ''' <summary>
    ''' Appends a time-stamped line to a log file in the service's startup folder. Once the file
    ''' passes 1,000,000 bytes it is deleted and started again with this line, so at most about one
    ''' megabyte of history is kept. Any error while logging is ignored.
    ''' </summary>
    Public Sub WriteLog(ByVal action As String)
        Dim sw As StreamWriter

        Try

            If Not File.Exists(Application.StartupPath & "\DVIndexer_Log.log") Then
                ' Create a file to write to.
                sw = File.CreateText(Application.StartupPath & "\DVIndexer_Log.log")
            Else
                Dim fInfo As FileInfo = New FileInfo(Application.StartupPath & "\DVIndexer_Log.log")
                ' The file is more than 1 MB in size. Delete the file.
                If fInfo.Length > 1000000 Then
                    File.Delete(Application.StartupPath & "\DVIndexer_Log.log")
                    ' Recreate the file.
                    sw = File.CreateText(Application.StartupPath & "\DVIndexer_Log.log")
                Else
                    ' Open the file to write to.
                    sw = File.AppendText(Application.StartupPath & "\DVIndexer_Log.log")
                End If
            End If

            ' Append text to the file.
            sw.WriteLine("[" & Now & "] " & action)


        Catch ex As Exception

        Finally
            ' Close the stream.
            If Not sw Is Nothing Then sw.Close()
        End Try
    End Sub
End Class
