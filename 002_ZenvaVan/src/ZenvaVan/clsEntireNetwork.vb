' Enumerates Windows network resources through the mpr.dll WNet API and shows them either as a
' returned list (grid mode) or as child nodes in the main DevExpress explorer tree.
' EnumerateServers opens a handle with WNetOpenEnum, reads entries one at a time with
' WNetEnumResource, recurses into containers, and closes the handle with WNetCloseEnum. Every
' remote name it finds is appended to the shared aList. Each EntireNetwork call clears aList
' first, picks the enumeration from the node label or path, and then either returns aList or turns
' it into tree nodes.
Imports System.Runtime.InteropServices
Imports GalbeRio.ModMain

Namespace ZenvaVan
Public Class clsEntireNetwork
    'Export functions from MPR.DLL
    Public Declare Function WNetOpenEnum Lib "mpr.dll" ( _
        ByVal dwScope As ResourceScope, _
        ByVal dwType As ResourceType, _
        ByVal dwUsage As ResourceUsage, _
        ByVal lpNetResource As NETRESOURCE, _
        ByRef lphEnum As IntPtr) As Integer

    ''' <summary>
    ''' lpcCount and lpBufferSize are ByRef so the API can report back how many entries it wrote and
    ''' what buffer size it needs.
    ''' </summary>
    Public Declare Function WNetEnumResource Lib "mpr.dll" ( _
        ByVal hEnum As IntPtr, _
        ByRef lpcCount As UInt32, _
        ByVal lpBuffer As IntPtr, _
        ByRef lpBufferSize As UInt32) As Integer

    Public Declare Function WNetCloseEnum Lib "mpr.dll" ( _
        ByVal hEnum As IntPtr) As Integer

    'Const for WNetEnumResource
    Public Const NO_ERROR As Integer = 0
    ''' <summary>
    ''' 259 marks an exhausted enumeration.
    ''' </summary>
    Public Const ERROR_NO_MORE_ITEMS As Integer = 259

    'NETRESOURCE structure definition
    <StructLayout(LayoutKind.Sequential)>
    Public Class NETRESOURCE
        Public dwScope As ResourceScope = 0
        Public dwType As ResourceType = ResourceType.RESOURCETYPE_ANY
        Public dwDisplayType As ResourceDisplayType = ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC
        Public dwUsage As ResourceUsage = ResourceUsage.RESOURCEUSAGE_ALL
        Public lpLocalName As String = Nothing
        Public lpRemoteName As String = Nothing
        Public lpComment As String = Nothing
        Public lpProvider As String = Nothing
    End Class

    'Enum for NETRESOURCE
    Public Enum ResourceScope As Integer
        ''' <summary>
        ''' Numbering starts at 1, so RESOURCE_GLOBALNET is 2 and RESOURCE_REMEMBERED is 3.
        ''' </summary>
        RESOURCE_CONNECTED = 1
        RESOURCE_GLOBALNET
        RESOURCE_REMEMBERED
    End Enum

    Public Enum ResourceType As Integer
        RESOURCETYPE_ANY
        RESOURCETYPE_DISK
        RESOURCETYPE_PRINT
    End Enum

    Public Enum ResourceUsage As Integer
        RESOURCEUSAGE_ALL
        RESOURCEUSAGE_CONNECTABLE
        ''' <summary>
        ''' Auto-numbering makes this 2, and EnumerateServers uses that value as a bit mask on
        ''' dwUsage.
        ''' </summary>
        RESOURCEUSAGE_CONTAINER
    End Enum

    Public Enum ResourceDisplayType As Integer
        RESOURCEDISPLAYTYPE_GENERIC
        RESOURCEDISPLAYTYPE_DOMAIN
        RESOURCEDISPLAYTYPE_SERVER
        RESOURCEDISPLAYTYPE_SHARE
    End Enum

    ''' <summary>
    ''' Shared accumulator: the recursive enumeration appends to it, and each EntireNetwork call
    ''' clears it. Callers in grid mode receive this same instance, so the next call empties what
    ''' they hold.
    ''' </summary>
    Dim aList As New ArrayList
    ''' <summary>
    ''' True makes EntireNetwork return aList instead of building tree nodes.
    ''' </summary>
    Dim blnGrid As Boolean
    ' Enumerate all servers in the network       
    Public Sub EnumerateServers(
        ByVal rScope As ResourceScope,
        ByVal rType As ResourceType,
        ByVal rDisplayType As ResourceDisplayType,
        ByVal rUsage As ResourceUsage,
        ByVal pNR As NETRESOURCE)
        ' Appends the remote name of every resource under pNR to aList, depth first. rDisplayType
        ' is not passed to the API.
        Dim hEnum As IntPtr = IntPtr.Zero
        Dim lpBuffer As IntPtr
        Dim lpBufferSize As UInt32
        ' The 16 KB buffer holds the entries, and lpcCount of 1 requests a single entry per call,
        ' so only the start of the buffer is read.
        lpBufferSize = Convert.ToUInt32(16384)
        lpBuffer = Marshal.AllocHGlobal(Convert.ToInt32(lpBufferSize))
        Dim lpcCount As UInt32
        lpcCount = Convert.ToUInt32(1)
        'Open an enumeration handle    
        Dim Result As Integer
        Result = WNetOpenEnum(rScope, rType, rUsage, pNR, hEnum)
        ' The loop and WNetCloseEnum run only when the open succeeded. The buffer is freed either
        ' way.
        If Result = 0 Then
            Do
                'Enumerate the resources in buffer string    
                Result = WNetEnumResource(hEnum, lpcCount, lpBuffer, lpBufferSize)
                ' Any non-zero result, ERROR_NO_MORE_ITEMS included, leaves through Exit Do.
                If Result <> NO_ERROR Then
                    Exit Do
                End If
                'Assign the found resource to pNR structure type    
                Marshal.PtrToStructure(lpBuffer, pNR)
                aList.Add(pNR.lpRemoteName)
                'If resource is a container, enumerate it innards (recursive call)    
                If (pNR.dwUsage And ResourceUsage.RESOURCEUSAGE_CONTAINER) Then
                    EnumerateServers(rScope, rType, rDisplayType, rUsage, pNR)
                End If
            Loop While Result <> ERROR_NO_MORE_ITEMS
            'Close the enumeration call    
            WNetCloseEnum(hEnum)
        End If
        Marshal.FreeHGlobal(lpBuffer)
    End Sub
    ''' <summary>
    ''' blnOption is an Object converted to Boolean on assignment, and it defaults to False.
    ''' </summary>
    Public Sub New(Optional ByVal blnOption As Object = False)
        blnGrid = blnOption
    End Sub
    ''' <summary>
    ''' Expands a tree node by its label. In grid mode it returns aList. Other paths return nothing
    ''' explicit.
    ''' </summary>
    Public Function EntireNetwork(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        Dim nodex As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim objNetRecource As New NETRESOURCE
        aList.Clear()
        Try
            Select Case node.GetDisplayText(0)
                Case "Entire Network"
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_ANY, ResourceDisplayType.RESOURCEDISPLAYTYPE_SHARE, ResourceUsage.RESOURCEUSAGE_CONNECTABLE, objNetRecource)
                    If blnGrid = True Then
                        ' Walking backwards keeps the unvisited indices valid after RemoveAt.
                        ' Example: for ["A","Microsoft Windows Network","B"], i=2 removes B, i=1
                        ' keeps its item, and i=0 removes A.
                        For i As Int16 = aList.Count - 1 To 0 Step -1
                            If Not aList.Item(i) = "Microsoft Windows Network" Then
                                aList.RemoveAt(i)
                            End If
                        Next
                        ' Returning here skips the aList.Clear below.
                        Return aList
                    Else
                        objMain.trvExplorer.BeginUpdate()
                        For Each argSTR As String In aList
                            If argSTR = "Microsoft Windows Network" Then
                                ' Column 1 stores the parent path joined with the name by a
                                ' backslash.
                                nodex = CType(objMain.trvExplorer, DevExpress.XtraTreeList.TreeList).AppendNode(New Object() {argSTR}, node.Id, -1, 9, 9)
                                nodex.HasChildren = True
                                nodex.Item(1) = node.Item(1) & "\" & argSTR
                                nodex.Tag = "MWN"
                            End If
                        Next
                    End If
                    aList.Clear()
                    objMain.trvExplorer.EndUpdate()
                Case "Microsoft Windows Network"
                    objNetRecource.lpProvider = node.GetDisplayText(0)
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC, ResourceUsage.RESOURCEUSAGE_CONTAINER, objNetRecource)
                    If blnGrid = True Then
                        Return aList
                    Else
                        objMain.trvExplorer.BeginUpdate()
                        For Each argSTR As String In aList
                            ' Entries beginning with "\\" are treated as servers. Other entries
                            ' are added as sibling group nodes.
                            If argSTR.Substring(0, 2) = "\\" Then
                                ' The leading backslashes are dropped for display, so "\\SRV1"
                                ' shows as "SRV1". The node is attached to nodex, the group node
                                ' appended most recently.
                                Dim nodeSever = CType(objMain.trvExplorer, DevExpress.XtraTreeList.TreeList).AppendNode(New Object() {argSTR.Substring(2)}, nodex.Id, -1, 5, 5)
                                nodeSever.Tag = "MN"
                                nodeSever.HasChildren = True
                                nodeSever.Item(1) = argSTR
                            Else
                                nodex = CType(objMain.trvExplorer, DevExpress.XtraTreeList.TreeList).AppendNode(New Object() {argSTR}, node.Id, -1, 11, 11)
                                nodex.Tag = "MWN"
                                nodex.HasChildren = True
                                nodex.Item(1) = argSTR
                            End If
                        Next
                    End If
                    aList.Clear()
                    objMain.trvExplorer.EndUpdate()
                Case Else
                    objMain.trvExplorer.BeginUpdate()
                    ' The Finally block guarantees EndUpdate, even when enumeration or directory
                    ' access throws.
                    Try
                    ' InStr returns 0 when "\\" is absent, so any occurrence, or a server node,
                    ' selects share enumeration.
                    If InStr(node.GetDisplayText(0), "\\", CompareMethod.Text) > 0 OrElse "MN".Equals(node.Tag) Then
                        ' Column 1 holds the full UNC path set when the parent node was created.
                        objNetRecource.lpRemoteName = node.Item(1)
                        EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_SERVER, ResourceUsage.RESOURCEUSAGE_ALL, objNetRecource)
                        For Each argSTR As String In aList
                            ' Keeps the text after the last backslash, so "\\SRV1\Docs" becomes
                            ' "Docs".
                            Dim name As String = argSTR.Substring(argSTR.LastIndexOf("\") + 1)
                            nodex = CType(objMain.trvExplorer, DevExpress.XtraTreeList.TreeList).AppendNode(New Object() {name}, node.Id, -1, 0, 0)
                            nodex.Tag = "MWN"
                            nodex.HasChildren = True
                            nodex.Item(1) = argSTR
                        Next
                    Else
                        Dim arr() As String
                        ' Any other node is read as a file-system path, and its subdirectories
                        ' become children with image 11.
                        arr = IO.Directory.GetDirectories(node.Item(1))
                        For Each iStr In arr
                            Dim name As String = iStr.Substring(iStr.LastIndexOf("\") + 1)
                            nodex = CType(objMain.trvExplorer, DevExpress.XtraTreeList.TreeList).AppendNode(New Object() {name}, node.Id, -1, 11, 11)
                            nodex.Tag = "MWN"
                            nodex.HasChildren = True
                            nodex.Item(1) = iStr
                        Next
                    End If
                    Finally
                        objMain.trvExplorer.EndUpdate()
                    End Try
            End Select
        Catch ex As Exception
            ' Exceptions are shown only when show_error is true. Otherwise they are swallowed.
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Uses the same dispatch as the node overload but works on a path string and never touches the
    ''' tree.
    ''' </summary>
    Public Function EntireNetwork(ByVal STRnodes As String)
        Dim objNetRecource As New NETRESOURCE
        aList.Clear()
        Try
            Select Case STRnodes

                Case "Entire Network"
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_ANY, ResourceDisplayType.RESOURCEDISPLAYTYPE_SHARE, ResourceUsage.RESOURCEUSAGE_CONNECTABLE, objNetRecource)
                    If blnGrid = True Then
                        Return aList
                    Else
                        For Each argSTR As String In aList
                            If argSTR = "Microsoft Windows Network" Then
                            End If
                        Next
                    End If
                    ' In non-grid mode the enumerated names are discarded.
                    aList.Clear()
                Case "Microsoft Windows Network"
                    objNetRecource.lpProvider = STRnodes
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC, ResourceUsage.RESOURCEUSAGE_CONTAINER, objNetRecource)
                    Dim colItem As New Collection
                    Dim iPos As Int16 = 1
                    If blnGrid = True Then
                        Return aList
                    Else
                        aList.Clear()
                    End If
                Case Else
                    ' InStr returns a position, and any non-zero position converts to True.
                    If InStr(STRnodes, "\\", CompareMethod.Text) Then
                        objNetRecource.lpRemoteName = STRnodes
                        ' The results stay in aList and are not returned from this branch.
                        EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_SERVER, ResourceUsage.RESOURCEUSAGE_ALL, objNetRecource)
                        For Each argSTR As String In aList

                        Next
                    Else
                        Dim arr() As String = IO.Directory.GetDirectories(STRnodes)
                        For Each iStr In arr
                            Dim name As String = iStr.Substring(iStr.LastIndexOf("\") + 1)
                            ' The full paths are collected, not the trimmed names.
                            aList.Add(iStr)
                        Next
                        If blnGrid = True Then Return aList
                    End If
            End Select

        Catch ex As Exception
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
End Class
End Namespace
