' Runs as a Windows service that repeatedly adds a searchable text layer to PDF documents queued
' in a SQL Server container table. OnStart reads paths and database settings from the registry and
' hands slower setup to a background thread, which reads the processor ID, checks the OCR licence
' state and then starts a 30-second timer. Each timer tick uses the OCRRunMode registry value to
' decide whether to run StartInexing, which pulls queued rows, resolves each to a file under the
' Docs folder and passes it to OCR_File. OCR_File rasterises the PDF to a TIFF with GdPicture,
' OCRs each page into a temporary PDF with EZTwain and swaps that PDF in for the original. The
' fields strExt, fleSize and OCR_PageCount carry per-file state between these calls, and while
' unregistered the page count is kept encrypted in the registry.
Imports System.ServiceProcess
Imports System.IO
Imports System.Text
Imports System.Threading
Imports Microsoft.Win32
Imports System.Management
Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Net
Imports System.Security.Cryptography
Imports DBOperation
Imports GalbeRio
Imports GdPicture
Public Class MelranexOCRPro
    Inherits ServiceBase
    ''' <summary>
    ''' Container for designer-created components; Dispose releases it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Public strVersionNote As String
    Public intAction As Int16
    ''' <summary>
    ''' Extension of the file currently being processed, set by StartInexing before each OCR_File
    ''' call; OCR_File only runs its OCR branch when this ends with ".pdf".
    ''' </summary>
    Private strExt As String
    Private blnFileVersion As Boolean
    ''' <summary>
    ''' Root folder read from the DocsLocation registry value; the documents themselves live in its
    ''' Docs subfolder.
    ''' </summary>
    Private strIdxPath As String
    Private VarExt(4) As String
    ''' <summary>
    ''' Full folder holding stored documents, DocsLocation plus "\Docs"; StartInexing appends the
    ''' stored name and extension to it.
    ''' </summary>
    Private strPhysicalLoc As String
    Private strMode As String
    ''' <summary>
    ''' Re-entrancy flag: set when a timer tick starts work and cleared in Finally, so a tick that
    ''' fires while a previous pass is still running does nothing.
    ''' </summary>
    Private blnIndexingIsRunning As Boolean = False
    Private blnIndexFolder As Boolean
    Private strServerName As String = Dns.GetHostName
    ''' <summary>
    ''' Built in OnStart from registry values and used by initilizeThread to create objDB, so
    ''' OnStart must have run first.
    ''' </summary>
    Private connectionString As String
    ''' <summary>
    ''' Database helper created on the background thread; every query and update in StartInexing,
    ''' GetPath and Addversion4 goes through it.
    ''' </summary>
    Public objDB As clsSQLDBOperation
    ''' <summary>
    ''' Fires tmrIndex_TimerCallBack; created last in initilizeThread and stopped and disposed in
    ''' OnStop.
    ''' </summary>
    Private timerIndex As Threading.Timer
    Public arrParam As ArrayList
    Public arrValue As ArrayList
    ''' <summary>
    ''' Decrypted OCR engine key, set in OnStart and passed to EZTwain before each file is
    ''' recognised.
    ''' </summary>
    Private OCR_key As String
    ''' <summary>
    ''' Processor ID from WMI, used by IsRegister as the passphrase for decrypting the OCRKey value,
    ''' which ties that key to this machine.
    ''' </summary>
    Private cpuID As String
    Private iniThread As Thread
    ''' <summary>
    ''' True when IsRegister accepted the licence; while False every OCR'd page is counted and
    ''' processing stops once the count reaches 100.
    ''' </summary>
    Private OCR_Register As Boolean
    ''' <summary>
    ''' Number of pages OCR'd while unregistered; loaded from the encrypted Opcnt value, set to 100
    ''' when no further OCR is allowed, and written back after each PDF and on stop.
    ''' </summary>
    Private OCR_PageCount As Short
    Private sqlInstanceName As String
    Private dbName As String
    ''' <summary>
    ''' Status codes stored in the container table's OCR_FLAG column; StartInexing queues rows
    ''' flagged Import, Scan or ReOCR and writes back TextBase, Failure or OCRed, or 0 when the
    ''' extension is not PDF.
    ''' </summary>
    Enum OCR
        NotdoOCRScan = 0
        Scan = 1
        NotdoOCRImport = 2
        Import = 3
        TextBase = 4
        ReOCR = 5
        Failure = 6
        OCRed = 7
        Unavailable = 8
        OtherThanPDF = 9
    End Enum
    ''' <summary>
    ''' Result of the last OCR_File call, shared with StartInexing to choose which update to run.
    ''' </summary>
    Private valOCR As OCR
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Service entry point: builds the single service instance and hands it to the service control
    ''' manager.
    ''' </summary>
    <MTAThread()> Shared Sub Main()
        Dim ServicesToRun() As System.ServiceProcess.ServiceBase
        Dim objService As New MelranexOCRPro
        ' More than one user Service may run within the same process. To add
        ' another service to this process, change the following line to
        ' create a second service object.
        ServicesToRun = New System.ServiceProcess.ServiceBase() {objService}
        ' Blocks for the life of the service; OnStart and OnStop are then invoked by the service
        ' control manager.
        System.ServiceProcess.ServiceBase.Run(ServicesToRun)
    End Sub
    ''' <summary>
    ''' Win32 call used by OptimizeMemory; passing -1 for both sizes asks Windows to trim the
    ''' process working set.
    ''' </summary>
    Private Declare Auto Function SetProcessWorkingSetSize _
