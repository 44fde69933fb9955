Imports System.Runtime.InteropServices

Namespace DranoLia
Public Class clsEntireNetwork

	''' <summary>
	''' Return codes compared against the results of the WNet calls: 0 is success and 259 is what
	''' WNetEnumResource gives once an enumeration has nothing left.
	''' </summary>
	Public Const NO_ERROR As Integer = 0
	Public Const ERROR_NO_MORE_ITEMS As Integer = 259
    ''' <summary>
    ''' Accumulator shared by every method here: EnumerateServers appends each remote name to it,
    ''' recursing into nested levels, and both EntireNetwork overloads clear it first and then read
    ''' it or return it.
    ''' </summary>
    Dim aList As New ArrayList
    ''' <summary>
    ''' When set, EntireNetwork returns the collected list instead of appending tree nodes.
    ''' </summary>
    Dim blnGrid As Boolean

    ''' <summary>
    ''' The Object argument is converted implicitly to Boolean, so leaving it out selects tree mode.
    ''' </summary>
    Public Sub New(Optional ByVal blnOption As Object = False)
        blnGrid = blnOption
    End Sub
	''' <summary>
	''' The values of these enums equal the native constants, because they are passed unchanged to
	''' mpr.dll.
	''' </summary>
	Public Enum ResourceScope As Integer
		RESOURCE_CONNECTED = &H1
		RESOURCE_GLOBALNET = &H2
		RESOURCE_REMEMBERED = &H3
	End Enum

	Public Enum ResourceType As Integer
		RESOURCETYPE_ANY = &H0
		RESOURCETYPE_DISK = &H1
		RESOURCETYPE_PRINT = &H2
	End Enum

	Public Enum ResourceDisplayType As Integer
		RESOURCEDISPLAYTYPE_GENERIC = &H0
		RESOURCEDISPLAYTYPE_DOMAIN = &H1
		RESOURCEDISPLAYTYPE_SERVER = &H2
		RESOURCEDISPLAYTYPE_SHARE = &H3
	End Enum


	Public Enum ResourceUsage As Integer
		RESOURCEUSAGE_ALL = &H0
		RESOURCEUSAGE_CONNECTABLE = &H1
		RESOURCEUSAGE_CONTAINER = &H2
	End Enum

	''' <summary>
	''' Sequential layout lets the marshaller map these fields in order onto the native structure.
	''' It is declared as a class because the Marshal.PtrToStructure(IntPtr, Object) overload used
	''' below can only fill an existing instance of a formatted class.
	''' </summary>
	<StructLayoutAttribute(LayoutKind.Sequential)> _
	Public Class NETRESOURCE
		''' <summary>
		''' CType from 0 is needed because none of the ResourceScope members has the value zero.
		''' </summary>
		Public dwScope As ResourceScope = CType(0, ResourceScope)
		Public dwType As ResourceType = ResourceType.RESOURCETYPE_ANY
		Public dwDisplayType As ResourceDisplayType = ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC
		Public dwUsage As ResourceUsage = ResourceUsage.RESOURCEUSAGE_ALL
		Public lpLocalName As String = Nothing
		Public lpRemoteName As String = Nothing
		Public lpComment As String = Nothing
		Public lpProvider As String = Nothing
	End Class


	''' <summary>
	''' On success this returns 0 and writes the handle that later WNetEnumResource and
	''' WNetCloseEnum calls use.
	''' </summary>
	<DllImport("mpr.dll")> _
	Public Shared Function WNetOpenEnum(ByVal dwScope As ResourceScope, _
	ByVal dwType As ResourceType, _
	ByVal dwUsage As ResourceUsage, _
	ByVal lpNetResource As NETRESOURCE, _
		 <Out()> ByRef lphEnum As IntPtr) As Integer
	End Function

	''' <summary>
	''' lpcCount and lpBufferSize are in/out: they go in as the requested entry count and the buffer
	''' size, and come back as the number of entries written and the size used.
	''' </summary>
	<DllImport("mpr.dll")> _
	Public Shared Function WNetEnumResource(ByVal hEnum As IntPtr, _
	 ByRef lpcCount As UInteger, _
	 ByVal lpBuffer As IntPtr, _
	 ByRef lpBufferSize As UInteger) As Integer
	End Function

	<DllImport("mpr.dll")> _
	Public Shared Function WNetCloseEnum(ByVal hEnum As IntPtr) As Integer
	End Function


	''' <summary>
	''' Depth-first walk. It opens an enumeration under pNR, reads one entry per call into a 16 KB
	''' native buffer, copies that entry back into the same pNR object, adds its remote name to
	''' aList and recurses when the entry is a container. The caller's NETRESOURCE is therefore
	''' overwritten as the walk goes on.
	''' </summary>
	Public Sub EnumerateServers(ByVal rScope As ResourceScope, _
	 ByVal rType As ResourceType, _
	 ByVal rDisplayType As ResourceDisplayType, _
	 ByVal rUsage As ResourceUsage, _
	 ByVal pNR As NETRESOURCE)

		Dim hEnum As IntPtr = IntPtr.Zero
		Dim dwBuffLen As UInteger = Convert.ToUInt32(&H4000)
		' 16384
		Dim pBuffer As IntPtr = Marshal.AllocHGlobal(Convert.ToInt32(dwBuffLen))
		' Only one entry is requested per call, so only the first structure at the start of
		' pBuffer is ever read.
		Dim cCount As UInteger = Convert.ToUInt32(1)
		Dim dwFlags As Integer

		dwFlags = WNetOpenEnum(rScope, rType, rUsage, pNR, hEnum)
		' The loop and the close only run if the open succeeded, but the buffer is freed in either
		' case.
		If (dwFlags = NO_ERROR) Then
			Do
				' Any non-zero result, including 259 at the end of the list, leaves the loop
				' before the buffer is read.
				dwFlags = WNetEnumResource(hEnum, cCount, pBuffer, dwBuffLen)
                If dwFlags <> NO_ERROR Then
                    Exit Do
                End If
				Dim ptr As IntPtr = pBuffer
				' The string fields in the buffer are native pointers; they are marshalled into
				' managed strings here, before the next call reuses the buffer.
				Marshal.PtrToStructure(ptr, pNR)
                aList.Add(pNR.lpRemoteName)
                ' &H2 is the container usage bit. Because recursion happens before the next
                ' sibling is read, names found inside a container appear in aList straight after
                ' that container. For example, a domain entry is followed by its server entries,
                ' then by the next domain.
                If &H2 = (CInt(pNR.dwUsage) And &H2) Then
                    EnumerateServers(rScope, rType, rDisplayType, rUsage, pNR)
                End If
            Loop While (dwFlags <> ERROR_NO_MORE_ITEMS)
			WNetCloseEnum(hEnum)
		End If
		Marshal.FreeHGlobal(pBuffer)
	End Sub
	''Entire Network Node




    Function EntireNetwork(ByVal node As DevExpress.XtraTreeList.Nodes.TreeListNode)
        ' Expands one tree node. What gets enumerated depends on the node's first column: the root
        ' label, the provider label, or anything else, which is taken as a server UNC name or a
        ' folder path. Column 1 of each child holds the path used when that child is expanded
        ' later.
        Dim ResChild As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim rChild As DevExpress.XtraTreeList.Nodes.TreeListNode
        Dim blnUpdating As Boolean = False
        Dim netRes As New NETRESOURCE

        Dim it As String
        aList.Clear()
        Try
            Select Case node.GetDisplayText(0)
                Case "Entire Network"
                    ' In grid mode, only the entries equal to the provider name are kept. The loop
                    ' runs from the end so that RemoveAt never shifts indices not yet visited;
                    ' with 3 entries it checks 2, 1, then 0.
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_ANY, ResourceDisplayType.RESOURCEDISPLAYTYPE_SHARE, ResourceUsage.RESOURCEUSAGE_CONNECTABLE, netRes)
                    If blnGrid Then
                        Dim i As Int16
                        For i = aList.Count - 1 To 0 Step -1
                            If Not aList(i) = "Microsoft Windows Network" Then
                                aList.RemoveAt(i)
                            End If
                        Next
                        Return aList
                    End If
                    objMain.trvExplorer.BeginUpdate()
                    For Each it In aList
                        If it = "Microsoft Windows Network" Then
                            ResChild = objMain.trvExplorer.AppendNode(New Object() {it}, node.Id, -1, 9, 9)
                            ResChild.HasChildren = True
                            ' The child path is the parent path and the name joined with a
                            ' backslash.
                            ResChild.Item(1) = node.Item(1) & "\" & it
                            ResChild.Tag = "MWN"
                        End If
                    Next

                    aList.Clear()
                    objMain.trvExplorer.EndUpdate()
                Case "Microsoft Windows Network"
                    netRes.lpProvider = node.GetDisplayText(0)
                    ' The recursive walk returns each domain followed by its "\\server" entries.
                    ' Entries without a leading "\\" become domain nodes, and each "\\" entry is
                    ' attached under the last domain node created, shown without the two
                    ' backslashes. For example, the list D, \\A, \\B gives D with the children A
                    ' and B.
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC, ResourceUsage.RESOURCEUSAGE_CONTAINER, netRes)
                    If blnGrid Then Return aList

                    objMain.trvExplorer.BeginUpdate()
                    ' This flag tells the Catch block to call EndUpdate, so the tree is not left
                    ' inside BeginUpdate.
                    blnUpdating = True
                    For Each it In aList
                        If Not it.Substring(0, 2) = "\\" Then
                            ResChild = objMain.trvExplorer.AppendNode(New Object() {it}, node.Id, -1, 11, 11)
                            ResChild.Tag = "MWN"
                            ResChild.HasChildren = True
                            ResChild.Item(1) = it
                        Else
                            rChild = objMain.trvExplorer.AppendNode(New Object() {it.Substring(2)}, ResChild.Id, -1, 5, 5)
                            rChild.Tag = "MN"
                            rChild.HasChildren = True
                            rChild.Item(1) = it
                        End If
                    Next
                    aList.Clear()
                    objMain.trvExplorer.EndUpdate()

                Case Else
                    objMain.trvExplorer.BeginUpdate()
                    blnUpdating = True
                    ' InStr returns a position, and a non-zero position counts as True. Text
                    ' containing "\\" is a server whose shares are listed; any other text makes
                    ' column 1 be read as a file-system folder.
                    If InStr(node.GetDisplayText(0), "\\", CompareMethod.Text) Then
                        ' Column 1 holds the full "\\server" string stored when the node was
                        ' created.
                        netRes.lpRemoteName = node.Item(1)
                        EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_SERVER, ResourceUsage.RESOURCEUSAGE_ALL, netRes)
                        Dim strW As String
                        Dim da As String
                        For Each strW In aList
                            ' Only the part after the last backslash is shown, so "\\srv\docs" is
                            ' displayed as "docs".
                            da = strW.Substring(strW.LastIndexOf("\") + 1)
                            ResChild = objMain.trvExplorer.AppendNode(New Object() {da}, node.Id, -1, 0, 0)
                            ResChild.Tag = "MWN"
                            ResChild.HasChildren = True
                            ResChild.Item(1) = strW
                        Next
                    Else
                        ' Only the immediate subfolders are listed; each becomes an expandable
                        ' node.
                        Dim sItems As String() = IO.Directory.GetDirectories(node.Item(1))
                        Dim it1 As String
                        Dim strW1 As String
                        For Each it1 In sItems
                            strW1 = it1.Substring(it1.LastIndexOf("\") + 1)
                            ResChild = objMain.trvExplorer.AppendNode(New Object() {strW1}, node.Id, -1, 11, 11)
                            ResChild.Tag = "MWN"
                            ResChild.HasChildren = True
                            ResChild.Item(1) = it1
                        Next

                    End If
                    objMain.trvExplorer.EndUpdate()

            End Select
        Catch Ex As Exception
            If blnUpdating Then objMain.trvExplorer.EndUpdate()
            If Show_Error = True Then
                MsgBox(Ex.ToString)
            End If
        End Try

    End Function
    Function EntireNetwork(ByVal STRnodes As String)
        ' Same dispatch as the tree overload, but on a plain string and without touching any tree.
        ' The collected names are returned only in grid mode.
        Dim netRes As New NETRESOURCE
        Dim colNodes As Microsoft.VisualBasic.Collection
        Dim intIndex As Short
        Dim strName As String

        Dim it As String
        Dim o As String
        aList.Clear()
        Try

            Select Case STRnodes
                Case "Entire Network"
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_ANY, ResourceDisplayType.RESOURCEDISPLAYTYPE_SHARE, ResourceUsage.RESOURCEUSAGE_CONNECTABLE, netRes)
                    If blnGrid Then Return aList

                    For Each it In aList
                        If it = "Microsoft Windows Network" Then

                        End If
                    Next

                    aList.Clear()
                Case "Microsoft Windows Network"
                    ' The provider name used to limit the walk is the input string itself.
                    netRes.lpProvider = STRnodes
                    EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_GENERIC, ResourceUsage.RESOURCEUSAGE_CONTAINER, netRes)
                    colNodes = New Microsoft.VisualBasic.Collection
                    intIndex = 1
                    If blnGrid Then Return aList
                    aList.Clear()

                Case Else
                    If InStr(STRnodes, "\\", CompareMethod.Text) Then
                        ' The input string itself is used as the remote name to enumerate under.
                        netRes.lpRemoteName = STRnodes
                        EnumerateServers(ResourceScope.RESOURCE_GLOBALNET, ResourceType.RESOURCETYPE_DISK, ResourceDisplayType.RESOURCEDISPLAYTYPE_SERVER, ResourceUsage.RESOURCEUSAGE_ALL, netRes)
                        If blnGrid Then Return aList
                        For Each o In aList
                        Next
                    Else
                        Dim sItems As String() = IO.Directory.GetDirectories(STRnodes)
                        Dim it1 As String
                        For Each it1 In sItems
                            strName = it1.Substring(it1.LastIndexOf("\") + 1)
                            ' The full directory path is added, not the trimmed strName.
                            aList.Add(it1)
                        Next
                        If blnGrid Then Return aList

                    End If
            End Select
        Catch Ex As Exception
            If Show_Error = True Then
                MsgBox(Ex.ToString)
            End If
        End Try


    End Function


End Class
End Namespace
