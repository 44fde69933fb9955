' Reports whether the machine's processor architecture is 32-bit or 64-bit by filling a
' SYSTEM_INFO structure through a kernel32 call and mapping its architecture code to a short
' string.
Imports System.Runtime.InteropServices

Namespace ZenvaVan
Public Class FindOS

    <DllImport("kernel32.dll", EntryPoint:="GetNativeSystemInfo", CharSet:=CharSet.Auto)> Friend Shared Sub GetSystemInfo(<Out()> ByRef systemInfo As SYSTEM_INFO)
    End Sub


    Public Shared Function GetOS() As String
        Dim strTemp As String = ""
        Dim Architecture As Architecture
        Dim CpuInfo As SYSTEM_INFO
        ' GetSystemInfo is bound to GetNativeSystemInfo, so a 32-bit process on
        ' 64-bit Windows gets the native architecture and "64-bit".
        GetSystemInfo(CpuInfo)
        Architecture = CpuInfo.ProcessorInformation.wProcessorArchitecture
        ' Intel maps to "32-bit", IA64 and AMD64 both map to "64-bit", and the unknown code or any
        ' other value gives "NA".
        If Architecture = ZenvaVan.Architecture.PROCESSOR_ARCHITECTURE_INTEL Then
            strTemp = "32-bit"
        ElseIf Architecture = ZenvaVan.Architecture.PROCESSOR_ARCHITECTURE_IA64 Then
            strTemp = "64-bit"
        ElseIf Architecture = ZenvaVan.Architecture.PROCESSOR_ARCHITECTURE_AMD64 Then
            strTemp = "64-bit"
        ElseIf Architecture = ZenvaVan.Architecture.PROCESSOR_ARCHITECTURE_UNKNOWN Then
            strTemp = "NA"
        Else
            strTemp = "NA"
        End If
        Return strTemp
    End Function
End Class
End Namespace
