Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Win32
Imports Xunit

Public Class ServerServiceTests
    ' The service as the service manager starts it; the socket step is started by hand because on
    ' this machine the licence check (which stays in force) keeps the service from opening it.
    Private Class FileServer
        Inherits Server_Service.DranoLiaileServer
        Public Sub StartService()
            OnStart(New String() {})
        End Sub
        Public Sub StopService()
            OnStop()
        End Sub
    End Class

    Private Shared Function Receive(ByVal sock As Socket, ByVal size As Integer) As String
        Dim buf(size - 1) As Byte
        Dim n As Integer = sock.Receive(buf)
        Return Encoding.ASCII.GetString(buf, 0, n)
    End Function

    ' A client uploads a file into the store (UPL5) and downloads it again (DOW5, SEN5) over
    ' 127.0.0.1, speaking the protocol of 002's clsClientSocket; a file not in the store answers NOT5.
    <Fact>
    Public Sub UploadThenDownloadAFile()
        Dim dvKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
        dvKey.DeleteValue("portno", False)
        Dim srv As New FileServer
        srv.StartService()
        Dim sockThread As New Thread(AddressOf srv.initilizesocket)
        sockThread.IsBackground = True
        sockThread.Start()
        Dim port As Object = Nothing
        For i As Integer = 1 To 100
            port = dvKey.GetValue("portno")
            If port IsNot Nothing Then Exit For
            Thread.Sleep(100)
        Next
        Dim content As Byte() = Encoding.UTF8.GetBytes(New String("x"c, 10000) & "end of the try file")
        Dim storeDir As String = Path.Combine(CStr(dvKey.GetValue("DocsLocation")), "Docs", "FD99999999")
        Using client As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
            client.Connect("127.0.0.1", CInt(port))
            Assert.StartsWith("CON5", Receive(client, 513))
            client.Send(Encoding.ASCII.GetBytes("USE5user"))
            Assert.StartsWith("SEN5", Receive(client, 513))

            client.Send(Encoding.ASCII.GetBytes("UPL5FL99999999.txt>" & content.Length & ">FD99999999>"))
            Assert.StartsWith("SEN5", Receive(client, 513))
            client.Send(content)
            Assert.StartsWith("REG5", Receive(client, 513))
            Assert.Equal(content, File.ReadAllBytes(Path.Combine(storeDir, "FL99999999.txt")))

            client.Send(Encoding.ASCII.GetBytes("DOW5FD99999999\FL99999999.txt>"))
            Assert.Equal("LEN5" & content.Length, Receive(client, 513))
            client.Send(Encoding.ASCII.GetBytes("SEN5FD99999999\FL99999999.txt>False"))
            Dim received As New MemoryStream
            Dim buf(4095) As Byte
            While received.Length < content.Length
                received.Write(buf, 0, client.Receive(buf))
                client.Send(Encoding.ASCII.GetBytes("REG5Bytes received properly"))
            End While
            Assert.Equal(content, received.ToArray())
            client.Send(Encoding.ASCII.GetBytes("DOW5FD99999999\FL99999998.txt>"))
            Assert.Equal("NOT5", Receive(client, 513))
            ' A rename whose source is missing leaves an existing target as it is.
            client.Send(Encoding.ASCII.GetBytes("REN5FD99999999\FL99999998.txt>FD99999999\FL99999999.txt>"))
            Assert.StartsWith("REC5", Receive(client, 513))
            Assert.True(File.Exists(Path.Combine(storeDir, "FL99999999.txt")))
            client.Send(Encoding.ASCII.GetBytes("QUI5 Quit"))
        End Using
        srv.StopService()
        Directory.Delete(storeDir, True)
    End Sub

    ' Clients that connect at the same moment are each served on their own socket: each is greeted
    ' with CON5.
    <Fact>
    Public Sub ClientsConnectingTogetherAreEachGreeted()
        Dim dvKey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True)
        dvKey.DeleteValue("portno", False)
        Dim srv As New FileServer
        srv.StartService()
        Dim sockThread As New Thread(AddressOf srv.initilizesocket)
        sockThread.IsBackground = True
        sockThread.Start()
        Dim port As Object = Nothing
        For i As Integer = 1 To 100
            port = dvKey.GetValue("portno")
            If port IsNot Nothing Then Exit For
            Thread.Sleep(100)
        Next
        For round As Integer = 1 To 10
            Dim clients(5) As Socket
            For i As Integer = 0 To clients.Length - 1
                clients(i) = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                clients(i).Connect("127.0.0.1", CInt(port))
            Next
            For Each client As Socket In clients
                client.ReceiveTimeout = 5000
                Assert.StartsWith("CON5", Receive(client, 513))
                client.Send(Encoding.ASCII.GetBytes("QUI5 Quit"))
                client.Close()
            Next
        Next
        srv.StopService()
    End Sub
End Class
