' Manages the Windows Search crawl scope for a document folder and queries the system index for
' it. CreateIndexing, RemoveIndexing and Reindexing add or remove a user scope rule in the
' "SystemIndex" catalog. The scope URL is either a file: URL or an otfs URL built from the current
' user's SID, depending on the DocsLocation_Local value under the server registry key. Before
' adding, CheckServiceRunning calls EnableIndexService, which may ask to switch the WSearch
' service from Disabled to Automatic, or store DonotPromptIdx so later CreateIndexing calls return
' at once. GetContentSearch runs SQL against the index over OLE DB, and errors throughout are
' logged through WriteLogServer rather than rethrown.
Imports System.IO
Imports System.DirectoryServices
Imports Microsoft.Search.Interop
Imports System.Data.OleDb
Imports System.ServiceProcess
Imports Microsoft.Win32
Imports GalbeRio

Namespace ZenvaVan

    Public Class ClsIndexing

        ''' <summary>
        ''' Returns True once the folder is in crawl scope, whether newly added or already there.
        ''' Returns False when the service is unavailable or an error occurs. When DonotPromptIdx is
        ''' set, Exit Function returns the default False without touching the index. An "Access is
        ''' denied." exception shows a warning and then ends the whole application with End.
        ''' </summary>
        Public Function CreateIndexing(ByVal strPath As String) As Boolean
            Try
                ' A missing value reads as Nothing, which CType turns into False. A missing key
                ' makes OpenSubKey return Nothing, so the call throws and the catch below logs it.
                Dim IsPromptIdx As Boolean = CType(Registry.LocalMachine.OpenSubKey("Software\Melranex\TORRIVEL\Server").GetValue("DonotPromptIdx"), Boolean)
                If IsPromptIdx Then
                    Exit Function
                End If

                ' This may show the enable-indexing prompt before any scope rule is touched.
                If CheckServiceRunning() Then

                    Dim ISearchManager As New CSearchManager
                    Dim sysIdx As CSearchCatalogManager = ISearchManager.GetCatalog("SystemIndex")
                    Dim ISearchScopeManager As CSearchCrawlScopeManager = sysIdx.GetCrawlScopeManager

                    strPath = strPath & "\"

                    ' The Object-to-Boolean comparison is late bound, so a missing value compares
                    ' as not True and the otfs branch is taken.
                    If Registry.LocalMachine.OpenSubKey("Software\Melranex\TORRIVEL\Server").GetValue("DocsLocation_Local") = True Then
                        ' Checking IncludedInCrawlScope first keeps a second identical rule from
                        ' being added.
                        If ISearchScopeManager.IncludedInCrawlScope("file:///" & strPath) = False Then
                            ISearchScopeManager.AddUserScopeRule("file:///" & strPath, 1, 1, 1)
                        End If

                    Else
                        Dim winID As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent
                        ' The otfs URL is "{SID}/" followed by the path with every double
                        ' backslash removed. For example, "\\srv\share\" becomes "srv\share\".
                        If ISearchScopeManager.IncludedInCrawlScope("otfs://{" & winID.User.Value.ToString() & "}/" & strPath.Replace("\\", "")) = False Then
                            ISearchScopeManager.AddUserScopeRule("otfs://{" & winID.User.Value.ToString() & "}/" & strPath.Replace("\\", ""), 1, 1, 1)
                        End If
                    End If
                    ' Rule changes are committed only by SaveAll; without it the added rule would
                    ' not be persisted.
                    ISearchScopeManager.SaveAll()
                Else
                    WriteLogServer("Microsoft Windows Search is not installed or not running.")
                    Return False
                End If
                Return True
            Catch ex As Exception
                ' Permission failures are recognised by matching the exception text, not by the
                ' exception type.
                If InStr(ex.ToString, "Access is denied.") Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A217"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End
                End If
                WriteLogServer(ex.ToString)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Mirrors CreateIndexing but lowercases the path before building the URL. It returns the
        ''' default False without acting for an empty path or a disabled service. On "Access is
        ''' denied." it warns but, unlike CreateIndexing, does not end the application.
        ''' </summary>
        Public Function RemoveIndexing(ByVal strPath As String) As Boolean
            Try
                ' Or does not short-circuit, so ServiceStatus is queried on every call, even when
                ' the path is Nothing.
                If strPath Is Nothing OrElse strPath.Length = 0 Or ServiceStatus() = False Then
                    Exit Function
                End If

                strPath = strPath & "\"

                Dim ISearchManager As New CSearchManager
                Dim sysIdx As CSearchCatalogManager = ISearchManager.GetCatalog("SystemIndex")
                Dim ISearchScopeManager As CSearchCrawlScopeManager = sysIdx.GetCrawlScopeManager()
                strPath = strPath.ToLower
                If Registry.LocalMachine.OpenSubKey("Software\Melranex\TORRIVEL\Server").GetValue("DocsLocation_Local") = True Then
                    ISearchScopeManager.RemoveScopeRule("file:///" & strPath)
                Else
                    Dim winID As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent
                    ISearchScopeManager.RemoveScopeRule("otfs://{" & winID.User.Value.ToString() & "}/" & strPath.Replace("\\", ""))

                End If
                ISearchScopeManager.SaveAll()
                Return True
            Catch ex As Exception
                If InStr(ex.ToString, "Access is denied.") Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A217"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If

                WriteLogServer(ex.ToString)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' RemoveIndexing catches its own errors, so the result of CreateIndexing decides the
        ''' return value. Passing blnFlg as True suppresses the warning box in this method's own
        ''' handler only.
        ''' </summary>
        Public Function Reindexing(ByVal strPath As String, Optional ByVal blnFlg As Boolean = False) As Boolean
            Try
                RemoveIndexing(strPath)
                Return CreateIndexing(strPath)
            Catch ex As Exception
                If InStr(ex.ToString, "Access is denied.") Then
                    If blnFlg = False Then
                        DevExpress.XtraEditors.XtraMessageBox.Show(Message("A217"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                End If

                WriteLogServer(ex.ToString)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Builds Windows Search SQL from the search mode. "Any" ORs one CONTAINS term per
        ''' space-separated word, "All" ANDs them, and "Exact" wraps the whole string in double
        ''' quotes as a phrase. Results are limited to scope 'file:'+strPath. For example, "red car"
        ''' with "All" gives WHERE (CONTAINS('%red%')  AND CONTAINS('%car%')) AND scope
        ''' ='file:C:\Docs'. Returns a DataSet of display path and name, or Nothing after an error.
        ''' </summary>
        Public Function GetContentSearch(ByVal strSearchString As String, ByVal strPath As String, ByVal SearchPara As String) As DataSet
            Dim ObjOleDbConnection As New OleDbConnection
            Dim objOleDbCommand As OleDbCommand = Nothing
            Dim objOleDbDataAdapter As OleDbDataAdapter = Nothing
            Try
                ' Search.CollatorDSO is the Windows Search OLE DB provider; the connection must be
                ' open before the adapter fills.
                ObjOleDbConnection.ConnectionString = "provider=Search.CollatorDSO.1;EXTENDED PROPERTIES='Application=Windows';"
                ObjOleDbConnection.Open()

                Dim strResult As String
                Dim strQuery As String
                If SearchPara = "Any" Then
                    ' Splitting on a single space means two adjacent spaces yield an empty word,
                    ' which becomes CONTAINS('%%').
                    Dim arrsearch() = strSearchString.Split(" ")
                    For i As Integer = 0 To arrsearch.Length - 1
                        If i = 0 Then
                            strQuery = ("CONTAINS('%" & EscapeQuote(arrsearch(i).ToString) & "%') ")

                        Else
                            strQuery = strQuery & " Or " & "CONTAINS('%" & EscapeQuote(arrsearch(i).ToString) & "%')"
                        End If
                    Next
                    strResult = "SELECT System.ItemPathDisplay,System.ItemNameDisplay FROM SYSTEMINDEX WHERE (" & strQuery.ToString & ") AND scope ='file:" & EscapeQuote(strPath) & "'"
                ElseIf SearchPara = "All" Then
                    Dim arrsearch() = strSearchString.Split(" ")
                    For i As Integer = 0 To arrsearch.Length - 1
                        If i = 0 Then
                            strQuery = ("CONTAINS('%" & EscapeQuote(arrsearch(i).ToString) & "%') ")
                        Else
                            strQuery = strQuery & " AND " & "CONTAINS('%" & EscapeQuote(arrsearch(i).ToString) & "%')"
                        End If
                    Next
                    strResult = "SELECT System.ItemPathDisplay,System.ItemNameDisplay FROM SYSTEMINDEX WHERE (" & strQuery.ToString & ") AND scope ='file:" & EscapeQuote(strPath) & "'"
                ElseIf SearchPara = "Exact" Then
                    strResult = "SELECT System.ItemPathDisplay,System.ItemNameDisplay FROM SYSTEMINDEX WHERE CONTAINS('""" & EscapeQuote(strSearchString.ToString) & """') and scope ='file:" & EscapeQuote(strPath) & "'"

                End If
                objOleDbCommand = New OleDbCommand(strResult, ObjOleDbConnection)
                ' The adapter is built from the command's text and the shared connection.
                objOleDbDataAdapter = New OleDbDataAdapter(objOleDbCommand.CommandText, ObjOleDbConnection)

                Dim objDataSet As New DataSet
                objOleDbDataAdapter.Fill(objDataSet)

                Return objDataSet
            Catch ex As Exception
                WriteLogServer(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            Finally
                ' The Finally block disposes the adapter, the command and then the connection on
                ' both paths. The returned DataSet already holds the filled rows and stays usable.
                If objOleDbDataAdapter IsNot Nothing Then objOleDbDataAdapter.Dispose()
                If objOleDbCommand IsNot Nothing Then objOleDbCommand.Dispose()
                ObjOleDbConnection.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Doubling single quotes keeps a value inside its SQL string literal; for example, O'Neil
        ''' becomes 'O''Neil'. Nothing is passed through unchanged.
        ''' </summary>
        Private Function EscapeQuote(ByVal strValue As String) As String
            If strValue Is Nothing Then Return strValue
            Return strValue.Replace("'", "''")
        End Function

        ''' <summary>
        ''' Returns True only when the "Windows Search" service is already Running. A Stopped
        ''' service is started, and that path has no Return, so the call yields the default False.
        ''' Any pending state also returns False.
        ''' </summary>
        Public Function CheckServiceRunning() As Boolean
            Try
                If EnableIndexService() = False Then
                    Return False
                End If
                Dim objService As ServiceController
                objService = New ServiceController("Windows Search")

                If objService.Status = ServiceControllerStatus.Stopped Then
                    objService.Start()
                ElseIf objService.Status = ServiceControllerStatus.Running Then
                    Return True
                Else
                    Return False
                End If
            Catch ex As Exception

                WriteLogServer(ex.ToString)
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Reports only whether WSearch's WMI StartMode is something other than Disabled; a stopped
        ''' but enabled service still gives True.
        ''' </summary>
        Public Function ServiceStatus() As Boolean
            Dim objService As System.Management.ManagementObject = Nothing
            Try
                objService = New System.Management.ManagementObject("Win32_Service.Name='WSearch'")
                objService.Get()

                If objService("StartMode").ToString() = "Disabled" Then
                    WriteLogServer("Windows search serive is disable.")
                    Return False
                Else
                    Return True
                End If
            Catch ex As Exception
                WriteLogServer(ex.ToString)
                Return False
            Finally
                objService.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Acts only while DonotPromptIdx is not True; a missing value compares equal to False, so
        ''' it also acts. If the service is Disabled, the user is asked. Accepting sets StartMode to
        ''' Automatic through WMI and returns False if that fails. Declining stores DonotPromptIdx
        ''' and returns True. The service is not started here; CheckServiceRunning starts it
        ''' afterwards.
        ''' </summary>
        Public Function EnableIndexService() As Boolean
            Dim objService As System.Management.ManagementObject = Nothing
            Try
                If Registry.LocalMachine.OpenSubKey("Software\Melranex\TORRIVEL\Server").GetValue("DonotPromptIdx") = False Then
                    objService = New System.Management.ManagementObject("Win32_Service.Name='WSearch'")
                    objService.Get()

                    If objService("StartMode").ToString() = "Disabled" Then
                        Dim frmMsg As New frmMsg(Message("IN7"), "&YES, try it", "&NO, disable Indexing")
                        Dim Dresult As DialogResult = frmMsg.ShowDialog()

                        If Dresult = Windows.Forms.DialogResult.OK Then
                            Dim InputPara As System.Management.ManagementBaseObject = objService.GetMethodParameters("ChangeStartMode")
                            InputPara("StartMode") = "Automatic"
                            Dim Result As System.Management.ManagementBaseObject = objService.InvokeMethod("ChangeStartMode", InputPara, Nothing)
                            MessageBox.Show(Result.Properties("ReturnValue").Value.ToString)
                            ' ReturnValue is compared as a number, so "0" means success and any
                            ' other code takes the warning path.
                            If Result.Properties("ReturnValue").Value.ToString <> 0 Then
                                DevExpress.XtraEditors.XtraMessageBox.Show(Message("A217"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                Return False
                            End If
                        Else
                            ' The key is reopened writable. CreateIndexing later reads the string
                            ' "True" through CType as Boolean True and exits early.
                            Registry.LocalMachine.OpenSubKey("Software\Melranex\TORRIVEL\Server", True).SetValue("DonotPromptIdx", "True")
                        End If

                    End If
                    objService.Dispose()
                    Return True
                End If
                Return True
            Catch ex As Exception
                If InStr(ex.ToString, "Access is denied.") Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Message("A217"), strDVTitleServer, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                WriteLogServer(ex.ToString)
                Return False
            Finally
                If objService IsNot Nothing Then objService.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Returns the item count of the whole SystemIndex catalog. After an error it logs and
        ''' returns the Integer default of 0.
        ''' </summary>
        Public Function GetIndexFileCount(ByVal strpath As String) As Integer
            Try

                Dim ISearchManager As New CSearchManager
                Dim sysIdx As CSearchCatalogManager = ISearchManager.GetCatalog("SystemIndex")
                Dim ISearchScopeManager As CSearchCrawlScopeManager = sysIdx.GetCrawlScopeManager()
                Return sysIdx.NumberOfItems
            Catch ex As Exception
                WriteLogServer(ex.ToString)
                If show_error = True Then
                    MessageBox.Show(ex.ToString)
                End If
            End Try
        End Function
    End Class

End Namespace
