Imports System.Runtime.InteropServices

' Windows service-control and user32 declarations that frmAdvSetting.3/.5/.8 call (advapi32,
' kernel32, user32). These DLLs exist only on Windows; elsewhere the calls throw and the
' callers' own Try blocks handle it.
Partial Public Class frmAdvSetting

    ''' <summary>
    ''' Standard access rights shared by all securable objects. They are combined with
    ''' object-specific rights when an access mask is built.
    ''' </summary>
    Private Const STANDARD_RIGHTS_REQUIRED As Integer = &HF0000

    ''' <summary>
    ''' The values match the native SC_ACTION_TYPE codes that the service manager reads.
    ''' </summary>
    Public Enum SC_ACTION_TYPE As Integer
        SC_ACTION_NONE = 0
        SC_ACTION_RESTART = 1
        SC_ACTION_REBOOT = 2
        SC_ACTION_RUN_COMMAND = 3
    End Enum

    ''' <summary>
    ''' One recovery step. Delay is the wait in milliseconds before the action runs.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Public Structure SC_ACTION
        Public SCActionType As SC_ACTION_TYPE
        Public Delay As Integer
    End Structure

    ''' <summary>
    ''' dwResetPeriod is the number of seconds without failure after which the failure count resets.
    ''' lpsaActions must point to cActions SC_ACTION entries in unmanaged memory, which the caller
    ''' allocates and frees. The strings marshal as Unicode to match the W entry points.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)>
    Public Structure SERVICE_FAILURE_ACTIONS
        Public dwResetPeriod As Integer
        Public lpRebootMsg As String
        Public lpCommand As String
        Public cActions As Integer
        Public lpsaActions As IntPtr
    End Structure

    ''' <summary>
    ''' Returns IntPtr.Zero on failure. SetLastError lets the caller read the reason with
    ''' Marshal.GetLastWin32Error. A non-zero handle must be released with CloseServiceHandle.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="OpenSCManagerW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function OpenSCManager(ByVal machineName As String, ByVal databaseName As String, ByVal desiredAccess As Integer) As IntPtr
    End Function

    <DllImport("advapi32.dll", EntryPoint:="CreateServiceW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function CreateService(ByVal hSCManager As IntPtr, ByVal serviceName As String, ByVal displayName As String, _
        ByVal desiredAccess As Integer, ByVal serviceType As Integer, ByVal startType As Integer, ByVal errorControl As Integer, _
        ByVal binaryPathName As String, ByVal loadOrderGroup As String, ByVal tagId As IntPtr, ByVal dependencies As String, _
        ByVal serviceStartName As String, ByVal password As String) As IntPtr
    End Function

    <DllImport("advapi32.dll", EntryPoint:="OpenServiceW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function OpenService(ByVal hSCManager As IntPtr, ByVal serviceName As String, ByVal desiredAccess As Integer) As IntPtr
    End Function

    ''' <summary>
    ''' Returns non-zero on success. serviceArgVectors may be Nothing when numServiceArgs is 0.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="StartServiceW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function StartService(ByVal hService As IntPtr, ByVal numServiceArgs As Integer, ByVal serviceArgVectors As String()) As Integer
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function DeleteService(ByVal hService As IntPtr) As Integer
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function CloseServiceHandle(ByVal hSCObject As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' The info argument is a raw pointer, so the caller marshals SERVICE_FAILURE_ACTIONS to
    ''' unmanaged memory itself before calling.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="ChangeServiceConfig2W", SetLastError:=True)>
    Private Shared Function ChangeServiceConfig2(ByVal hService As IntPtr, ByVal infoLevel As Integer, ByVal info As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Turns a Win32 error code, such as one read from GetLastWin32Error, into readable text in the
    ''' ByRef buffer.
    ''' </summary>
    <DllImport("kernel32.dll", EntryPoint:="FormatMessageW", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function FormatMessage(ByVal flags As Integer, ByVal source As IntPtr, ByVal messageId As Integer, ByVal languageId As Integer, _
        ByRef buffer As String, ByVal size As Integer, ByVal arguments As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' This declaration takes the window handle as an Integer.
    ''' </summary>
    <DllImport("user32.dll")>
    Private Shared Function ShowWindow(ByVal hwnd As Integer, ByVal nCmdShow As Integer) As Integer
    End Function

End Class
