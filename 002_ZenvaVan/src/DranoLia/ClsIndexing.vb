Imports Microsoft.Search.Interop
Imports System.ServiceProcess
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Management
Imports DevExpress.XtraEditors
Namespace DranoLia
Public Class ClsIndexing

    Public Function CreateIndexing(ByVal strPath As String) As Boolean
        Try
            ' If the registry key is missing, OpenSubKey gives Nothing and the call throws into
            ' the Catch, so the method returns False; a missing value gives Nothing, which CBool
            ' turns into False.
            Dim rw As Boolean = CBool(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DonotPromptIdx"))
            If rw Then Return False
            Dim objCatalogManager As CSearchCatalogManager
            Dim objIncludeExcludeMgr As CSearchCrawlScopeManager

            If CheckServiceRunning() Then
                Dim objManager As CSearchManager = New CSearchManager()
                objCatalogManager = objManager.GetCatalog("SystemIndex")
                objIncludeExcludeMgr = objCatalogManager.GetCrawlScopeManager()
                strPath = strPath & "\"
                ' A rule is added only when the URL is not already in crawl scope, so repeated
                ' calls do not stack duplicate rules.
                If objIncludeExcludeMgr.IncludedInCrawlScope("file:///" & strPath) = 0 Then
                    objIncludeExcludeMgr.AddUserScopeRule("file:///" & strPath, 1, 1, 1)
                    objIncludeExcludeMgr.SaveAll()
                End If
            Else
                WriteLog("Microsoft Windows Search not install or not running.")
                Return False
            End If
            Return True
        Catch ex As Exception
            ' InStr returns the match position, so any nonzero value counts as True; only
            ' access-denied errors show the warning, but every error is logged.
            If InStr(ex.ToString, "Access is denied.") Then
                XtraMessageBox.Show(Message("A217"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    Public Function RemoveIndexing(ByVal strPath As String) As Boolean
        Try
            ' Unlike CreateIndexing, this never prompts to enable the service; it returns False
            ' when the path is empty or the WSearch start mode is Disabled.
            If (strPath Is Nothing OrElse strPath.Length = 0) Or Not ServiceStatus() Then Return False
            strPath = strPath & "\"

            Dim objManager As CSearchManager = New CSearchManager()
            Dim objCatalogManager As CSearchCatalogManager
            Dim objIncludeExcludeMgr As CSearchCrawlScopeManager

            objCatalogManager = objManager.GetCatalog("SystemIndex")
            objIncludeExcludeMgr = objCatalogManager.GetCrawlScopeManager()

            strPath = strPath.ToLower()
            objIncludeExcludeMgr.RemoveScopeRule("file:///" & strPath)
            objIncludeExcludeMgr.SaveAll()
            Return True
        Catch ex As Exception
            If InStr(ex.ToString, "Access is denied.") Then
                XtraMessageBox.Show(Message("A217"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns the result of CreateIndexing; the False result of RemoveIndexing is not passed
    ''' on. blnFlg suppresses the access-denied warning.
    ''' </summary>
    Public Function Reindexing(ByVal strPath As String, Optional ByVal blnFlg As Boolean = False) As Boolean
        Try
            RemoveIndexing(strPath)
            Return CreateIndexing(strPath)
        Catch ex As Exception
            If InStr(ex.ToString, "Access is denied.") <> 0 AndAlso Not blnFlg Then
                XtraMessageBox.Show(Message("A217"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    Public Function GetContentSearch(ByVal strSearchString As String, ByVal strPath As String, ByVal SearchPara As String) As DataSet

        Dim cmd As OleDbCommand
        Dim adp As OleDbDataAdapter
        Dim ds As DataSet
        Dim con As OleDbConnection
        Dim strSearchQuery As String
        Try
            Dim strValues() As String
            Dim strTargetCriteria As String
            Dim intCounter As Integer
            ' Doubling single quotes keeps the search terms and the path inside the quoted SQL
            ' literals built below.
            strSearchString = Replace(strSearchString, "'", "''")
            strPath = Replace(strPath, "'", "''")
            con = New OleDbConnection()
            con.ConnectionString = "provider=Search.CollatorDSO.1;" & _
                        "EXTENDED PROPERTIES='" & "Application=Windows';"
            con.Open()
            ' SearchPara chooses how the words combine: "Any" joins them with Or, "All" joins them
            ' with AND, and "Exact" treats the whole string as one phrase. With any other value
            ' the query stays Nothing and the command fails into the Catch.
            If SearchPara = "Any" Then
                Dim strSearchStringText As String = strSearchString
                ' Splitting on single spaces means consecutive spaces produce empty terms, each
                ' becoming CONTAINS('%%').
                strValues = strSearchStringText.Split(CChar(" "))

                'iterate through array and build search targets, delimited by "Or"
                For intCounter = 0 To strValues.Length - 1
                    If intCounter = 0 Then
                        ' For "red car", the loop builds CONTAINS('%red%')  Or CONTAINS('%car%').
                        strTargetCriteria = "CONTAINS('%" + strValues(intCounter).ToString() + "%') "
                    Else
                        strTargetCriteria = strTargetCriteria + " Or CONTAINS('%" + strValues(intCounter).ToString() + "%')"

                    End If
                Next intCounter
                ' The scope clause limits results to items under the folder, for example scope
                ' ='file:C:\Docs'.
                strSearchQuery = "SELECT System.ItemPathDisplay,System.ItemNameDisplay FROM SYSTEMINDEX WHERE (" + strTargetCriteria.ToString() + ") AND scope ='file:" & strPath & "'"

            ElseIf SearchPara = "All" Then
                Dim strSearchStringText As String = strSearchString
                strValues = strSearchStringText.Split(CChar(" "))

                'iterate through array and build search targets, delimited by "AND"
                For intCounter = 0 To strValues.Length - 1
                    If intCounter = 0 Then
                        strTargetCriteria = "CONTAINS('%" + strValues(intCounter).ToString() + "%') "
                    Else
                        strTargetCriteria = strTargetCriteria + " AND CONTAINS('%" + strValues(intCounter).ToString() + "%')"
                    End If
                Next intCounter
                strSearchQuery = "SELECT System.ItemPathDisplay,System.ItemNameDisplay FROM SYSTEMINDEX WHERE (" + strTargetCriteria.ToString() + ") AND scope ='file:" & strPath & "'"

            ElseIf SearchPara = "Exact" Then
                ' Wrapping the string in double quotes inside CONTAINS asks Windows Search to
                ' match the words as one phrase.
                strSearchQuery = "SELECT System.ItemPathDisplay,System.ItemNameDisplay FROM SYSTEMINDEX WHERE CONTAINS('" + """" + strSearchString.ToString() + """') and scope ='file:" & strPath & "'"
            End If


            cmd = New OleDbCommand((strSearchQuery), con)
            ' Fill copies all rows into the DataSet, so disposing the connection in Finally does
            ' not affect the returned data.
            adp = New OleDbDataAdapter(cmd.CommandText, con)
            ds = New DataSet()
            'Fill the Dataset
            adp.Fill(ds)

            'Return the DataSet
            Return (ds)

        Catch ex As Exception
            ' After logging, the function ends without a Return, so a failed search yields
            ' Nothing.
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        Finally
            If con IsNot Nothing Then con.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the service is already Running. When it is Stopped, a start is
    ''' requested but the function ends without an explicit Return, so that call yields False.
    ''' </summary>
    Public Function CheckServiceRunning() As Boolean
        Try
            If EnableIndexService() = False Then Return False

            ' ServiceController uses the display name "Windows Search", while the WMI lookups use
            ' the service name WSearch.
            Dim sc As New ServiceController("Windows Search")
            If sc.Status = ServiceProcess.ServiceControllerStatus.Stopped Then
                sc.Start()
            ElseIf sc.Status = ServiceProcess.ServiceControllerStatus.Running Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks only the start mode through WMI, not whether the service is running; any lookup
    ''' failure returns False.
    ''' </summary>
    Public Function ServiceStatus() As Boolean
        Dim service As ManagementObject
        Try
            service = New ManagementObject("Win32_Service.Name='WSearch'")
            service.Get()
            If service("StartMode").ToString = "Disabled" Then
                WriteLog("Windows search serive is disable.")
                Return False
            End If
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return False
        Finally
            service.Dispose()
        End Try
    End Function

    Public Function EnableIndexService() As Boolean
        Dim theService As ManagementObject = Nothing
        Try
            ' Once the do-not-prompt flag is stored, the method returns True without looking at
            ' the service, so CheckServiceRunning goes straight to the ServiceController check.
            If Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro").GetValue("DonotPromptIdx") <> False Then Return True
            theService = _
            New ManagementObject("Win32_Service.Name='WSearch'")
            theService.Get()
            If theService("StartMode").ToString = "Disabled" Then
                Dim frmM As New frmMsg("It seems that the windows search service necessary for full text indexing is not running." & vbCrLf & vbCrLf & _
                    "Do you want Melranex to attempt to start this service?", "&YES, try it", "&NO, disable Indexing")
                Dim dlgRes As DialogResult = frmM.ShowDialog()
                frmM.Dispose()

                ' An OK result from the dialog stands for the YES button; any other result stores
                ' the flag, so later CreateIndexing calls return False immediately.
                If dlgRes = Windows.Forms.DialogResult.OK Then
                    Dim inParams As ManagementBaseObject = theService.GetMethodParameters("ChangeStartMode")
                    inParams("StartMode") = "Automatic"
                    Dim outParams As ManagementBaseObject = theService.InvokeMethod("ChangeStartMode", inParams, Nothing)
                    ' A ChangeStartMode ReturnValue of 0 means success and falls through to Return
                    ' True. This changes only the start mode; starting the service is left to
                    ' CheckServiceRunning.
                    If outParams.Properties("ReturnValue").Value.ToString = 0 Then
                    Else
                        XtraMessageBox.Show(Message("A217"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return False
                    End If
                Else
                    ' The key is opened writable to store the string "True", which CBool in
                    ' CreateIndexing reads back as True.
                    Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DonotPromptIdx", "True")
                End If
            End If
            Return True
        Catch ex As Exception
            If InStr(ex.ToString, "Access is denied.") Then
                XtraMessageBox.Show(Message("A217"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            WriteLog(ex.ToString)
            Return False
        Finally
            If theService IsNot Nothing Then theService.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' The count is NumberOfItems for the whole SystemIndex catalog and is not narrowed to strpath;
    ''' on failure the function returns 0, the UInt32 default.
    ''' </summary>
    Public Function GetIndexFileCount(strpath As String) As UInt32
        Dim objManager As CSearchManager
        Dim objCatalogManager As CSearchCatalogManager
        Dim objIncludeExcludeMgr As CSearchCrawlScopeManager

        Dim NumFiles As UInt32
        Try

            objManager = New CSearchManager()

            objCatalogManager = objManager.GetCatalog("SystemIndex")
            objIncludeExcludeMgr = objCatalogManager.GetCrawlScopeManager()


            NumFiles = objCatalogManager.NumberOfItems()
            Return NumFiles

        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MessageBox.Show(ex.ToString)
        End Try
    End Function
End Class
End Namespace
