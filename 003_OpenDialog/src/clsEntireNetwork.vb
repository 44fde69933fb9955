Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Lists network providers, servers and shares through mpr.dll, collecting each remote name into
''' aList. The list is handed back to the caller only when the class was created with blnOption =
''' True.
''' </summary>
Public Class clsEntireNetwork

    ''' This structure contains information about a resource 
    <StructLayout(LayoutKind.Sequential)> _
    Public Class NETRESOURCE
        ''' <summary> A value specifying the scope of the enumeration</summary>
        Public dwScope As ResourceScope = 0
        ''' <summary>A value specifying the type of resources to enumerate.</summary>
        Public dwType As ResourceType = ResourceType.RESOURCETYPE_ANY
        ''' <summary>A value specifying the resource display type. (ignored for all but RESOURCE_GLOBALNET 
        ''' enumerations in particular, this member should be used when enumerating items with a scope
        ''' of RESOURCE_GLOBALNET.)
        ''' When enumerating items with a scope of RESOURCE_REMEMBERED or RESOURCE_CONNECTED, the
        '''  dwDisplayType member is ignored</summary>
        Public dwDisplayType As ResourceDisplayType = ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC
        ''' <summary>A value specifying a set of bit flags describing
        ''' how the resource can be used.</summary>
        Public dwUsage As ResourceUsage = ResourceUsage.RESOURCEUSAGE_ALL
        ''' <summary>Pointer to string value, that is, a local device name such as (Disk1
        ''' Printer1,or any other valid device name If the dwScope member value was not
        ''' RESOURCE_CONNECTED, RESOURCE_GLOBALNET, or RESOURCE_REMEMBERED, this member
        ''' is undefined</summary>
        Public lpLocalName As String = Nothing
        ''' <summary>Pointer to a string value, that is a remote name such as (\\Server1, or
        ''' \\Server1\Public, or any other valid remote name If the dwScope member value was not
        ''' RESOURCE_GLOBALNET or RESOURCE_REMEMBERED, this member is undefined</summary>
        Public lpRemoteName As String = Nothing
        ''' <summary>Pointer to the provider's comment string value. If the dwScope member value was not
        ''' RESOURCE_GLOBALNET or RESOURCE_REMEMBERED, this member is undefined</summary>
        Public lpComment As String = Nothing
        ''' <summary>Pointer to the name of the provider that owns the resource If the information 
        ''' isn't available, Null is specified. If the dwScope member wasn't
        ''' RESOURCE_GLOBALNET or RESOURCE_CONNECTED, this member is undefined</summary>
        Public lpProvider As String = Nothing
    End Class

    ''' <summary>List of connected, remembered items are separated by scope</summary>
    Public Enum ResourceScope
        ''' <summary>Currently connected resources.</summary>
        RESOURCE_CONNECTED = 1
        ''' <summary>All resources.</summary>
        RESOURCE_GLOBALNET
        ''' <summary>Resources that have been remembered (persistent connections).</summary>
        RESOURCE_REMEMBERED
    End Enum

    ''' <summary>Types resources to enumerate The resource type to access any
    ''' resource</summary>
    Public Enum ResourceType
        ''' <summary>
        ''' Implicit values are ANY = 0, DISK = 1, PRINT = 2. They are passed straight to
        ''' WNetOpenEnum, so their order must not change.
        ''' </summary>
        RESOURCETYPE_ANY
        ''' <summary>All disk resources</summary>
        RESOURCETYPE_DISK
        ''' <summary>All printer resources</summary>
        RESOURCETYPE_PRINT
    End Enum

    ''' <summary>How the resource can be used</summary>
    Public Enum ResourceUsage
        ''' <summary>All resources.</summary>
        RESOURCEUSAGE_ALL = 0
        ''' <summary>Connectable resources.</summary>
        RESOURCEUSAGE_CONNECTABLE = 1
        ''' <summary>Container resources.</summary>
        RESOURCEUSAGE_CONTAINER = 2
    End Enum

    ''' <summary>Specifies how resources should be displayed If the dwScope 
    ''' member value is not RESOURCE_GLOBALNET, all resources are displayed in the default 
    ''' manner for the network or platform In particular, if the dwScope member is
    ''' RESOURCE_CONNECTED or RESOURCE_REMEMBERED, all resources should be 
    ''' displayed in the manner</summary>
    Public Enum ResourceDisplayType
        ''' <summary>Generic</summary>
        RESOURCEDISPLAYTYPE_GENERIC
        ''' <summary>Domain</summary>
        RESOURCEDISPLAYTYPE_DOMAIN
        ''' <summary>Server</summary>
        RESOURCEDISPLAYTYPE_SERVER
        ''' <summary>Share</summary>
        RESOURCEDISPLAYTYPE_SHARE
    End Enum

    ''' <summary>
    ''' Win32 return codes. 259 marks the normal end of an enumeration rather than a failure.
    ''' </summary>
    Public Const NO_ERROR As Integer = 0
    Public Const ERROR_NO_MORE_ITEMS As Integer = 259
    ''' <summary>
    ''' Shared by every recursive EnumerateServers call. It is cleared at the start of EntireNetwork
    ''' so that each request returns only its own names.
    ''' </summary>
    Dim aList As New ArrayList
    Dim blnGrid As Boolean

    ''' Declare of WNetOpenEnum:  it starts an enumeration of network resources 
    <DllImport("mpr.dll")> _
    Public Shared Function WNetOpenEnum(ByVal dwScope As ResourceScope, ByVal dwType As ResourceType, ByVal dwUsage As ResourceUsage, ByVal lpNetResource As NETRESOURCE, <Out()> ByRef lphEnum As IntPtr) As Integer

    End Function

    ''' Declare of WNetEnumResource:  it enumerates the resources 
    <DllImport("mpr.dll")> _
    Public Shared Function WNetEnumResource(ByVal hEnum As IntPtr, ByRef lpcCount As UInteger, ByVal lpBuffer As IntPtr, ByRef lpBufferSize As UInteger) As Integer

    End Function

    ''' Declare of WNetCloseEnum:  it closes the enumeration 
    <DllImport("mpr.dll")> _
    Overloads Shared Function WNetCloseEnum(ByVal hEnum As IntPtr) As Integer

    End Function

    ''' <summary>
    ''' True makes EntireNetwork return the collected list. False clears the list instead.
    ''' </summary>
    Public Sub New(Optional ByVal blnOption As Boolean = False)
        blnGrid = blnOption
    End Sub

    ''' Subroutine Name: EnumerateServers 
    ''' Remarks: Open and start an enumeration of the resources with WNetOpenEnum.
    ''' Enumerate the resources by calling WNetEnumResource. Recursively
    ''' call EnumerateServers if the resource can contain other resources. 
    ''' Collect each remote name. 
    ''' Call WNetCloseEnum to end the enumeration. 
    ''' Parameters: The resource type to enumerate.
    ''' Pointer to a NETRESOURCE structure that identifies the container to enumerate. 
    Public Sub EnumerateServers(ByVal rScope As ResourceScope,
  ByVal rType As ResourceType,
  ByVal rDisplayType As ResourceDisplayType,
  ByVal rUsage As ResourceUsage,
  ByVal pNR As NETRESOURCE)


        Dim hEnum As IntPtr = IntPtr.Zero
        Dim enumSize As UInteger
        Dim pInt As IntPtr
        Dim count As UInteger
        Dim rc As Integer
        ' The buffer is 16384 bytes. enumSize is passed by reference, so WNetEnumResource may
        ' rewrite it.
        enumSize = Convert.ToUInt32(16384)

        'Memory is allocated for enumeration buffer
        pInt = System.Runtime.InteropServices.Marshal.AllocHGlobal(Convert.ToInt32(enumSize))
        ' Asks for one entry per call. PtrToStructure reads only the first entry in the buffer, so
        ' each call's result is the one that gets read.
        count = Convert.ToUInt32(1)

        ' pNR names the container to open. On a recursive call it is the container just read by
        ' the caller.
        rc = WNetOpenEnum(rScope, rType, rUsage, pNR, hEnum)
        If rc = NO_ERROR Then
            Do
                rc = WNetEnumResource(hEnum, count, pInt, enumSize)

                'exit from the loop 
                If rc <> NO_ERROR Then
                    Exit Do
                End If

                'The output from WNetEnumResource is placed in the
                'buffer; Marshal.PtrToStructure() copies it into the
                'NETRESOURCE object
                Marshal.PtrToStructure(pInt, pNR)
                ' Collect the remote name of the currently 
                ' enumerated object. 
                aList.Add(pNR.lpRemoteName)
                ' If we've found a container, recursively enumerate it. 
                If (ResourceUsage.RESOURCEUSAGE_CONTAINER = (ResourceUsage.RESOURCEUSAGE_CONTAINER And pNR.dwUsage)) Then
                    ' Each recursion level allocates its own 16 KB buffer and enumeration handle,
                    ' and releases both before it returns.
                    EnumerateServers(rScope, rType, rDisplayType, rUsage, pNR)
                End If

            Loop While rc <> ERROR_NO_MORE_ITEMS

            ' End the enumeration
            WNetCloseEnum(hEnum)
        End If

        'After the loop makes a complete request it is needed to free the
        'buffer
        Marshal.FreeHGlobal(pInt)

    End Sub

    ''' <summary>
    ''' STRnodes selects the level to list: the whole network, the Windows network provider, or a
    ''' "\\server" path. Any exception is swallowed. Without blnGrid, every path returns Nothing.
    ''' </summary>
    Public Function EntireNetwork(ByVal STRnodes As String) As ArrayList
        Dim Netres As New NETRESOURCE
        Dim strPaths() As String

        ' Clears names left over from the previous request.
        aList.Clear()


        Try

            Dim strEntirePart As String
            Select Case STRnodes
                Case "Entire Network"
                    'Start the enumeration by using NULL initialization, then 
                    'recurse after getting the containers to work through their contents.
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_ANY, ResourceDisplayType.RESOURCEDISPLAYTYPE_SHARE, ResourceUsage.RESOURCEUSAGE_CONNECTABLE, Netres)
                    If blnGrid = True Then
                        ' The caller receives the shared aList instance, which the next
                        ' EntireNetwork call clears.
                        EntireNetwork = aList
                        Exit Function
                    End If
                    For Each strEntirePart In aList
                        If strEntirePart = "Microsoft Windows Network" Then
                        End If
                    Next
                    aList.Clear()

                Case "Microsoft Windows Network"
                    'When Microsoft Windows Network is selected in entire Network,the servers will be listed under it.
                    Netres.lpProvider = STRnodes
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC, ResourceUsage.RESOURCEUSAGE_CONTAINER, Netres)
                    Dim col As New Collection
                    Dim i As Short

                    i = 1

                    If blnGrid Then
                        EntireNetwork = aList
                        Exit Function
                    End If

                    aList.Clear()

                Case Else
                    'for fetching the shared paths of servers
                    'listing the folders that are shared under the server
                    If InStr(STRnodes, "\\", CompareMethod.Text) Then

                        Netres.lpRemoteName = STRnodes
                        EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_SERVER, ResourceUsage.RESOURCEUSAGE_ALL, Netres)
                        If blnGrid Then
                            EntireNetwork = aList
                            Exit Function
                        End If

                        Dim strSharepath As String
                        For Each strSharepath In aList

                        Next

                    Else

                        Dim strPath As String
                        strPaths = IO.Directory.GetDirectories(STRnodes)
                        For Each strPath In strPaths
                            'This gets the shared name
                            Dim strShareName As String = strPath.Substring(strPath.LastIndexOf("\") + 1)
                            aList.Add(strPath)
                        Next
                        If blnGrid Then Return aList
                    End If

            End Select


        Catch ex As Exception

        End Try
    End Function


End Class