Lib "kernel32.dll" (ByVal procHandle As IntPtr, ByVal min As Int32, ByVal max As Int32) As Boolean
    'The Dispose(ByVal disposing As Boolean) method overrides the Dispose method of the System.ComponentModel.Component class to dispose of the component's component list when disposing is True. When it is False, the method has been called by the runtime from inside the Finalize method; do not reference other objects. Dispose always calls the Dispose method of its base class.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'MelranexOCRPro
        '
        Me.ServiceName = "MelranexOCRPro"

    End Sub
    ''' <summary>
    ''' Reads configuration and prepares the EZTwain OCR engine, then returns at once and leaves
    ''' WMI, licence and database setup to a separate thread. Any exception here is only logged, so
    ''' the service still reports started even if the registry keys are missing.
    ''' </summary>
    Protected Overrides Sub OnStart(ByVal args() As String)
        Try

            ' OpenSubKey returns Nothing when the key is absent, so GetValue then throws and the
            ' catch below logs it; later fields stay unset.
            strIdxPath = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"))
            strPhysicalLoc = strIdxPath & "\" & "Docs"
            OCR_key = Decrypt("ENCRYPTED_OCR_ENGINE_KEY", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
            sqlInstanceName = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("SQLInstanceName"))
            dbName = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DBName"))
            ' Uses Windows authentication under the service account; a connect timeout of 0 makes
            ' SQL Server wait indefinitely when opening a connection.
            connectionString = "Data Source=" & sqlInstanceName & ";Initial Catalog=" & dbName & ";connect timeout=0;Integrated Security=True"
            EZTwain.SetAppTitle("Melranex")

            EZTwain.SetApplicationKey(0)

            EZTwain.LogFile(0)
            EZTwain.SuppressErrorMessages(True)
            ' Engine 1 is selected only when OCR support and that engine are both reported
            ' available; otherwise EZTwain keeps its default engine.
            Dim valid As Boolean = EZTwain.OCR_IsAvailable()
            If valid Then
                Dim available As Boolean = EZTwain.OCR_IsEngineAvailable(1)
                If available Then
                    EZTwain.OCR_SelectEngine(1)
                End If
            End If
            ' Slower setup runs on its own thread so OnStart returns promptly, as the service
            ' control manager expects.
            iniThread = New Thread(AddressOf initilizeThread)
            iniThread.Start()
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Stops the timer, saves the unregistered page count and closes the database connection.
    ''' </summary>
    Protected Overrides Sub OnStop()
        Try
            ' If initilizeThread failed, timerIndex is Nothing and this throws; the empty catch
            ' lets shutdown continue.
            timerIndex.Change(Timeout.Infinite, Timeout.Infinite)
            timerIndex.Dispose()
        Catch ex As Exception

        Finally
            ' Persists the page count so a restart resumes counting instead of starting over;
            ' registered installs skip this.
            If Not OCR_Register Then
                Dim OCRPC As String
                OCRPC = Encrypt(OCR_PageCount.ToString(), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, _
                        "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", OCRPC)
            End If
            Try
                ' Wrapped separately because objDB may be Nothing when initialisation failed.
                objDB.closeConnection()
                objDB.Dispose()
            Catch ex As Exception
                WriteLogServer(ex.ToString())
            End Try
        End Try
    End Sub
    ''' <summary>
    ''' Order matters: cpuID must be read before IsRegister, because the "THREE" branch decrypts the
    ''' licence key with it, and objDB must exist before the timer's first tick, which fires
    ''' immediately (due time 0) and then every 30000 ms. GetCpuid ends the process if WMI never
    ''' answers.
    ''' </summary>
    Public Sub initilizeThread()
        Try
            cpuID = CStr(GetCpuid())

            OCR_Register = IsRegister()

            objDB = New clsSQLDBOperation(connectionString)
            timerIndex = New Threading.Timer(AddressOf tmrIndex_TimerCallBack, Nothing, 0, 30000)
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Decides on each tick whether this is a permitted time to OCR. OCRRunMode 1 runs every tick,
    ''' 2 runs only between OCRStart and OCREnd today, and 3 runs only when average CPU load is
    ''' below OCRCPU. Work needs an open connection; StartInexing closes it again.
    ''' </summary>
    Private Sub tmrIndex_TimerCallBack(ByVal state As Object)
        If blnIndexingIsRunning = False Then
            blnIndexingIsRunning = True
            Try
                Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                ' The registry value is compared late-bound, so a stored string "1" and a DWORD 1
                ' both match; a missing value matches no mode and the tick does nothing.
                If (regKey.GetValue("OCRRunMode") = 1) Then
                    objDB.OpenConnection()
                    If objDB.blnConOpen Then
                        StartInexing()
                    End If
                    ' Return inside Using still disposes regKey, and the Finally clears the busy
                    ' flag.
                    Return
                ElseIf (regKey.GetValue("OCRRunMode") = 2) Then
                    Dim strstart As String
                    Dim strend As String
                    strstart = CStr(regKey.GetValue("OCRStart"))
                    strend = CStr(regKey.GetValue("OCREnd"))
                    ' Both ends are built for today's date, so the window must start and end
                    ' within one day; with OCRStart "08:30" and OCREnd "17:00", a tick at 12:00
                    ' runs and one at 18:00 does not.
                    If (Now >= NewDate(strstart) And Now <= NewDate(strend)) Then
                        objDB.OpenConnection()
                        If objDB.blnConOpen Then
                            StartInexing()
                        End If
                    End If
                    Return
                ElseIf regKey.GetValue("OCRRunMode") = 3 Then
                    ' CPULoad blocks for about six seconds, and the busy flag keeps the
                    ' overlapping 30-second ticks from running meanwhile.
                    If CPULoad() < regKey.GetValue("OCRCPU") Then
                        objDB.OpenConnection()
                        If objDB.blnConOpen Then
                            StartInexing()
                        End If
                    End If
                End If
                End Using
            Catch ex As Exception
                WriteLogServer(ex.ToString())
            Finally
                ' Cleared here as well as in StartInexing so ticks that skip StartInexing also
                ' release the flag.
                blnIndexingIsRunning = False
            End Try


        End If
    End Sub
    ''' <summary>
    ''' Counter shared between CPULoad and GetCurrentUsageValue; it is created anew and disposed on
    ''' each CPULoad call.
    ''' </summary>
    Dim pc As PerformanceCounter
    ''' <summary>
    ''' Returns total processor usage as an integer percent from four samples 1.5 s apart, about six
    ''' seconds in all. Each round averages the current sample with the previous one and only the
    ''' last average is returned: samples 40, 60, 20, 30 give averages 50, 40, 25, so the result is
    ''' 25. On an exception the function returns 0.
    ''' </summary>
    Public Function CPULoad() As Int16
        Dim LoadCount As Int16 = 0
        Dim StartInterval As Int32 = 1500
        Dim ProcUsageavrg As Int16
        Try
            pc = New PerformanceCounter("Processor", "% Processor Time", "_Total")
            Dim ProcUsagePrevValue As Long = GetCurrentUsageValue()
            Dim ProcUsageCurrentValue As Long
            ' A PerformanceCounter's first NextValue has no earlier reading to compare with, so
            ' the method waits before taking the next sample.
            System.Threading.Thread.Sleep(StartInterval)

            While LoadCount <= 2
                ProcUsageCurrentValue = GetCurrentUsageValue()
                ' Integer division result is a Double converted to Int16, so 25.5 rounds to the
                ' nearest even value, 26.
                ProcUsageavrg = (ProcUsageCurrentValue + ProcUsagePrevValue) / 2
                System.Threading.Thread.Sleep(StartInterval)
                ProcUsagePrevValue = ProcUsageCurrentValue
                LoadCount += 1
            End While
            Return ProcUsageavrg

        Catch ex As Exception
            WriteLogServer(ex.ToString())
        Finally
            pc.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Reads one value from the shared counter, truncated to a whole number; returns 0 if the read
    ''' throws, after logging it.
    ''' </summary>
    Function GetCurrentUsageValue() As Long

        Try
            Return CLng(pc.NextValue())
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        End Try

    End Function

    ''' <summary>
    ''' Turns an "HH:mm" style string into that time today, taking characters 0–1 as hours and 3–4
    ''' as minutes; "07:45" gives today at 07:45:00. Any string too short or not numeric there
    ''' returns the current time instead.
    ''' </summary>
    Public Function NewDate(ByVal time As String) As Date
        Try
            Return New Date(Now.Year, Now.Month, Now.Day, CInt(time.Substring(0, 2)), CInt(time.Substring(3, 2)), 0)
        Catch ex As Exception
            Return Now
        End Try
    End Function
    ''' <summary>
    ''' Returns the first processor's ProcessorId from WMI, trying up to seven times (intI 0 to 6)
    ''' and logging each failure. If every try fails the loop ends with intI at 7 and End terminates
    ''' the whole process, since the licence check depends on this value.
    ''' </summary>
    Friend Function GetCpuid()
        Dim intNbrOfTries As Int16 = 6
        Dim cpuID As String
        Dim intI As Int16
        Try
            For intI = 0 To intNbrOfTries
                Try
                    cpuID = String.Empty
                    Dim mc As New Management.ManagementClass("Win32_Processor")
                    Dim mi As Management.ManagementObject
                    Dim moc As Management.ManagementObjectCollection = mc.GetInstances
                    For Each mi In moc
                        ' Only the first processor's ID is kept; on multi-socket machines the rest
                        ' are ignored.
                        If cpuID = String.Empty Then cpuID = mi.Properties("ProcessorId").Value.ToString
                    Next
                    Return cpuID
                Catch er As Exception
                    WriteLogServer(er.ToString())
                End Try
            Next

            ' Reached only when all seven attempts threw, because a successful attempt returns
            ' from inside the loop.
            If intI > intNbrOfTries Then
                WriteLogServer("Windows Management Instrumentation service is either not running or is not responding. This operating system service is required by Melranex andit needs to be running properly before startup can proceed. Please start this service and try again. Startup will now terminate.")

                End
            End If

        Catch ex As Exception
            WriteLogServer(ex.ToString())
            If show_error Then
                MsgBox(ex.ToString())
            End If
        End Try
    End Function

    ''' <summary>
    ''' Asks the ABSOLUTENAMEPATH stored procedure for a file's storage location and returns its
    ''' scalar result, which StartInexing splits on "&gt;" into a stored name and a name carrying
    ''' the extension. Only the first 10 characters of the id are sent, with STATE defaulting to
    ''' "N". Any exception, including an id shorter than 10 characters, returns "False&gt;False",
    ''' which callers treat as an unresolved path.
    ''' </summary>
    Public Function GetPath(ByVal filefolderid As String, Optional ByVal stateDelete As String = "N") As String
        Dim likeFldIDs As New ArrayList()
        Dim likeFldValues As New ArrayList()
        Dim likeFldSizes As New ArrayList()
        Dim arrValues As New ArrayList()
        Dim likeFldTypes As New ArrayList()
        Dim likeFldValue As String = ""
        Try
            likeFldIDs.Add("ID")
            likeFldValues.Add(filefolderid.Substring(0, 10))
            likeFldSizes.Add(1)
            likeFldTypes.Add(SqlDbType.Char)
            arrValues.Add(10)
            likeFldIDs.Add("STATE")
            likeFldValues.Add(stateDelete)
            likeFldSizes.Add(1)
            likeFldTypes.Add(SqlDbType.Char)
            arrValues.Add(1)
            ' The parameter lists are matched by index, so each Add above must keep the same order
            ' across all five lists.
            likeFldValue = (objDB.storeProcedureScalar("DBO.[ABSOLUTENAMEPATH]", likeFldIDs, likeFldValues, likeFldSizes, arrValues, likeFldTypes, arrValues))
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            likeFldValue = "False>False"
        Finally
            likeFldIDs = Nothing
            likeFldValues = Nothing
        End Try
        Return likeFldValue
    End Function
    ''' <summary>
    ''' OCRs one PDF and reports the outcome as an OCR status code. Unless it is a Scan or a re-OCR,
    ''' a PDF that already contains text is left alone and reported as TextBase. Otherwise the PDF
    ''' becomes a sibling TIFF, each page is recognised into a temporary PDF, and that PDF replaces
    ''' the original, after first saving the original as a new version for Import and ReOCR rows.
    ''' Relies on strExt being set by the caller and sets fleSize to the new file's length.
    ''' </summary>
    Public Function OCR_File(ByVal path As String, ByVal valOCR As OCR, ByVal fleId As String, ByVal flePath As String, Optional ByVal reOCR As Boolean = False) As Int16
        Try
            If (reOCR = False And valOCR <> OCR.Scan) Then
                ' Any page with non-blank text counts as already searchable for this check.
                If fileImage_Text(path) Then
                    Return OCR.TextBase
                End If
            End If
            ' Writes name.tif next to the PDF; every later step reads that TIFF.
            If ConvertPDFtoTif(path, reOCR) = False Then

                Return OCR.Failure
            End If

            Dim intPage As Int32 = 0
            EZTwain.LogFile(0)

            ' strExt is the shared field set by StartInexing, not derived from path here.
            If strExt.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then

                ' Replaces the last three characters, so "...\AB12345678.pdf" becomes
                ' "...\AB12345678.tif"; this assumes a three-letter extension.
                path = Mid$(path, 1, Len(path) - 3) + "tif"
                Dim vtemp As String
                ' One fixed temporary name is reused for every file, so only one file can be
                ' processed at a time, which the timer's busy flag enforces.
                vtemp = System.IO.Path.GetTempPath() & "Melranex_Temp.pdf"
                If File.Exists(vtemp) Then
                    Try
                        System.IO.File.Delete(vtemp)
                    Catch ex As Exception
                        WriteLogServer(ex.ToString())
                        ' A locked temp file is assumed to be still held by an unfinished EZTwain
                        ' multipage output, so that output is ended and the delete retried; a
                        ' second failure is caught by the outer handler.
                        If TypeOf ex Is IOException Then
                            EZTwain.EndMultipageFile()
                            System.IO.File.Delete(vtemp)
                        End If

                    End Try
                End If

                EZTwain.OCR_SetEngineKey(OCR_key)
                Dim bnlcancel As Boolean = False
                ' Page count of the TIFF just written; 0 or less skips OCR and returns Failure
                ' below.
                Dim pgs As Integer = EZTwain.PagesInFile(path)
                If pgs > 0 Then

                    Dim page As IntPtr

                    Try
                        EZTwain.SetFileAppendFlag(True)

                        EZTwain.SetPdfCreator("Melranex ezOCR")
                        ' With the append flag set, every DibWritePage adds one page to vtemp
                        ' until EndMultipageFile closes it.
                        EZTwain.BeginMultipageFile(vtemp)

                        Try
                            Do While intPage < pgs

                                page = EZTwain.DIB_LoadPage(path, intPage)
                                ' Pumps Windows messages between pages, presumably for the OCR
                                ' library.
                                System.Windows.Forms.Application.DoEvents()
                                ' A page that cannot be loaded stops the whole file, since a
                                ' partial PDF would drop pages.
                                If page = IntPtr.Zero Then
                                    bnlcancel = True
                                    Exit Do
                                End If
                                ' Pages with at most about 2% dark content are copied through
                                ' unrecognised, so they neither add text nor count towards the
                                ' trial limit.
                                If EZTwain.DIB_IsBlank(page, 0.02) Then
                                    EZTwain.DibWritePage(page)
                                Else
                                    If EZTwain.DIB_IsBlank(page, 0.02) Then
                                        EZTwain.DibWritePage(page)
                                    Else
                                        Dim chars_recognized As Integer = EZTwain.OCR_RecognizeDib(page)
                                        ' A non-blank page that yields no characters cancels the
                                        ' whole file and it is marked as a failure.
                                        If chars_recognized > 0 Then

                                            EZTwain.OCR_WriteTextToPDF()
                                            EZTwain.DibWritePage(page)
                                            ' Only pages that really received text count towards
                                            ' the unregistered limit.
                                            If OCR_Register = False Then OCR_PageCount = OCR_PageCount + 1
                                        Else
                                            bnlcancel = True
                                        End If
                                    End If
                                End If
                                intPage = intPage + 1
                                ' Freed on every path that reaches this line, including a
                                ' cancelled page, before leaving the loop.
                                EZTwain.DIB_Free(page)
                                If bnlcancel Then Exit Do

                            Loop

                        Catch ex As Exception
                            bnlcancel = True
                            WriteLogServer(ex.ToString())

                        End Try

                        ' Closes vtemp whether the loop finished or was cancelled, so it is
                        ' complete or ready to be deleted.
                        EZTwain.EndMultipageFile()

                        If bnlcancel Then
                            If File.Exists(path) And path.ToLower().EndsWith(".tif") Then
                                System.IO.File.Delete(path)
                            End If
                            Return OCR.Failure
                        End If
                        ' Switches back to the original PDF path; the upper-case extension still
                        ' finds the file on Windows' case-insensitive file system.
                        path = Mid$(path, 1, Len(path) - 3) + "PDF"
                        ' Stored in the shared field so StartInexing can write the new size to the
                        ' container row.
                        fleSize = My.Computer.FileSystem.GetFileInfo(vtemp).Length()
                        Dim newVersionName As String
                        ' Import and ReOCR keep the previous file: a version record is created
                        ' first and the old PDF is renamed to that version name before the OCR'd
                        ' copy takes its place. If no version name comes back, the original stays
                        ' untouched.
                        If valOCR = OCR.Import Or valOCR = OCR.ReOCR Then
                            newVersionName = Addversion4("0", fleId, flePath, "")
                            If newVersionName Is Nothing OrElse newVersionName.Trim() = "" Then Return OCR.Failure
                            System.IO.File.Move(path, String.Format("{0}\{1}.PDF", System.IO.Path.GetDirectoryName(path), newVersionName))
                            System.Threading.Thread.Sleep(10)
                            System.IO.File.Copy(vtemp, path, True)
                            System.Threading.Thread.Sleep(10)
                        Else
                            ' Scan rows replace the file in place: the original is parked as
                            ' _old.PDF, the new PDF copied in, then the parked copy deleted.
                            System.IO.File.Move(path, Mid$(path, 1, Len(path) - 4) & "_old.PDF")
                            System.Threading.Thread.Sleep(10)
                            System.IO.File.Copy(vtemp, path, True)
                            System.Threading.Thread.Sleep(10)
                            System.IO.File.Delete(Mid$(path, 1, Len(path) - 4) & "_old.PDF")

                        End If

                        ' The intermediate TIFF is removed only after a successful swap; on cancel
                        ' it is removed above.
                        File.Delete(Mid$(path, 1, Len(path) - 3) + "tif")

                        Return OCR.OCRed
                    Catch ex As Exception
                        WriteLogServer(ex.ToString())
                        Return OCR.Failure
                    End Try

                End If


                Return OCR.Failure
            End If


        Catch ex As Exception
            WriteLogServer(ex.ToString())
            ' A non-PDF strExt ends with the default 0.
            Return OCR.Failure
        Finally
            ' Runs after every return path, trimming memory the imaging libraries used.
            OptimizeMemory()
        End Try
    End Function
    ''' <summary>
    ''' Returns True if any page of the PDF has non-whitespace text, checking pages from 1 and
    ''' stopping at the first hit. Returns False when no page has text or the PDF cannot be loaded
    ''' (handle 0 or less), and also False after logging if an exception is thrown.
    ''' </summary>
    Public Function fileImage_Text(ByVal path As String) As Boolean
        Dim imaging As GdPictureImaging = New GdPictureImaging()
        Try
            imaging.SetLicenseNumber("GDPICTURE_LICENSE_KEY")
            Dim PdfDoc As Integer = imaging.PdfReaderLoadFromFile(path)
            If PdfDoc > 0 Then
                For i As Integer = 1 To imaging.PdfReaderGetPageCount(PdfDoc)
                    imaging.PdfReaderSelectPage(PdfDoc, i)
                    Dim texts As String = imaging.PdfReaderGetPageText(PdfDoc)
                    If texts.Trim() <> "" Then

                        imaging.PdfReaderCloseDocument(PdfDoc)
                        imaging = Nothing
                        Return True

                    End If
                Next
            End If
            imaging.PdfReaderCloseDocument(PdfDoc)
            imaging = Nothing
            Return False
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        End Try

    End Function
    ''' <summary>
    ''' Returns the highest resolution of any image embedded on the given 1-based page: for each
    ''' image the larger of its horizontal and vertical DPI is compared with the best so far, so
    ''' images at 200x200 and 300x150 give 300. Returns 0 when the page has no images or cannot be
    ''' opened, which callers replace with 300.
    ''' </summary>
    Public Function GetFileDPI(ByVal path As String, ByVal page As Int16) As Integer
        Dim dpi As Single = 0
        Dim dpix, dpiy As Single
        Dim vPdfDoc As Integer
        Dim vImgCount As Integer
        Dim vGdPictureImage As Integer
        Dim imaging As GdPictureImaging = Nothing
        Try
            imaging = New GdPictureImaging()
            imaging.SetLicenseNumber("GDPICTURE_LICENSE_KEY")
            vPdfDoc = imaging.PdfReaderLoadFromFile(path)
            If (vPdfDoc > 0) Then
                If (imaging.PdfReaderSelectPage(vPdfDoc, page)) Then
                    vImgCount = imaging.PdfReaderGetImageCount(vPdfDoc)
                    For I As Integer = 1 To vImgCount
                        vGdPictureImage = imaging.PdfReaderExtractImage(vPdfDoc, I)
                        If (vGdPictureImage <> 0) Then
                            dpix = imaging.GetHorizontalResolution(vGdPictureImage)
                            dpiy = imaging.GetVerticalResolution(vGdPictureImage)
                            If (dpix >= dpiy And dpix > dpi) Then
                                dpi = dpix
                            ElseIf (dpiy > dpi) Then
                                dpi = dpiy
                            End If
                            imaging.ReleaseGdPictureImage(vGdPictureImage)
                        End If
                    Next
                End If
            End If
            Return dpi
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        Finally
            If imaging IsNot Nothing Then
                ' The document is closed and the imaging object disposed on every path, including
                ' after an exception.
                If vPdfDoc > 0 Then imaging.PdfReaderCloseDocument(vPdfDoc)
                imaging.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes every page of the PDF into one multipage TIFF with the same base name and returns
    ''' True only if all pages were added. Pages with one embedded image use that image as is, pages
    ''' with none are rendered at 300 DPI, and pages with several are rendered at their highest
    ''' image DPI, or 300 if that is unknown. When reOCR is True, a page that already has text is
    ''' always rendered whole, so its existing text ends up in the image.
    ''' </summary>
    Public Function ConvertPDFtoTif(ByVal Path As String, ByVal reOCR As Boolean) As Boolean
        Using viewer As New GdViewer()
            Dim currentpage As Integer
            Dim ImagingX As GdPictureImaging = New GdPictureImaging()
            Dim status As GdPictureStatus = GdPictureStatus.OK
            Dim vpdfid As Integer = 0
            Try
                Dim source As String = Path
                ' Same three-character swap as OCR_File uses, so both agree on the TIFF's name.
                Dim dest As String = Mid$(source, 1, Len(source) - 3) + "tif"
                viewer.SetLicenseNumber("GDPICTURE_LICENSE_KEY")
                ImagingX.SetLicenseNumber("GDPICTURE_LICENSE_KEY")
                ' A password-protected PDF fails to open instead of showing a dialog, which a
                ' service cannot answer.
                viewer.PDFShowDialogForPassword = False
                viewer.SilentMode = True
                vpdfid = ImagingX.PdfReaderLoadFromFile(source)
                If (viewer.DisplayFromPDFHandle(vpdfid) = GdPictureStatus.OK) Then
                    For PageNo As Integer = 1 To viewer.PageCount
                        ' After the first failed page, later pages are skipped but the loop still
                        ' runs to the end, and the method returns False.
                        If (status = GdPictureStatus.OK) Then
                            If (ImagingX.PdfReaderSelectPage(vpdfid, PageNo)) Then
                                Dim currentImage As Integer
                                If (reOCR = True) Then
                                    Dim texts As String = ImagingX.PdfReaderGetPageText(vpdfid)
                                    If (texts.Trim() <> "") Then
                                        Dim reOCRDPI As Integer = GetFileDPI(Path, PageNo)
                                        reOCRDPI = IIf(reOCRDPI = 0, 300, reOCRDPI)
                                        currentImage = viewer.PdfRenderPageToGdPictureImage(reOCRDPI, PageNo)
                                    ElseIf (ImagingX.PdfReaderGetImageCount(vpdfid) = 1) Then
                                        currentImage = ImagingX.PdfReaderExtractImage(vpdfid, 1)
                                    ElseIf (ImagingX.PdfReaderGetImageCount(vpdfid) = 0) Then
                                        currentImage = viewer.PdfRenderPageToGdPictureImage(300, PageNo)
                                    Else
                                        Dim reOCRDPI As Integer = GetFileDPI(Path, PageNo)
                                        reOCRDPI = IIf(reOCRDPI = 0, 300, reOCRDPI)
                                        currentImage = viewer.PdfRenderPageToGdPictureImage(reOCRDPI, PageNo)
                                    End If

                                Else
                                    If (ImagingX.PdfReaderGetImageCount(vpdfid) = 1) Then
                                        currentImage = ImagingX.PdfReaderExtractImage(vpdfid, 1)
                                    ElseIf (ImagingX.PdfReaderGetImageCount(vpdfid) = 0) Then
                                        currentImage = viewer.PdfRenderPageToGdPictureImage(300, PageNo)
                                    Else
                                        Dim reOCRDPI As Integer = GetFileDPI(Path, PageNo)
                                        reOCRDPI = IIf(reOCRDPI = 0, 300, reOCRDPI)
                                        currentImage = viewer.PdfRenderPageToGdPictureImage(reOCRDPI, PageNo)
                                    End If
                                End If
                                If (currentImage = 0) Then
                                    status = GdPictureStatus.GenericError
                                ElseIf (PageNo = 1) Then
                                    currentpage = currentImage
                                    status = ImagingX.TiffSaveAsMultiPageFile(currentpage, dest, TiffCompression.TiffCompressionAUTO)
                                Else
                                    'Add pages to the current TIFF
                                    status = ImagingX.TiffAddToMultiPageFile(currentpage, currentImage)
                                    ImagingX.ReleaseGdPictureImage(currentImage)
                                End If
                            Else
                                status = GdPictureStatus.GenericError
                            End If
                        End If
                    Next
                    ' Closing the multipage handle finishes the TIFF; resetting currentpage to 0
                    ' stops the Finally block from closing it a second time.
                    ImagingX.TiffCloseMultiPageFile(currentpage)
                    ImagingX.ReleaseGdPictureImage(currentpage)
                    currentpage = 0
                    viewer.CloseDocument()
                    Return status = GdPictureStatus.OK
                Else
                    Return False
                End If
            Catch ex As Exception
                WriteLogServer(ex.ToString())
            Finally
                ' Only non-zero when an exception left the TIFF open, so it is finalised and
                ' released here.
                If currentpage <> 0 Then
                    ImagingX.TiffCloseMultiPageFile(currentpage)
                    ImagingX.ReleaseGdPictureImage(currentpage)
                End If
                If vpdfid <> 0 Then
                    viewer.CloseDocument()
                    ImagingX.PdfReaderCloseDocument(vpdfid)
                End If
                ImagingX.Dispose()
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Reads the licence state from the encrypted OFLAG value and returns True only for a "THREE"
    ''' state whose OCRKey decrypts with this machine's processor ID. "ONE" returns False but still
    ''' loads the saved page count from Opcnt. "TWO", any other value, and any exception set the
    ''' count to 100, which stops further OCR.
    ''' </summary>
    Function IsRegister() As Boolean
        Dim strMelranexKey As String
        Dim value As String
        Try
            value = CStr(Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG"))
            value = Decrypt(value, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
            Select Case value
                Case "ONE"
                    ' Assigning the function name does not return, so "ONE" continues to the Opcnt
                    ' read after the Select.
                    IsRegister = False
                Case "TWO"
                    OCR_PageCount = 100
                    WriteLogServer("OCR trial period is completed")
                    Return False

                Case "THREE"
                    strMelranexKey = CStr(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OCRKey"))
                    ' Decrypt returns Nothing when decryption throws, so a key encrypted for
                    ' another processor ID, or a missing key, is rejected.
                    strMelranexKey = Decrypt(strMelranexKey, cpuID, "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                    If Not (strMelranexKey Is Nothing) Then
                        Return True
                    Else
                        ' A rejected key falls through to load the stored page count, so it
                        ' behaves like an unregistered install.
                        IsRegister = False
                    End If
                Case Else
                    OCR_PageCount = 100
                    Return False
            End Select
            ' A missing Opcnt makes ToString throw, and the catch then sets the count to 100.
            OCR_PageCount = CShort(Decrypt(Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("Opcnt").ToString(), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192))
        Catch ex As Exception
            WriteLogServer(ex.ToString())
            OCR_PageCount = 100
        End Try
    End Function
    ''' <summary>
    ''' Reverses Encrypt: derives a 192/8 = 24 byte key from the passphrase, salt, hash name and
    ''' iteration count, then decrypts base64 text with Rijndael in CBC mode using the ASCII bytes
    ''' of initVector, which must come to 16 bytes for the default 128-bit block. Every call site
    ''' passes the same settings used to encrypt. Returns Nothing after logging on any exception,
    ''' for example bad base64 or a wrong key.
    ''' </summary>
    Public Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            ' Convert strings defining encryption key characteristics into byte 
            ' arrays. Let us assume that strings only contain ASCII codes.
            ' If strings include Unicode characters, use Unicode, UTF7, or UTF8
            ' encoding.
            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)

            ' ASCII encoding turns any non-ASCII character into '?', so the salt and IV strings
            ' must stay plain ASCII to give the same bytes on both sides.
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)

            ' Convert our ciphertext into a byte array.
            Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

            ' First, we must create a password, from which the key will be 
            ' derived. This password will be generated from the specified 
            ' passphrase and salt value. The password will be created using
            ' the specified hash algorithm. Password creation can be done in
            ' several iterations.
            Dim password As New PasswordDeriveBytes(passPhrase, _
              saltValueBytes, hashAlgorithm, _
              passwordIterations)

            ' Use the password to generate pseudo-random bytes for the encryption
            ' key. Specify the size of the key in bytes (instead of bits).
            Dim keyBytes As Byte() = password.GetBytes(keySize / 8)

            ' Create uninitialized Rijndael encryption object.
            Dim symmetricKey As New RijndaelManaged()

            ' It is reasonable to set encryption mode to Cipher Block Chaining
            ' (CBC). Use default options for other symmetric key parameters.
            symmetricKey.Mode = CipherMode.CBC

            ' Generate decryptor from the existing key bytes and initialization 
            ' vector. Key size will be defined based on the number of the key 
            ' bytes.
            Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            ' Define memory stream which will be used to hold encrypted data.
            Dim memoryStream As New IO.MemoryStream(cipherTextBytes)

            ' Define the cryptographic stream used to decrypt the data.
            Dim cryptoStream As New CryptoStream(memoryStream, _
            decryptor, _
            CryptoStreamMode.Read)

            ' Since at this point we don't know what the size of decrypted data
            ' will be, allocate the buffer long enough to hold ciphertext;
            ' plaintext is never longer than ciphertext.
            Dim plainTextBytes As Byte() = New Byte(cipherTextBytes.Length) {}

            ' Start decrypting.
            Dim decryptedByteCount As Integer = cryptoStream.Read(plainTextBytes, _
            0, _
            plainTextBytes.Length)

            ' Close both streams.
            memoryStream.Close()
            ' Closing the streams after reading; the byte count from Read bounds the text returned
            ' below.
            cryptoStream.Close()

            ' Convert decrypted data into a string. 
            ' Let us assume that the original plaintext string was UTF8-encoded.
            Dim plainText As String = Encoding.UTF8.GetString(plainTextBytes, _
            0, _
            decryptedByteCount)

            ' Return decrypted string.
            Return plainText
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Encrypts UTF-8 text with the same key derivation and Rijndael CBC settings as Decrypt and
    ''' returns it as base64, so output from this method can be read back by Decrypt with identical
    ''' arguments. Returns Nothing after logging on any exception.
    ''' </summary>
    Public Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Try
            ' Convert strings into byte arrays.
            ' Let us assume that strings only contain ASCII codes.
            ' If strings include Unicode characters, use Unicode, UTF7, or UTF8
            ' encoding.
            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)

            ' Must match the salt bytes used in Decrypt, or the derived keys differ.
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)

            ' Convert our plaintext into a byte array.
            ' Let us assume that plaintext contains UTF8-encoded characters.
            Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)

            ' First, we must create a password, from which the key will be derived.
            ' This password will be generated from the specified passphrase and 
            ' salt value. The password will be created using the specified hash 
            ' algorithm. Password creation can be done in several iterations.
            Dim password As New PasswordDeriveBytes(passPhrase, _
              saltValueBytes, hashAlgorithm, _
              passwordIterations)

            ' Use the password to generate pseudo-random bytes for the encryption
            ' key. Specify the size of the key in bytes (instead of bits).
            Dim keyBytes As Byte() = password.GetBytes(keySize / 8)

            ' Create uninitialized Rijndael encryption object.
            Dim symmetricKey As New RijndaelManaged()

            ' It is reasonable to set encryption mode to Cipher Block Chaining
            ' (CBC). Use default options for other symmetric key parameters.
            symmetricKey.Mode = CipherMode.CBC

            ' Generate encryptor from the existing key bytes and initialization 
            ' vector. Key size will be defined based on the number of the key 
            ' bytes.
            Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

            ' Define memory stream which will be used to hold encrypted data.
            Dim memoryStream As New IO.MemoryStream()

            ' Define the cryptographic stream used to encrypt the data.
            Dim cryptoStream As New CryptoStream(memoryStream, _
            encryptor, _
            CryptoStreamMode.Write)

            ' Start encrypting.
            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)

            ' Finish encrypting.
            cryptoStream.FlushFinalBlock()

            ' Convert our encrypted data from a memory stream into a byte array.
            Dim cipherTextBytes As Byte() = memoryStream.ToArray()

            ' Close both streams.
            memoryStream.Close()
            ' The final block was already flushed, so memoryStream.ToArray above held the whole
            ' ciphertext before the streams were closed.
            cryptoStream.Close()

            ' Convert encrypted data into a base64-encoded string.
            Dim cipherText As String = Convert.ToBase64String(cipherTextBytes)

            ' Return encrypted string.
            Return cipherText
        Catch er As Exception
            WriteLogServer(er.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Calls the NewFileVersion stored procedure to record a new version of destFileid and returns
    ''' the value of its MAXVERID output, which OCR_File uses as the file name for the preserved
    ''' original. The lists are parallel by index: name, value, a flag (2 only for MAXVERID, the one
    ''' entry read back), SQL type and size. Returns Nothing after logging on any exception, which
    ''' OCR_File treats as a failure.
    ''' </summary>
    Public Function Addversion4(ByVal File_Version As Char, ByVal destFileid As String, ByVal destFilepath As String, ByVal srcFileID As String) As String
        Dim arrParam As ArrayList
        Dim arrvalue As ArrayList
        Dim arrflag As ArrayList
        Dim arrOutParam As New ArrayList
        Dim arrOutDataType As ArrayList
        Dim arrOutParamsize As ArrayList
        Try
            arrParam = New ArrayList
            arrvalue = New ArrayList
            arrflag = New ArrayList
            arrOutDataType = New ArrayList
            arrOutParamsize = New ArrayList

            arrParam.Add("FILE_VERSION")
            arrvalue.Add(File_Version)
            arrflag.Add(1)
            arrOutDataType.Add(SqlDbType.Char)
            arrOutParamsize.Add(1)

            arrParam.Add("SRCFILEID")
            arrvalue.Add(srcFileID)
            arrflag.Add(1)
            arrOutDataType.Add(SqlDbType.Char)
            arrOutParamsize.Add(15)

            arrParam.Add("DESTFILEPATH")
            arrvalue.Add(destFilepath)
            arrflag.Add(1)
            arrOutDataType.Add(SqlDbType.VarChar)
            arrOutParamsize.Add(255)

            arrParam.Add("DESTFILEID")
            arrvalue.Add(destFileid)
            arrflag.Add(1)
            arrOutDataType.Add(SqlDbType.Char)
            arrOutParamsize.Add(10)

            arrParam.Add("CURRENTUSER")
            ' Versions created here are always recorded under this fixed user code.
            arrvalue.Add("UR0001")
            arrflag.Add(1)
            arrOutDataType.Add(SqlDbType.Char)
            arrOutParamsize.Add(6)

            '==================================================================================
            'Description: Do Not allow to check-in file if some logical error.
            'In the NewFileVersion MAXVERID variable is assign as BLANK ,but because of ZEROLENGTH character is 
            'inserted.
            arrParam.Add("MAXVERID")
            ' Output parameter, so it is sent as DBNull and its result arrives in arrOutParam.
            arrvalue.Add(System.DBNull.Value)
            arrflag.Add(2)
            arrOutDataType.Add(SqlDbType.Char)
            arrOutParamsize.Add(15)

            objDB.storeProcedureNonQuery("NewFileVersion", arrParam, arrvalue, arrflag, arrOutParam, arrOutDataType, arrOutParamsize)
            ' MAXVERID is the only parameter flagged as output, so its value is at index 0.
            Dim FID As String = arrOutParam.Item(0).ToString
            arrParam.Clear()
            arrvalue.Clear()
            arrflag.Clear()
            arrOutDataType.Clear()
            arrOutParamsize.Clear()
            arrOutParam.Clear()
            Return FID
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        End Try
    End Function
    ''' <summary>
    ''' Byte size of the last OCR'd PDF, reset to 0 by StartInexing before each OCR_File call and
    ''' written to the row's FILESIZE.
    ''' </summary>
    Private fleSize As Long

    ''' <summary>
    ''' Processes up to 25 PDF rows in each of three passes: pass 0 Import rows (only when
    ''' OCRPDFImports is set), pass 1 Scan rows, pass 2 ReOCR rows. Runs only when registered or
    ''' under the 100-page limit; otherwise OCR_TrialCompleted locks OCR off. The limit is checked
    ''' once before the passes, so an unregistered count of 98 followed by a 10-page file ends at
    ''' 108.
    ''' </summary>
    Private Sub StartInexing()
        Dim dsDataSet As New DataSet()
        Try
            If OCR_Register = True Or (OCR_Register = False And OCR_PageCount < 100) Then

                Dim ArstrfileQueue() As String

                Dim j As Int16
                Dim row As DataRow

                For j = 0 To 2
                    Try

                        Using regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
                        ' A missing OCRPDFImports value compares equal to False, so the import
                        ' pass is skipped unless it is set; Exit Try disposes the key and moves to
                        ' the next pass.
                        If regKey.GetValue("OCRPDFImports") = False Then
                            If j = 0 Then Exit Try
                        End If
                        End Using

                        dsDataSet.Clear()
                        If j = 0 Then
                            objDB.cmdDataset("Select top 25 * from container where OCR_FLAG=" & Convert.ToInt16(OCR.Import) & " and " & " UPPER(DBO.GETFILEEXTENSION(FILENAME,0))='PDF'", dsDataSet, "OCR")
                        ElseIf j = 1 Then
                            objDB.cmdDataset("Select top 25 * from container where OCR_FLAG=" & Convert.ToInt16(OCR.Scan) & " and " & " UPPER(DBO.GETFILEEXTENSION(FILENAME,0))='PDF'", dsDataSet, "OCR")
                        ElseIf j = 2 Then
                            objDB.cmdDataset("Select top 25 * from container where OCR_FLAG=" & Convert.ToInt16(OCR.ReOCR) & " and " & " UPPER(DBO.GETFILEEXTENSION(FILENAME,0))='PDF'", dsDataSet, "OCR")
                        End If

                        ' An exception on one row ends the current pass, since the Try wraps the
                        ' whole row loop, but the next pass still runs.
                        For Each row In dsDataSet.Tables("OCR").Rows
                            If Not row("Fileid") Is System.DBNull.Value Then
                                Dim fleId As String
                                ' Single quotes are doubled so the id stays inside the string
                                ' literals of the updates below.
                                Dim sqlFileId As String = CStr(row.Item("FileID")).Replace("'", "''")
                                ' The row is flagged Failure before any work, so it leaves the
                                ' queue and is not retried every tick if processing throws or
                                ' stops midway; the final update overwrites this flag.
                                objDB.cmdExecuteNonQuery(String.Format("Update container set OCR_FLAG={0} where fileid ='{1}'", Convert.ToInt16(OCR.Failure), sqlFileId), Nothing, Nothing, Nothing, Nothing)

                                fleId = GetPath(CStr(row("Fileid"))).ToString

                                ' The location comes back as "storedName>name.ext"; the stored
                                ' name plus the extension from the second part forms the file name
                                ' in the Docs folder. A result without ">" has no second element,
                                ' which throws and ends the pass.
                                ArstrfileQueue = fleId.Split(">"c)
                                If InStr(ArstrfileQueue(1).ToString, ".") <> 0 Then
                                    strExt = Path.GetExtension(ArstrfileQueue(1))
                                Else
                                    strExt = ""
                                End If
                                If strExt.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                                    ' "False" in the first part means GetPath could not resolve
                                    ' the file, including its own failure result "False>False".
                                    If ArstrfileQueue(0).ToString <> "False" Then

                                        fleSize = 0
                                        If j = 0 Then
                                            valOCR = OCR_File(String.Format("{0}\{1}{2}", strPhysicalLoc, ArstrfileQueue(0), strExt), OCR.Import, CStr(row("FileID")), ArstrfileQueue(0))
                                        ElseIf j = 1 Then
                                            valOCR = OCR_File(String.Format("{0}\{1}{2}", strPhysicalLoc, ArstrfileQueue(0), strExt), OCR.Scan, CStr(row("FileID")), ArstrfileQueue(0))
                                        ElseIf j = 2 Then
                                            valOCR = OCR_File(String.Format("{0}\{1}{2}", strPhysicalLoc, ArstrfileQueue(0), strExt), OCR.ReOCR, CStr(row("FileID")), ArstrfileQueue(0), True)
                                        End If
                                        ' Import and ReOCR successes created a new version, so the
                                        ' row also gets a version note; Scan successes only update
                                        ' size and flag.
                                        If (j = 0 OrElse j = 2) AndAlso valOCR = OCR.OCRed Then
                                            objDB.cmdExecuteNonQuery(String.Format("Update container set OCR_FLAG={0},VERSIONNOTE='{1}',FILESIZE={2} where fileid ='{3}'", Convert.ToInt16(valOCR), "Automatic version created by OCR process", fleSize, sqlFileId), Nothing, Nothing, Nothing, Nothing)
                                        ElseIf valOCR = OCR.OCRed Then
                                            objDB.cmdExecuteNonQuery(String.Format("Update container set OCR_FLAG={0},FILESIZE={1} where fileid ='{2}'", Convert.ToInt16(valOCR), fleSize, sqlFileId), Nothing, Nothing, Nothing, Nothing)
                                        Else
                                            objDB.cmdExecuteNonQuery(String.Format("Update container set OCR_FLAG={0} where fileid ='{1}'", Convert.ToInt16(valOCR), sqlFileId), Nothing, Nothing, Nothing, Nothing)
                                        End If
                                    Else

                                        WriteLogServer(String.Format("Update container set OCR_FLAG={0} where fileid ='{1}'", Convert.ToInt16(OCR.Failure), sqlFileId))

                                        objDB.cmdExecuteNonQuery(String.Format("Update container set OCR_FLAG={0} where fileid ='{1}'", Convert.ToInt16(OCR.Failure), sqlFileId), Nothing, Nothing, Nothing, Nothing)
                                    End If

                                    ' Saved after every PDF row so the count survives a crash or
                                    ' an unexpected stop.
                                    If Not OCR_Register Then
                                        Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", Encrypt(CStr(OCR_PageCount), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192))
                                    End If
                                End If

                            End If
                        Next

                    Catch ex As Exception
                        WriteLogServer(ex.ToString())
                    End Try
                Next
                ' Run once after all three passes, only when OCR was allowed.
                objDB.MemoryRefresh()
            Else
                OCR_TrialCompleted()
            End If
            dsDataSet.Dispose()
            OptimizeMemory()
            ' Connection opened by the timer callback is closed here after each pass set.
            objDB.closeConnection()
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        Finally
            ' Also cleared by the timer callback; either way the next tick can start a new pass.
            blnIndexingIsRunning = False
        End Try
    End Sub
    ''' <summary>
    ''' Called when the unregistered page limit is reached. For an install whose OFLAG is "THREE"
    ''' the licence is checked again, and if it still fails the count is pinned at 100. Any other
    ''' state is rewritten to "TWO", the count is saved as 100 and OCR is switched off in the
    ''' setting table, which makes later IsRegister calls return False at once.
    ''' </summary>
    Public Sub OCR_TrialCompleted()
        Try
            Dim valRegister As String = CStr(Registry.LocalMachine.OpenSubKey("Software\SYSDK").GetValue("OFLAG"))
            valRegister = Decrypt(valRegister, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
            Dim cout As String
            If valRegister = "THREE" Then
                ' Refreshes the shared flag, so a licence key added since startup lets
                ' StartInexing resume on the next tick.
                OCR_Register = IsRegister()
                If OCR_Register = False Then
                    OCR_PageCount = 100
                    cout = Encrypt("100", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", cout)
                End If

            Else
                valRegister = Encrypt("TWO", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.OpenSubKey("Software\SYSDK", True).SetValue("OFLAG", valRegister)
                OCR_PageCount = 100
                cout = Encrypt("100", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192)
                Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("Opcnt", cout)
                objDB.cmdExecuteNonQuery("update setting set OCREnable = 0", Nothing, Nothing, Nothing, Nothing)
            End If
        Catch ex As Exception
            WriteLogServer(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Asks Windows to trim the process working set after large imaging work; failures are ignored
    ''' because this only affects memory use.
    ''' </summary>
    Public Sub OptimizeMemory()
        Try
            Dim GetProcess As System.Diagnostics.Process = System.Diagnostics.Process.GetCurrentProcess()
            SetProcessWorkingSetSize(GetProcess.Handle, -1, -1)
        Catch ex As Exception


        End Try

    End Sub

End Class
