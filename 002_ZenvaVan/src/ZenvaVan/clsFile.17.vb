' Sets up shared clsFile state: a dataset holding one table with string columns Name and
' Description, and the security and owner IDs given to the constructor. Both live in shared
' fields, so every instance and all shared code see the same values.
Imports MelraNexVB
Imports GalbeRio
Imports Microsoft.VisualBasic

Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports DevExpress.XtraEditors
Namespace ZenvaVan
Partial Public Class clsFile
    Private Delegate Sub DisplayForm(ByVal dt As DataTable)
    Private Delegate Sub Display(ByVal intNo As Integer, ByVal intLength As Integer)
    Enum OpenMode
        Append
        Reorder
        Split

        other
        Addins
    End Enum
    '''-------------------------------------------------------------------------
    ''' <summary>
    ''' Its used to declare NotDoneFileFolder table to check folders id having invalid characters or not
    ''' </summary>
    '''-------------------------------------------------------------------------
    Public Shared Sub NotDoneFileFolderTable()
        Dim DtCustomer As New DataTable
        Dim _DCs(1) As DataColumn
        Try
            _DCs(0) = New DataColumn("Name", Type.GetType("System.String"))
            _DCs(1) = New DataColumn("Description", Type.GetType("System.String"))

            DtCustomer.Columns.AddRange(_DCs)

            ' Each call replaces the dataset, discarding any rows added to the previous table.
            dsNotDoneFileFolders = New DataSet
            dsNotDoneFileFolders.Tables.Add(DtCustomer)

        Catch ex As Exception
            ' Errors are logged and shown only when show_error is set, and are not rethrown.
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)

        End Try
    End Sub

    Public Sub New(Optional ByVal StrSecID As String = Nothing, Optional ByVal strOid As String = Nothing)

        ' These are shared fields, so the last instance constructed sets them for all instances,
        ' and omitted arguments reset them to Nothing.
        clsFile.strSecurityID = StrSecID
        clsFile.strOwnerId = strOid

    End Sub

End Class
End Namespace
