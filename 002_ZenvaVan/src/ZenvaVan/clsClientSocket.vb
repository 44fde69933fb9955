Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports DevExpress.XtraEditors
Imports GalbeRio

Namespace ZenvaVan
Public Class clsClientSocket
    Public blnScoketSuccess As Boolean = False 'Varible for scoket success
    Public clientsocket As Socket = Nothing
    Dim intPortNo As Integer
    Dim serverIPAddress As String
    Dim bollocked As Boolean = False
    Public strSourcePhysicalPath As String 'this text showing source physical path for download
    Public strFileNamePath As String 'this text showing Destination physical path for upload
    Friend blnFlnComp As Boolean = False 'This Flag use for not checkin if file transfer not compleatly
    Public Const SocketConnect As String = "CON5" 'SOCKET CONNECTION CONSTANTS
    Public Const SEND As String = "SEN5" 'SEND CONSTANT
    Public Const USER As String = "USE5" 'USER CONSTANT
    Public Const DOWNLOAD As String = "DOW5" 'DOWNLOAD CONSTANT
    Public Const UPLOAD As String = "UPL5" 'UPLOAD CONSTANT
    Public Const DELETE As String = "DEL5" 'DELETE CONSTANT
    Public Const INDEX As String = "IND5" 'INDEX CONSTANT
    Public Const COPY As String = "COP5" 'COPY CONSTANT
    Public Const DIRCOPY As String = "DCO5" 'DIRECTORY CONSTANT
    Public Const CUT As String = "CUT5" 'CUT CONSTANT 
    Public Const QUIT As String = "QUI5" 'QUIT CONSTANT 5 user disconnected
    Public Const RECEIVE As String = "REC5" 'RECEIVE CONSTANT
    Public Const RENAME As String = "REN5" 'RENAME CONSTANT
    Public Const LIMIT As String = "LIM5" 'DATABASE SIZE EXCEED CONSTANT
    Public Const LENGTH As String = "LEN5" 'ERROR CONSTANT
    Public Const FILENOTEFOUND As String = "NOT5" 'ERROR CONSTANT
    Public Const SEARCH As String = "SER5" 'SEARCH CONSTANT
    Public Const REGULAR As String = "REG5" 'REGULAR MESSAGE USED BY CLIENT AND SERVER
    Public Const ERRORINSOCKET As String = "ERR5" 'ERROR CONSTANT
    Public Const COMPLITE As String = "COM5" 'COMPLITE MESSAGE  CONSTANTS
    Public Const STOPSENDING As String = "SSP5" 'STOP SENDING MESSAGE  CONSTANTS
    Public Const EXPORT As String = "EXP5" 'EXPORT CONSTANTS
    Public Const TRANSFERWF As String = "TWF5" 'TRANSFER WORKFLOW CONSTANTS
    Public Const DATABASEINFO As String = "DBI5" 'DATABASE INFO CONSTANTS
    Public Const DOMAINUSERAUTHENTICATION As String = "DUA5" 'IMPORT DOMAIN USER AUTHENTICATION CONSTANT

    Sub New()
        blnScoketSuccess = True
        serverIPAddress = strServerName
        intPortNo = Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("portno")

        'For connecting to socket
        InitilizeConn()
        If Not System.IO.Directory.Exists(System.IO.Path.GetTempPath + "\Melranex") Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetTempPath + "\Melranex")
        End If
        strDownloadPath = Path.GetTempPath + "Melranex"
    End Sub

    ' at connect socket. 
    Public Sub InitilizeConn() 'FUNCTION USED FOR SOCKET CONNECTION
        Try
            blnScoketSuccess = True
            clientsocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp) 'intiate the socket with its propaties
            Dim ipAddress As IPAddress = Dns.Resolve(serverIPAddress).AddressList(0)
            Dim serverEndPoint As New IPEndPoint(ipAddress, intPortNo)
            clientsocket.Connect(serverEndPoint) 'connection socket and stored it in sockets
            If clientsocket.Connected Then
                DoTalk()
                strConnectMode = 1
            Else
                strConnectMode = 2
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            strConnectMode = 2
            blnScoketSuccess = False
            socketException = ex
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Function IsSocketConnected(ByRef socket As Socket) As Boolean 'FUNCTION USED FOR SOCKET CONNECTED OR DISCONNECT
        Try

            If socket.Connected Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Sub DoTalk() 'SUBPROCE CALLED FROM sub new procedure 
        Dim bytData() As Byte
        Dim strServerCommand As String 'Create string variable
        Dim serverMessage As String 'Create string variable
        Dim bLoop As Boolean = True
        Do While bLoop
            bytData = New Byte(512) {}
            Try
                blnScoketSuccess = True
                Dim intCount As Integer = clientsocket.Receive(bytData, bytData.Length, 0)
                serverMessage = System.Text.Encoding.ASCII.GetString(bytData)
                If intCount > 0 Then
                    strServerCommand = ParseMessage(serverMessage) 'Function calling for parsing message with argumnet ServerMessage
                End If
                bLoop = ParseCommand(strServerCommand, serverMessage) 'Function calling for parsing command with argumnet ServerCommand,serverMessag
            Catch ex As Exception
                WriteLog(ex.ToString)
                bLoop = False
                blnScoketSuccess = False
            End Try
        Loop
    End Sub

    Public Function ParseCommand(ByVal ServerCommand As String, ByVal servermessage As String) As Boolean 'FUNCTION USED FOR PARSING THE COMMAND
        Try
            Dim strTemp As String
            blnScoketSuccess = True
            Select Case ServerCommand
                Case SocketConnect 'USED FOR SOCKET CONNECTION 
                    Dim strUser As String
                    strTemp = servermessage.Substring(4)
                    strUser = strTemp.Trim()
                    SendMessage(clientsocket, USER.ToString() + "user")
                    Return True
                Case SEND.ToString() 'USED FOR SOCKET SEND
                    Return False
                Case RECEIVE.ToString()
                    Return True
                Case Else 'USED FOR OTHER SOCKET PROPERTY.
                    Return False
            End Select
        Catch ex As Exception 'USED FOR ERROR MESSGAGE.
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                connectionLost(False, False)                'USED FOR CONNECT LOST.
            End If
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Sub SendMessage(ByVal sendsock As Socket, ByVal message As String) 'SUBPROCE TO SEND MESSAGE WITH ARGUMENT BYVAL AS SOCKET AND MESSAGE 
        Try
            If blnScoketSuccess = False Then Exit Sub
            blnScoketSuccess = True
            Dim patByte() As Byte
            patByte = System.Text.Encoding.ASCII.GetBytes(message) 'Convert string to Byte
            sendsock.Send(patByte, patByte.Length, 0) 'Send message by passing patByte,Sendsock Socket
        Catch ex As Exception 'Catch error message.
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                connectionLost(False, False)
            End If

            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Public Function ParseMessage(ByVal clientlogt As String) As String 'FUNCTION THAT USED FOR PARSING MESSAGE WITH ARGUMENT BYVAL AS STRING
        Try
            blnScoketSuccess = True
            Dim strClientMessage As String
            strClientMessage = clientlogt.Substring(0, 4)
            Return strClientMessage
        Catch ex As Exception 'for error
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                connectionLost(False, False)
            End If
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function DownloadFile(Optional ByVal blnIsCheckoutFile As Boolean = False, Optional ByVal blnExport As Boolean = False) As Boolean
        Dim fs As FileStream
        Dim blnIsReceived As Boolean = False
        Dim BytesReceived As Long = 0
        Dim TotalBytesReceived As Long = 0
        Dim TotalSize As Long = 0
        Try
            If clientsocket.Connected = False Then Exit Function
            While Not blnIsReceived 'loop while the file is not received
                Dim sendData As Byte()
                sendData = New Byte(512) {}
                Dim count As Integer = clientsocket.Receive(sendData, sendData.Length, 0)
                Dim sendinfo As String = System.Text.Encoding.ASCII.GetString(sendData)
                'take info from the server
                If count > 0 Then 'if received file data more than zero start to save file at specified path
                    Dim strServerCommand As String 'Create string variable
                    strServerCommand = ParseMessage(sendinfo) 'Function calling for parsing message with argumnet ServerMessage
                    If strServerCommand = LENGTH Then
                        ' header from the server containing the length of the file that is going to be send
                        If blnIsCheckoutFile = False Then 'Use for download purpose.
                            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strDownloadPath.ToString + "\" + strFileNamePath.ToString)) Then
                                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strDownloadPath.ToString + "\" + strFileNamePath.ToString))
                            End If
                            If System.IO.File.Exists(strDownloadPath.ToString + "\" + strFileNamePath.ToString) Then
                                System.IO.File.SetAttributes(strDownloadPath.ToString + "\" + strFileNamePath.ToString, System.IO.FileAttributes.Normal)
                                System.IO.File.Delete(strDownloadPath.ToString + "\" + strFileNamePath.ToString)
                            End If

                            fs = New System.IO.FileStream(strDownloadPath.ToString + "\" + strFileNamePath.ToString, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write) 'Create FileStream object with assign  arguments
                        ElseIf blnIsCheckoutFile = True And blnExport = False Then 'Use for CheckOut purpose.
                            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strCheckoutFilePath.ToString + "\" + strFileNamePath.ToString)) Then
                                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strCheckoutFilePath.ToString + "\" + strFileNamePath.ToString))
                            End If
                            fs = New System.IO.FileStream(strCheckoutFilePath.ToString + "\" + strFileNamePath.ToString, System.IO.FileMode.Create, System.IO.FileAccess.Write) 'Create FileStream object with assign  arguments
                        ElseIf blnIsCheckoutFile = True And blnExport = True Then 'Use for CheckOut purpose.
                            If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(strFileNamePath.ToString)) Then
                                System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(strFileNamePath.ToString))
                            End If
                            If System.IO.File.Exists(strFileNamePath.ToString) Then
                                System.IO.File.SetAttributes(strFileNamePath, System.IO.FileAttributes.Normal)
                                System.IO.File.Delete(strFileNamePath.ToString)
                            End If
                            fs = New System.IO.FileStream(strFileNamePath.ToString, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write) 'Create FileStream object with assign  arguments
                        End If
                        TotalSize = Long.Parse(sendinfo.Substring(4).ToString().Trim())

                        SendMessage(clientsocket, SEND.ToString() + strSourcePhysicalPath + ">" + CStr(blnExport)) 'send reply to server and ready to receive the file
                        Exit While
                    ElseIf strServerCommand = FILENOTEFOUND Then
                        XtraMessageBox.Show(Message("A65"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    Else
                        Return False
                    End If
                End If
            End While
            Dim clientData As [Byte]()
            clientData = New [Byte](4095) {}
            Dim bytesSum As Long = 0
            While TotalBytesReceived < TotalSize
                Dim bytReceived As Integer

                Try
                    bytReceived = clientsocket.Receive(clientData, clientData.Length, 0)
                    If bytReceived = 0 Then Return False
                    fs.Write(clientData, 0, bytReceived)
                    TotalBytesReceived += bytReceived 'increase the amount of byte received
                    SendMessage(clientsocket, REGULAR.ToString() + "Bytes received properly")
                Catch ex As Exception
                    If show_error Then
                        MsgBox(ex.ToString)
                    End If
                    SendMessage(clientsocket, "ERR5Bytes trnsferring error in") 'send error message to client
                    Return False
                End Try

            End While
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                connectionLost(False, False)
            End If
            If InStr(ex.ToString, "Access to the path") Then
                blnAccessPath = False
            End If
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        Finally
            If fs IsNot Nothing Then fs.Close()
        End Try
    End Function

    Public Function DOMAINUSER_AUTHENTICATION(ByVal UNAME As String, ByVal UPWD As String) As Boolean 'FUNCTION TO DOMAIN USER AUTHENTICATION.
        Try
            SendMessage(clientsocket, DOMAINUSERAUTHENTICATION + UNAME + ">" + Encrypt(UPWD, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192))
            Return RecevieMessage()
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function DATABASEINFORMATION() As Boolean 'FUNCTION TO DATABASE INFORMATION.
        SendMessage(clientsocket, DATABASEINFO)
        Dim bytesize As Integer
        Dim serverdata As Byte()
        serverdata = New Byte(4096) {}
        Dim serverMessage As String
        Dim strServerCommand As String
        Dim decrypstring As String()
        Try
            bytesize = clientsocket.Receive(serverdata, serverdata.Length, 0)
            serverMessage = System.Text.Encoding.ASCII.GetString(serverdata)
            serverMessage = serverMessage.Trim(Chr(0))

            If bytesize > 0 Then
                strServerCommand = ParseMessage(serverMessage)
                If strServerCommand = DATABASEINFO Then
                    decrypstring = serverMessage.Substring(4).Split(">"c) 'spit string
                    'saving database into registery for store the database details
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DBName", decrypstring(0))
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("SQLInstanceName", decrypstring(1))
                    Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DBpwd", decrypstring(2))
                    Return True
                ElseIf strServerCommand = ERRORINSOCKET Then
                    Return False
                End If
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function uploadfile() As Boolean
        If blnScoketSuccess = False Then Return False
        'send file from server to client
        Dim handshake As Boolean = False
        Dim bytesize As Integer = 0
        Dim TotalBytessend As Long
        Dim FI As New System.IO.FileInfo(strSourcePhysicalPath)
        Dim reply As String
        Dim TotalSize As Long = FI.Length
        Dim clientData As Byte()
        clientData = New [Byte](4095) {}
        Dim Result As Boolean
        Try
            blnFlnComp = False
            While clientsocket.Available <> 0 OrElse Not handshake
                bytesize = clientsocket.Receive(clientData, clientData.Length, 0)
                reply = System.Text.Encoding.ASCII.GetString(clientData)
                If bytesize > 0 Then
                    Dim strServerCommand As String 'Create string variable
                    strServerCommand = ParseMessage(reply) 'Function calling for parsing message with argumnet ServerMessage
                    If strServerCommand = SEND.ToString Then
                        handshake = True
                    ElseIf strServerCommand = LIMIT Then
                        XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return False
                    ElseIf strServerCommand = RECEIVE Then
                        bollocked = False
                        handshake = True
                        blnFlnComp = True
                        Return True
                    End If
                End If
            End While
            bytesize = 0

            Using fs As New System.IO.FileStream(strSourcePhysicalPath, System.IO.FileMode.Open, System.IO.FileAccess.Read) 'Create FileStream object with assign  arguments
            Dim clientDataa As [Byte]()
            clientDataa = New [Byte](4095) {}
            While TotalBytessend < TotalSize
                bytesize = fs.Read(clientDataa, 0, clientDataa.Length) 'file stream read the byte
                clientsocket.Send(clientDataa, bytesize, 0) 'file stream write the element

                TotalBytessend += bytesize 'increase the amount of byte received
            End While
            End Using 'close the file stream
            clientsocket.Receive(clientData, clientData.Length, 0) 'recive the signal from server that the file is received
            Result = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            blnFlnComp = True
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                connectionLost(False, False)
            End If
            If Err.Number = 57 Then
                blnScoketSuccess = True
                XtraMessageBox.Show(objMain, Message("A175"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return False
            End If
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Result = False
        Finally
        End Try
        Return Result
    End Function

    Public Function SearchFiles() As String()
        Dim Received As Integer
        Dim bytesize As Byte()
        Dim serverMessage As String
        bytesize = New Byte(256) {}
        'Loop while the file is not received
        If blnScoketSuccess = False Then Exit Function
        Received = clientsocket.Receive(bytesize, bytesize.Length, 0)
        serverMessage = System.Text.Encoding.ASCII.GetString(bytesize)
        Try
            Dim blnIsReceived As Boolean = False 'Bool if file is received
            Dim FSize As Long 'file size
            Dim reply As String 'reply
            While blnIsReceived = False 'loop while the file is not received
                If Received > 0 Then 'if received file data more than zero start to save file at specified path
                    Dim strServerCommand As String 'Create string variable
                    strServerCommand = ParseMessage(serverMessage) 'Function calling for parsing message with argumnet ServerMessage
                    If strServerCommand = "RET5" Then
                        reply = serverMessage.Substring(5)
                        Dim strTemp As String
                        strTemp = reply.Trim()
                        FSize = Long.Parse(strTemp)
                        blnIsReceived = True

                        SendMessage(clientsocket, "REC5 File!!") 'send reply to server and ready to receive the file
                    Else
                        Exit Function
                    End If
                Else
                    Exit Function
                End If
            End While

            blnIsReceived = False

            Dim bytesize2 As Byte()
            bytesize2 = New Byte(4095) {} 'reserve size 4096
            Dim count As Long
            While blnIsReceived = False 'loop until specified file is not received
                Try
                    Dim counter As Long = 0
                    Dim Filenames As New List(Of String) 'list to load path of files
                    While count < FSize
                        Received = clientsocket.Receive(bytesize2, bytesize2.Length, 0)
                        If Received > 0 Then 'assign the counter
                            Filenames.Add(System.Text.Encoding.UTF8.GetString(bytesize2, 0, Received)) 'assign file nmae to filenames list
                            count += 1
                        End If
                        If blnSearchThread = False Then SendMessage(clientsocket, "REC5 File!!") Else SendMessage(clientsocket, "SSP5Search Process stop") : Exit While
                    End While
                    Filenames.Add(Nothing)
                    blnIsReceived = True
                    bollocked = False
                    Return Filenames.ToArray()
                Catch ex As Exception
                    blnScoketSuccess = False
                End Try
            End While
        Catch ex As Exception

            WriteLog(ex.ToString)
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                connectionLost(False, False)
            End If
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

    Public Function RecMsg(ByRef rec() As Byte) As Integer
        Dim Received As Integer
        Try
            Received = clientsocket.Receive(rec, rec.Length, 0)
        Catch ex As Exception
            WriteLog(ex.ToString)
            connectionLost(False, False)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            RecMsg = Received
        End Try
    End Function

    Public Function RecevieMessage() As Boolean 'FUNCTION TO RECEIVE THE MESSAGE.
        Dim Received As Integer
        Dim data As Byte()
        data = New Byte(512) {}
        Dim serverMessage As String
        Dim strServerCommand As String
        Try
            Received = clientsocket.Receive(data, data.Length, 0)
            serverMessage = System.Text.Encoding.ASCII.GetString(data)
            serverMessage = serverMessage.Trim(Chr(0))
            If Received > 0 Then
                strServerCommand = ParseMessage(serverMessage)
                If strServerCommand = RECEIVE Then
                    Return True
                ElseIf strServerCommand = ERRORINSOCKET Then '"ERR5" 'ERROR CONSTANT
                    Return False
                ElseIf strServerCommand = LIMIT Then '"LIM5" 'ERROR CONSTANT
                    XtraMessageBox.Show(objMain, Message("A99"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                ElseIf strServerCommand = DOMAINUSERAUTHENTICATION Then
                    Return serverMessage.Substring(4)
                Else
                    Return RecevieMessage()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                connectionLost(False, False)
            End If
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    Public Sub SocketClose()
        Try
            blnScoketSuccess = True
            If Not clientsocket Is Nothing Then
                SendMessage(clientsocket, QUIT.ToString() + " Quit")
                clientsocket.Close()
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            blnScoketSuccess = False
            If ex.Message = "An existing connection was forcibly closed by the remote host" OrElse ex.Message = "An established connection was aborted by the software in your host machine" Then
                connectionLost(False, False)
            End If
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Sub
End Class
End Namespace
