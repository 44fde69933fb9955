' Wraps the Windows shell file-operation API to copy, move, recycle or permanently delete files.
' Every public method fills in one shared SHFILEOPSTRUCT and passes it to the ANSI entry point.
' Fields a method does not set keep whatever the previous call left in them. Exceptions are shown
' in a message box only when show_error is set.
Imports System.Runtime.InteropServices
Imports GalbeRio
Namespace ZenvaVan
Public Class SHFileOperation
    ''' <summary>
    ''' The structure is passed by reference, and its string fields are marshalled as ANSI to match
    ''' the SHFileOperationA entry point.
    ''' </summary>
    <DllImport("shell32.dll", EntryPoint:="SHFileOperationA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SHFileOperation(ByRef lpFileOp As SHFILEOPSTRUCT) As Integer
    End Function
    ''' <summary>
    ''' Holds both operation codes, which are assigned to wFunc, and flag bits, which are ORed into
    ''' fFlags.
    ''' </summary>
    Private Enum FO_Func As Short
        FO_COPY = &H2
        FO_DELETE = &H3
        FO_MOVE = &H1
        FO_SILENT = &H4
        FOF_ALLOWUNDO = &H40
        FOF_NOCONFIRMATION = &H10
        FOF_NOCONFIRMMKDIR = &H200
        FOF_NOERRORUI = &H400
    End Enum
    Private Structure SHFILEOPSTRUCT
        Dim hwnd As Integer
        Dim wFunc As Integer
        Dim pFrom As String
        Dim pTo As String
        Dim fFlags As Short
        Dim fAnyOperationsAborted As Boolean
        Dim hNameMappings As Integer
        Dim lpszProgressTitle As String
    End Structure

    ''' <summary>
    ''' Shared by all methods and never reset, so the title and pTo can carry over from an earlier
    ''' call.
    ''' </summary>
    Private Shared ShFile As SHFILEOPSTRUCT

    Public Shared Sub Copy(ByVal src As String, ByVal dest As String)
        Try
            ShFile.lpszProgressTitle = "Docsvault copying..."
            ShFile.wFunc = FO_Func.FO_COPY
            ' The shell expects a double-null-terminated list, so one appended vbNullChar plus the
            ' marshaller's own terminator ends the list.
            ShFile.pFrom = src & vbNullChar
            ShFile.pTo = dest & vbNullChar
            ShFile.fFlags = FO_Func.FOF_NOCONFIRMMKDIR
            ' The shell's return code is discarded, so a failed copy raises no exception here.
            SHFileOperation(ShFile)
        Catch ex As Exception
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Public Shared Sub Move(ByVal src As String, ByVal dest As String)
        Try
            ShFile.lpszProgressTitle = "Docsvault moving..."
            ShFile.wFunc = FO_Func.FO_MOVE
            ShFile.pFrom = src & vbNullChar
            ShFile.pTo = dest & vbNullChar
            ShFile.fFlags = FO_Func.FOF_NOCONFIRMMKDIR
            SHFileOperation(ShFile)
        Catch ex As Exception
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Public Shared Function MoveToRecycleBin(ByVal src As String) As Boolean
        Try
            ShFile.lpszProgressTitle = "Docsvault deleting..."
            ShFile.wFunc = FO_Func.FO_DELETE
            ShFile.pFrom = src & vbNullChar
            ShFile.pTo = vbNullChar
            ' FOF_ALLOWUNDO sends the items to the Recycle Bin instead of deleting them outright.
            ShFile.fFlags = FO_Func.FOF_ALLOWUNDO
            ' True only when the shell reports success.
            Return SHFileOperation(ShFile) = 0
        Catch ex As Exception
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Public Shared Function MoveToRecycleBinSuppress(ByVal src As String) As Boolean
        Try
            ShFile.wFunc = FO_Func.FO_DELETE
            ShFile.pFrom = src & vbNullChar
            ShFile.pTo = vbNullChar
            ' The combined flags suppress progress, confirmation and error dialogs.
            ShFile.fFlags = FO_Func.FOF_ALLOWUNDO Or FO_Func.FO_SILENT Or FO_Func.FOF_NOCONFIRMATION Or FO_Func.FOF_NOERRORUI
            SHFileOperation(ShFile)
            ' Returns True whenever the call does not throw, whatever result the shell reports.
            Return True
        Catch ex As Exception
            If show_error Then MsgBox(ex.ToString)
            Return False
        End Try
    End Function
    Public Shared Sub DeletePermanent(ByVal src As String)

        Try
            ShFile.lpszProgressTitle = "Docsvault deleting..."
            ShFile.wFunc = FO_Func.FO_DELETE
            ShFile.pFrom = src & vbNullChar
            ' With no flags set, the deletion cannot be undone and the shell may ask for
            ' confirmation.
            ShFile.fFlags = 0
            SHFileOperation(ShFile)
        Catch ex As Exception
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
End Class
End Namespace
