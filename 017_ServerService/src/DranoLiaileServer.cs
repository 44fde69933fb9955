using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Management;
using System.Net;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Security.Principal;
using System.ServiceProcess;
using System.Text;
using System.Threading;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.Win32;
using System.Windows.Forms;
using GalbeRio;
using System.Security.Cryptography;
using System.DirectoryServices;

namespace Server_Service
{
    public partial class DranoLiaileServer : ServiceBase
    {

        /// <summary>
        /// Container released by Dispose when it is non-null.
        /// </summary>
        private IContainer components;

        #region " Variables "

        public const int MAX_PATH = 256;
        int myRbyte;
        long myFSize;
        /// <summary>
        /// Byte length of the last search result line sent by SearchResultSend; like the other
        /// instance fields here it is shared by every client thread.
        /// </summary>
        int myV;
        /// <summary>
        /// Running total of search result bytes sent, reset at the start of each SearchResultSend
        /// call.
        /// </summary>
        Int64 myTrans;
        string myMsg;
        /// <summary>
        /// First port tried by initilizesocket, which counts upward from it until a bind succeeds.
        /// </summary>
        int intPort;
        Thread iniSock;
        Thread iniThread;
        /// <summary>
        /// Listening socket; OnStop closes it, which makes the blocked Accept in initilizesocket
        /// throw and ends the accept loop through its outer catch.
        /// </summary>
        Socket serverSocket;
        /// <summary>
        /// Most recently accepted connection; each Accept overwrites it, so handler threads get
        /// their own reference as a start argument instead of reading this field.
        /// </summary>
        Socket clientSocket;
        TcpClient myTCP;
        /// <summary>
        /// Maps a client's resolved host name to its latest socket, one entry per host name.
        /// </summary>
        Hashtable clientTable;
        /// <summary>
        /// Search clause stored by the SER5 case and read by SearchResultSend; one field serves all
        /// client threads.
        /// </summary>
        string strSearchQuery;
        /// <summary>
        /// Protocol codes: every request starts with one of these four-character codes, which
        /// ParseMessage extracts and ParseCommand switches on; several double as reply prefixes
        /// (REC5, LEN5, NOT5, ERR5, SEN5, REG5, CON5), and codes with no case, such as DBI5, fall
        /// to the default reply.
        /// </summary>
        const string REGULAR = "REG5";
        const string ERRORINSOCKET = "ERR5";
        const string RECEIVE = "REC5";
        const string LENGTH = "LEN5";
        const string FILENOTFOUND = "NOT5";
        const string CONNECTION = "CON5";
        const string USER = "USE5";
        const string QUIT = "QUI5";
        const string RENAME = "REN5";
        const string COPY = "COP5";
        const string CUT = "CUT5";
        const string DELETE = "DEL5";
        const string UPLOAD = "UPL5";
        const string DOWNLOAD = "DOW5";
        const string SEND = "SEN5";
        const string SEARCH = "SER5";
        const string INDEX = "IND5";
        const string STOPSENDING = "SSP5";
        const string DIRCOPY = "DCO5";
        const string WATCHFOLDER = "WCF5";
        const string TRANSFERWF = "TWF5";
        const string DATABASEINFO = "DBI5";
        public const string DOMAINUSERAUTHENTICATION = "DUA5";

        /// <summary>
        /// Root of all file commands, ending in "\Docs\" so client paths are appended directly; for
        /// example DocsLocation "D:\Data" gives "D:\Data\Docs\" unless the drive maps to a share.
        /// </summary>
        private string strDocsPath;
        private string connectionString;
        /// <summary>
        /// Local host name, sent in the CON5 greeting to each client.
        /// </summary>
        string strServerName;
        /// <summary>
        /// Set to true by Decrypt when decryption throws; IsRegister clears it before decrypting
        /// the license key and reads it afterwards to tell a failed decryption from a key that
        /// merely fails validation.
        /// </summary>
        private bool blnDecrypt;
        /// <summary>
        /// Identifier of the first processor, used by IsRegister as the passphrase for decrypting
        /// the license key.
        /// </summary>
        string CpuId;
        string sqlInstanceName;
        /// <summary>
        /// Return codes of WNetGetConnection that UNCPath compares against to pick a message text.
        /// </summary>
        const long ERROR_BAD_DEVICE = 1200L;
        const long ERROR_CONNECTION_UNAVAIL = 1201L;
        const long ERROR_EXTENDED_ERROR = 1208L;
        const int ERROR_MORE_DATA = 234;
        const long ERROR_NOT_SUPPORTED = 50L;
        const long ERROR_NO_NET_OR_BAD_PATH = 1203L;
        const long ERROR_NO_NETWORK = 1222L;
        const long ERROR_NOT_CONNECTED = 2250L;
        const int NO_ERROR = 0;

        #endregion

        #region " Private Function "

        /// <summary>
        /// Called by OptimizeMemory with -1 for both sizes, which asks Windows to trim the process
        /// working set.
        /// </summary>
        [DllImport("kernel32.dll", CharSet = CharSet.Auto, SetLastError = true)]
        static extern bool SetProcessWorkingSetSize(IntPtr procHandle, int min, int max);

        #endregion " Private Function "

        /// <summary>
        /// Fixes the starting port and the host name before the service manager calls OnStart.
        /// </summary>
        public DranoLiaileServer()
        {
            intPort = 52015;
            strServerName = Dns.GetHostName();
            InitializeComponent();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        /// <summary>
        /// ServiceName is the name under which the service control manager knows this service.
        /// </summary>
        [DebuggerStepThrough]
        private void InitializeComponent()
        {
            this.ServiceName = "DranoLiaileServer";
        }

        /// <summary>
        /// Reads configuration and hands licensing and socket setup to a thread, so OnStart returns
        /// without waiting for WMI, decryption or the bind loop.
        /// </summary>
        protected override void OnStart(string[] args)
        {
            try
            {
                // Reads DocsLocation and appends "\Docs\"; if the registry key or value is
                // missing, the failure lands in the catch below, no thread is started and the
                // service keeps running without listening.
                strDocsPath = Conversions.ToString(Operators.ConcatenateObject(Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVPro").GetValue("DocsLocation"), "\\Docs\\"));
                // For a drive-letter path, the first two characters (for example "Z:") go to
                // UNCPath; if the drive maps to a share, "Z:\Data\Docs\" becomes the share path
                // plus "\Data\Docs\", and an empty answer keeps the local path.
                if (!strDocsPath.StartsWith("\\\\"))
                {
                    string uncPath = UNCPath(Strings.Mid(strDocsPath, 1, 2));
                    if (uncPath != null && Operators.CompareString(uncPath.Trim(), "", false) != 0)
                        strDocsPath = uncPath.ToString().Trim() + Strings.Mid(strDocsPath, 3, strDocsPath.Length);
                }
                // Creates the root so later existence checks and writes under it have a folder to
                // work in.
                if (!Directory.Exists(strDocsPath))
                    Directory.CreateDirectory(strDocsPath);
                sqlInstanceName = Conversions.ToString(Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVPro").GetValue("SQLInstanceName"));
                // The thread runs initilizeThread, which starts the listener only when licensing
                // passes.
                iniThread = new Thread(new ThreadStart(initilizeThread));
                iniThread.Start();
            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
            }
        }

        /// <summary>
        /// Closes only the listening socket; client handler threads already running keep their own
        /// sockets. If licensing failed, serverSocket is null and the resulting exception is
        /// logged.
        /// </summary>
        protected override void OnStop()
        {
            try
            {
                serverSocket.Close();
            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
            }
        }

        #region " Public Subroutine "

        /// <summary>
        /// Copies the directory.
        /// </summary>
        /// <param name="Src">The SRC.</param>
        /// <param name="Dst">The DST.</param>
        public void copyDirectory(String Src, String Dst)
        {
            String[] Files;

            try
            {

                // A trailing separator is needed because file and folder names below are appended
                // to Dst by plain concatenation.
                if (!Dst.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()))
                    Dst += System.IO.Path.DirectorySeparatorChar;

                if (!Directory.Exists(Dst))
                    Directory.CreateDirectory(Dst);

                // Entries include files and subfolders; subfolders recurse with a matching nested
                // target, so the whole tree is copied. Paths are not checked here, so callers
                // check source and target roots first.
                Files = Directory.GetFileSystemEntries(Src);

                foreach (string Element in Files)
                {
                    if (Directory.Exists(Element))
                        copyDirectory(Element, Dst + Path.GetFileName(Element));
                    else
                    {
                        // Resets attributes on an existing target, so a read-only copy does not
                        // make the overwriting File.Copy fail.
                        if (File.Exists(Dst + Path.GetFileName(Element)))
                            File.SetAttributes(Dst + Path.GetFileName(Element), FileAttributes.Normal);
                        File.Copy(Element, Dst + Path.GetFileName(Element), true);
                    }
                }
            }
            catch (Exception exc)
            {
                // Logs and rethrows so the caller can report the failure; because every recursion
                // level does the same, an error deep in the tree is logged once per level on its
                // way up.
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                throw;
            }

        }


        #region " intilizethread "

        /// <summary>
        /// Initilizethreads this instance.
        /// Starts the socket thread.
        /// </summary>
        public void initilizeThread()
        {
            try
            {
                // CpuId must be set before IsRegister, which uses it as the passphrase for the
                // license key.
                CpuId = Conversions.ToString(GetCpuid());
                // When licensing fails, no listener is started and the service stays running
                // without accepting connections.
                if (this.IsRegister())
                {


                    iniSock = new Thread(new ThreadStart(initilizesocket));
                    iniSock.Start();

                }
            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
            }
        }

        #endregion " intilizethread "

        #region " initilizesocket "

        public void initilizesocket()
        {
            // Marks a successful bind and ends the retry loop below.
            bool flag = false;
            try
            {
                int num1 = intPort;
                clientTable = new Hashtable();
                // Tries the port and moves one up on any failure; for example, if 52015 is taken
                // the service ends up on 52016. The loop has no upper bound.
                do
                {
                    try
                    {
                        serverSocket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);
                        serverSocket.Blocking = true;
                        serverSocket.Bind(new IPEndPoint(IPAddress.Any, num1));
                        serverSocket.Listen(10);
                        // Records the chosen port in the registry value "portno" as a string.
                        Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVPro", true).SetValue("portno", Conversions.ToString(num1));
                        flag = true;
                        // In a do-while, continue jumps to the condition, so a set flag ends the
                        // loop here.
                        continue;
                    }
                    catch (Exception)
                    {
                        ++num1;
                        continue;
                    }
                }
                while (flag != true);
                // Accepts connections for the life of the listening socket, starting one handler
                // thread each.
                while (true)
                {

                    clientSocket = serverSocket.Accept();

                    try
                    {
                        // Reverse lookup of the remote address; if it fails, the empty catch skips
                        // the table update but the connection is still served.
                        string hostName = Dns.GetHostEntry(((IPEndPoint)clientSocket.RemoteEndPoint).Address.ToString()).HostName;

                        // A host that connects again replaces its old entry; the old socket is not
                        // closed here and keeps serving on its own thread.
                        if (clientTable.Contains(hostName))
                        {
                            Socket tempSocket;
                            tempSocket = (Socket)clientTable[hostName];
                            tempSocket = null;
                            clientTable.Remove(hostName);
                        }
                        if (clientTable.Contains(hostName) == false)
                            clientTable.Add(hostName, clientSocket);

                    }
                    catch (Exception)
                    {
                    }
                    //'Lets create a new Thread to handle this Connection

                    Thread listenThread = new Thread(new ParameterizedThreadStart(listensend));
                    // The socket is handed over as the start argument, so the handler keeps it
                    // even after the next Accept overwrites clientSocket.
                    listenThread.Start(clientSocket);
                }
            }
            catch (Exception)
            {
            }

        }

        #endregion " initilizesocket "

        #region " listensend "

        /// <summary>
        /// Serves one client: greets it with CON5, then reads each command (a 4-character code and
        /// its parameters), hands it to ParseCommand and goes on while ParseCommand returns true.
        /// </summary>
        public void listensend(object acceptedSocket)
        {
            Socket mySocket = (Socket)acceptedSocket;
            try
            {
                // Each Receive into this 513-byte buffer is treated as one whole command.
                byte[] bytes = new byte[513];
                // The greeting is "CON5 " plus the host name; if it cannot be sent, the finally
                // block closes the socket and the handler ends.
                if (SendMessage(ref mySocket, CONNECTION + " " + strServerName) == false)
                    return;
                while (true)
                {
                    // When the client closes, Receive returns 0, the message is empty,
                    // ParseMessage maps it to QUI5 and ParseCommand returns false, which ends the
                    // loop.
                    int recv = mySocket.Receive(bytes, bytes.Length, SocketFlags.None);
                    string clientmessage = Encoding.ASCII.GetString(bytes, 0, recv);
                    if (ParseCommand(ParseMessage(clientmessage), clientmessage, ref mySocket) == false)
                        break;
                }
            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
            }
            finally
            {
                // Runs on every exit path, including a false from ParseCommand and any exception.
                mySocket.Close();
            }
        }

        #endregion " listensend "

        #region " SendMessage "

        /// <summary>
        /// Encodes as ASCII, so characters outside ASCII go out as '?'; returns false after logging
        /// a send failure, so callers can end the session.
        /// </summary>
        private bool SendMessage(ref Socket sendsock, string message)
        {
            try
            {
                byte[] bytes = Encoding.ASCII.GetBytes(message);
                sendsock.Send(bytes, bytes.Length, SocketFlags.None);
                return true;
            }
            catch (Exception ex)
            {
                GalbeRio.ModMain.WriteLogServer(ex.ToString());
                return false;
            }
        }


        #endregion " SendMessage "

        #region " ParseMessage "

        /// <summary>
        /// Returns the four-character command code at the start of a request.
        /// </summary>
        private string ParseMessage(string strMsg)
        {
            try
            {
                // An empty or whitespace-only message counts as QUI5, which is how a closed
                // connection ends the session.
                if ((strMsg.Trim() == "") || (strMsg.Trim() == null))
                    return (QUIT);
                // A message shorter than four characters makes Substring throw, so null is
                // returned; ParseCommand's switch matches no case with null and replies "MESSAGE".
                string strCmd = strMsg.Substring(0, 4);
                return (strCmd);

            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                return null;

            }
        }

        #endregion " ParseMessage "

        #region " ParseCommand "

        /// <summary>
        /// Performs one request and replies; true keeps the session, false ends it. Parameters
        /// follow the code and are separated by '&gt;', as in "REN5 a\FL1.doc&gt;a\FL2.doc".
        /// </summary>
        private bool ParseCommand(string ClientCommand, string clientmessage, ref Socket mySocket)
        {
            try
            {

                //'Split the Client Message
                string[] strAry = new string[4];
                // These locals are shared by all cases of the switch below.
                string strFName;
                string strTgtFile;
                string strParams;
                string NextInfo;
                Int64 tempLen;
                tempLen = 0;
                Int64 totalRecv;
                totalRecv = 0;
                Int32 recv;
                byte[] recvbytes;
                // 4096-byte chunk buffer for the UPL5 and SEN5 transfers.
                recvbytes = new byte[4096];
                bool flag;
                flag = false;
                System.IO.FileStream Fs = null;

                switch (ClientCommand)
                {
                    case USER:
                        // USE5 is answered with "SEN5 " and the session continues.
                        if (SendMessage(ref mySocket, "SEN5 ") == false)
                            return false;
                        return true;

                    case QUIT:
                        // QUI5, and any empty read mapped to it, ends the session.
                        return false;

                    case RECEIVE:
                        // REC5 needs no reply and keeps the session.
                        return true;

                    // REN5 "old>new": renames a file within the documents folder, both names
                    // relative to strDocsPath.
                    case RENAME:
                        {
                            try
                            {
                                // Substring(4) drops the code; a request without '>' makes
                                // strAry[1] throw, which the catch turns into an ERR5 reply.
                                strParams = clientmessage.Substring(4).Trim();
                                strAry = strParams.Split('>');
                                strFName = strAry[0].Trim();
                                strTgtFile = strAry[1].Trim();
                                // InDocsPath is used only for its throw: a name outside the root
                                // raises UnauthorizedAccessException, caught below as ERR5, and
                                // the unmodified name is used afterwards.
                                InDocsPath(strDocsPath + strFName);
                                InDocsPath(strDocsPath + strTgtFile);
                                try
                                {
                                    // File.Move fails on an existing target, so the target is
                                    // deleted first, but only when the source exists; a failed
                                    // delete is ignored and the Move then throws.
                                    if (File.Exists(strDocsPath + strFName) && File.Exists(strDocsPath + strTgtFile))
                                        File.Delete(strDocsPath + strTgtFile);
                                }
                                catch (Exception)
                                {
                                }
                                // A missing source moves nothing, yet REC5 is still sent.
                                if (File.Exists(strDocsPath + strFName))
                                    File.Move(strDocsPath.Trim() + strFName.Trim(), strDocsPath.Trim() + strTgtFile.Trim());
                                if (SendMessage(ref mySocket, "REC5 File Received Properly") == false)
                                    return false;
                            }
                            catch (Exception exc)
                            {
                                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                                if (SendMessage(ref mySocket, "ERR5Error in file transferring.") == false)
                                    return false;
                            }
                        }
                        return true;

                    #region Domain User Authetication

                    // DUA5 "user>password": the password arrives encrypted with the fixed key also
                    // used for the trial values and is decrypted before the directory bind.
                    case DOMAINUSERAUTHENTICATION:
                        {
                            try
                            {
                                strParams = clientmessage.Substring(4);
                                // Trimming '\0' removes padding bytes that would otherwise end up
                                // in the user name or password.
                                strParams = strParams.Trim('\0');
                                strAry = strParams.Split('>');
                                string USER_NAME = strAry[0].Trim();
                                string USER_PWD = strAry[1].Trim();
                                // A password that fails to decrypt becomes null, which
                                // GetActiveDirectoryUser rejects without contacting the server.
                                USER_PWD = Decrypt(USER_PWD, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192);

                                // The reply is "DUA5True" or "DUA5False".
                                if (SendMessage(ref mySocket, DOMAINUSERAUTHENTICATION + Conversions.ToString(GetActiveDirectoryUser(USER_NAME, USER_PWD))) == false)
                                    return false;
                            }
                            catch (Exception)
                            {
                                // Any exception, such as a missing '>' part, ends the session
                                // without a reply.
                                return false;
                            }
                        }
                        return true;

                    #endregion


                    // DCO5 "src>dst": copies the contents of folder src into dst, not src itself;
                    // for example "DCO5 A>B" copies A\x.txt to B\x.txt and the tree A\sub to
                    // B\sub.
                    case DIRCOPY:
                        {
                            try
                            {
                                strParams = clientmessage.Substring(4);
                                strParams = strParams.Trim('\0');
                                strAry = strParams.Split('>');
                                strFName = strAry[0].Trim();
                                strTgtFile = strAry[1].Trim();
                                InDocsPath(strDocsPath + strFName);
                                InDocsPath(strDocsPath + strTgtFile);
                                // A missing source makes this throw, and a missing target folder
                                // makes the first File.Copy throw; both are answered with ERR5.
                                string[] folders = System.IO.Directory.GetFileSystemEntries(strDocsPath + strFName);
                                foreach (string str in folders)
                                {
                                    if (Directory.Exists(str))
                                        copyDirectory(str, strDocsPath + strTgtFile + "\\" + Path.GetFileName(str));
                                    else
                                        File.Copy(str, strDocsPath + strTgtFile + "\\" + Path.GetFileName(str), true);
                                }
                                if (SendMessage(ref mySocket, "REC5 File Received Properly") == false)
                                    return false;
                            }
                            catch (Exception exc)
                            {
                                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                                SendMessage(ref mySocket, "ERR5Error in file transferring.");
                                // The session ends only when the exception text equals this exact
                                // message; any other error keeps the session open after the ERR5
                                // reply.
                                if (exc.Message == "An existing connection was forcibly closed by the remote host")
                                    return false;
                            }
                        }
                        return true;

                    // COP5 "src>dst": copies one file within the documents folder. Parsing sits
                    // outside the inner try, so a request without '>' reaches the outer catch and
                    // ends the session.
                    case COPY:
                        {
                            strParams = clientmessage.Substring(4);
                            strParams = strParams.Trim('\0');
                            strAry = strParams.Split('>');
                            strFName = strAry[0].Trim();
                            strTgtFile = strAry[1].Trim();
                            try
                            {
                                InDocsPath(strDocsPath + strFName);
                                InDocsPath(strDocsPath + strTgtFile);

                                // A target whose full path would pass 255 characters gets "LIM5
                                // File" and the session continues; for example a 40-character root
                                // with a 220-character target gives 260.
                                if (strDocsPath.Length + strTgtFile.Length > 255)
                                {
                                    SendMessage(ref mySocket, "LIM5 File");
                                    return true;
                                }
                                else
                                {
                                    // Only names whose last segment starts with "FL" are copied;
                                    // other names are skipped silently, yet REC5 is still sent.
                                    if (Strings.Mid(Path.GetFileName(strFName), 1, 2) == "FL")
                                    {
                                        if (File.Exists(strDocsPath + strFName))
                                        {
                                            // Creates the target's parent folder; for a bare name
                                            // such as "FL1.doc" GetDirectoryName is empty and the
                                            // check falls on the root itself.
                                            if (!Directory.Exists(strDocsPath + Path.GetDirectoryName(strTgtFile)))
                                            {
                                                Directory.CreateDirectory(strDocsPath + Path.GetDirectoryName(strTgtFile));
                                            }
                                            Application.DoEvents();
                                            // Overwrites an existing target.
                                            File.Copy(strDocsPath.Trim() + strFName, strDocsPath.Trim() + strTgtFile, true);
                                        }
                                    }
                                    if (SendMessage(ref mySocket, "REC5 File Received Properly") == false)
                                        return false;
                                }
                            }
                            catch (Exception exc)
                            {
                                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                                SendMessage(ref mySocket, "ERR5Error in file transferring.");
                                if (exc.Message == "An existing connection was forcibly closed by the remote host")
                                    return false;
                            }
                        }
                        return true;

                    // TWF5 "name>target": moves a file from the WF folder under the documents root
                    // to a path relative to the root.
                    case TRANSFERWF:
                        {
                            // Writes "0" to the log on every TWF5 request.
                            GalbeRio.ModMain.WriteLogServer("0");
                            strParams = clientmessage.Substring(4).Trim();
                            strAry = strParams.Split('>');
                            strFName = strAry[0].Trim();
                            strTgtFile = strAry[1].Trim();

                            string wfdrive = strDocsPath + "\\WF";
                            try
                            {

                                InDocsPath(wfdrive + "\\" + strFName);
                                InDocsPath(strDocsPath + "\\" + strTgtFile);

                                // The length limit here counts the WF folder path instead of the
                                // root.
                                if (wfdrive.Length + strTgtFile.Length > 255)
                                {
                                    SendMessage(ref mySocket, "LIM5 File");
                                    return true;
                                }
                                else
                                {
                                    if (File.Exists(wfdrive + "\\" + strFName))
                                    {
                                        if (!Directory.Exists(strDocsPath + Path.GetDirectoryName(strTgtFile)))
                                        {
                                            Directory.CreateDirectory(strDocsPath + Path.GetDirectoryName(strTgtFile));
                                        }
                                        // Resets the source's attributes so a read-only file can
                                        // be moved.
                                        File.SetAttributes(wfdrive + "\\" + strFName, FileAttributes.Normal);
                                        try
                                        {
                                            // A Move onto an existing target throws, so the catch
                                            // deletes the target and retries once; a second
                                            // failure reaches the outer catch and ERR5.
                                            File.Move(wfdrive + "\\" + strFName, strDocsPath + "\\" + strTgtFile);
                                        }
                                        catch (Exception)
                                        {
                                            File.Delete(strDocsPath + "\\" + strTgtFile);
                                            File.Move(wfdrive + "\\" + strFName, strDocsPath + "\\" + strTgtFile);
                                        }
                                    }
                                    if (SendMessage(ref mySocket, "REC5 File Received Properly") == false)
                                        return false;
                                }

                            }
                            catch (Exception exc)
                            {
                                SendMessage(ref mySocket, "ERR5Error in file transferring.");
                                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                                if (exc.Message == "An existing connection was forcibly closed by the remote host")
                                    return false;
                            }
                        }
                        return true;

                    // CUT5 "src>dst": moves a file as a copy followed by a delete, again only for
                    // "FL" names; parsing is outside the try, so a malformed request ends the
                    // session.
                    case CUT:
                        strParams = clientmessage.Substring(4).Trim();
                        strAry = strParams.Split('>');
                        strFName = strAry[0].Trim();
                        strTgtFile = strAry[1].Trim();
                        try
                        {
                            InDocsPath(strDocsPath + strFName);
                            InDocsPath(strDocsPath + strTgtFile);

                            if (strDocsPath.Length + strTgtFile.Length > 255)
                            {
                                SendMessage(ref mySocket, "LIM5 File");
                                return true;
                            }
                            else
                            {
                                if (Strings.Mid(Path.GetFileName(strFName), 1, 2) == "FL")
                                {
                                    if (File.Exists(strDocsPath + strFName))
                                    {
                                        if (!Directory.Exists(strDocsPath + Path.GetDirectoryName(strTgtFile)))
                                        {
                                            Directory.CreateDirectory(strDocsPath + Path.GetDirectoryName(strTgtFile));
                                        }
                                        // The copy comes first, so if it throws the source is left
                                        // in place.
                                        File.Copy(strDocsPath + strFName, strDocsPath + strTgtFile, true);
                                        // Clearing attributes lets File.Delete remove a read-only
                                        // source.
                                        File.SetAttributes(strDocsPath + strFName, FileAttributes.Normal);
                                        File.Delete(strDocsPath + strFName);
                                    }
                                }
                                if (SendMessage(ref mySocket, "REC5 File Received Properly") == false)
                                    return false;
                            }
                        }
                        catch (Exception exc)
                        {
                            GalbeRio.ModMain.WriteLogServer(exc.ToString());
                            SendMessage(ref mySocket, "ERR5Error in file transferring.");
                            if (exc.Message == "An existing connection was forcibly closed by the remote host")
                                return false;
                        }
                        return true;

                    // DEL5 "name": "FL" names are deleted as files and "FD" names as folders with
                    // everything inside them; for example "DEL5 proj\FD12" removes proj\FD12 and
                    // its contents.
                    case DELETE:
                        {
                            try
                            {
                                strParams = clientmessage.Substring(4).Trim();
                                strAry = strParams.Split('>');
                                strFName = strAry[0];
                                InDocsPath(strDocsPath + strFName);
                                // The prefix is tested on the last path segment only; names with
                                // other prefixes are left alone but still get REC5.
                                if (Strings.Mid(Path.GetFileName(strFName), 1, 2) == "FL")
                                {
                                    if (File.Exists(strDocsPath + strFName))
                                    {
                                        File.Delete(strDocsPath + strFName);
                                    }
                                }
                                else if (Strings.Mid(Path.GetFileName(strFName), 1, 2) == "FD")
                                {
                                    if (Directory.Exists(strDocsPath + strFName))
                                    {
                                        Directory.Delete(strDocsPath + strFName, true);
                                    }
                                }
                                SendMessage(ref mySocket, "REC5 File Received Properly");
                                return true;
                            }
                            catch (Exception exc)
                            {
                                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                                SendMessage(ref mySocket, "ERR5Error in file transferring.");
                                if (exc.Message == "An existing connection was forcibly closed by the remote host")
                                    return false;
                            }
                        }
                        return true;


                    // UPL5 "name>length>folder": receives length bytes into folder\name under the
                    // root; for example "UPL5 FL1.doc>2048>proj\a" writes 2048 bytes to
                    // proj\a\FL1.doc.
                    case UPLOAD:
                        strParams = clientmessage.Substring(4).Trim();
                        strAry = strParams.Split('>');
                        // The length goes through Conversions.ToInteger, so it must fit in an int
                        // (at most 2,147,483,647); a bad value throws outside the inner try and
                        // ends the session.
                        tempLen = Conversions.ToInteger(strAry[1].ToString());
                        strFName = strAry[0].Trim();
                        strTgtFile = strAry[2].Trim();
                        // Unlike COP5, the limit counts root, name and folder together.
                        if (strDocsPath.Length + strFName.Length + strTgtFile.Length > 255)
                        {
                            SendMessage(ref mySocket, "LIM5 File");
                            return true;
                        }
                        InDocsPath(strDocsPath + strTgtFile);
                        InDocsPath(strDocsPath + strTgtFile + "\\" + strFName);
                        // A zero-length upload creates the folder and an empty file and replies at
                        // once, without asking for data; OpenOrCreate leaves an existing file's
                        // content as it was.
                        if (tempLen == 0)
                        {
                            if (!System.IO.Directory.Exists(strDocsPath + strTgtFile))
                            {
                                System.IO.Directory.CreateDirectory(strDocsPath + strTgtFile);
                                System.IO.DirectoryInfo di = new System.IO.DirectoryInfo(strDocsPath + strTgtFile);
                                di.Attributes = System.IO.FileAttributes.Normal;
                            }
                            System.IO.FileStream Fs0 = new System.IO.FileStream(strDocsPath + strTgtFile + "\\" + strFName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write);
                            Fs0.Close();

                            SendMessage(ref mySocket, "REC5File Received Properly");
                            return true;
                        }
                        // "SEN5 File" tells the client to start sending the bytes.
                        SendMessage(ref mySocket, "SEN5 File");
                        try
                        {
                            if (System.IO.Directory.Exists(strDocsPath + strTgtFile) == false)
                            {
                                System.IO.Directory.CreateDirectory(strDocsPath + strTgtFile);
                                System.IO.DirectoryInfo dir = new System.IO.DirectoryInfo(strDocsPath + strTgtFile);
                                dir.Attributes = System.IO.FileAttributes.Normal;
                            }
                            // An existing file is removed first so the new content does not keep
                            // old bytes past its end.
                            if (System.IO.File.Exists(strDocsPath + strTgtFile + "\\" + strFName))
                            {
                                System.IO.File.Delete(strDocsPath + strTgtFile + "\\" + strFName);
                            }

                            Fs = new System.IO.FileStream(strDocsPath + strTgtFile + "\\" + strFName, System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.Write);
                            // Reads until length bytes have arrived, draining whatever is
                            // available in each inner pass; for example 2048 bytes arriving as
                            // 1460 and 588 take two reads.
                            while (totalRecv < tempLen)
                            {
                                do
                                {
                                    recv = mySocket.Receive(recvbytes, recvbytes.Length, SocketFlags.None);
                                    // A closed connection leaves the partial file on disk and ends
                                    // the session.
                                    if (recv == 0)
                                    {
                                        Fs.Close();
                                        return false;
                                    }
                                    Fs.Write(recvbytes, 0, recv);
                                    totalRecv = totalRecv + recv;
                                } while (mySocket.Available != 0);
                            }

                            Fs.Close();
                            System.IO.File.SetAttributes(strDocsPath + strTgtFile + "\\" + strFName, System.IO.FileAttributes.Normal);
                            // "REG5" reports a complete upload.
                            SendMessage(ref mySocket, "REG5");
                        }
                        catch (Exception exc)
                        {
                            GalbeRio.ModMain.WriteLogServer(exc.ToString());
                            // With the stream open, the error closes it and ends the session
                            // without a reply; otherwise any file at the target path is removed
                            // and ERR5 is sent.
                            if (!(Fs == null))
                            {
                                Fs.Close();
                                return false;
                            }
                            else
                            {
                                if (System.IO.File.Exists(strDocsPath + strTgtFile + "\\" + strFName))
                                {
                                    System.IO.File.Delete(strDocsPath + strTgtFile + "\\" + strFName);
                                }
                            }
                            SendMessage(ref mySocket, "ERR5Error in file transferring.");
                            if (exc.Message == "An existing connection was forcibly closed by the remote host")
                                return false;
                        }
                        return true;

                    // DOW5 "name": replies only with the size, as "LEN5" plus the byte count, or
                    // "NOT5" when the file is missing; the bytes themselves are sent by SEN5.
                    case DOWNLOAD:
                        strParams = clientmessage.Substring(4).Trim();
                        strAry = strParams.Split('>');
                        strFName = strAry[0];
                        InDocsPath(strDocsPath + strFName);
                        // FileInfo does not throw for a missing file; Length is read only after
                        // the existence check.
                        System.IO.FileInfo getSize = new System.IO.FileInfo(strDocsPath + strFName);
                        if (System.IO.File.Exists(strDocsPath + strFName))
                        {
                            SendMessage(ref mySocket, "LEN5" + Conversions.ToString(getSize.Length));
                        }
                        else
                        {
                            SendMessage(ref mySocket, "NOT5");
                            getSize = null;
                            return true;
                        }
                        getSize = null;
                        return true;

                    // SEN5 "name>flag": streams a file to the client in 4096-byte chunks. Every
                    // exception, such as a flag ToBoolean cannot read, leads to the false at the
                    // end and closes the session.
                    case SEND:
                        try
                        {
                            strParams = clientmessage.Substring(4).Trim();
                            strAry = strParams.Split('>');
                            strFName = strAry[0].Trim('\0');
                            flag = Conversions.ToBoolean(strAry[1]);
                            InDocsPath(strDocsPath + strFName);
                            // A missing file sends nothing at all and keeps the session.
                            if (System.IO.File.Exists(strDocsPath + strFName))
                            {
                                System.IO.FileInfo getSize1 = new FileInfo(strDocsPath + strFName);
                                tempLen = getSize1.Length;
                                Fs = new FileStream(strDocsPath + strFName, FileMode.Open, FileAccess.Read);
                                bool stopSending = false;
                                // Each chunk is sent and then a reply is awaited before the next;
                                // for example a 10000-byte file goes out as 4096, 4096 and 1808
                                // bytes with three replies read.
                                while (tempLen > totalRecv)
                                {
                                    int len = Fs.Read(recvbytes, 0, recvbytes.Length);
                                    mySocket.Send(recvbytes, len, SocketFlags.None);
                                    totalRecv += len;
                                    byte[] bytes = new byte[513];

                                    do
                                    {
                                        recv = mySocket.Receive(bytes, bytes.Length, SocketFlags.None);
                                        // Decodes the whole buffer, so bytes left from an earlier
                                        // reply may follow the new ones; only the first four
                                        // characters are checked.
                                        clientmessage = Encoding.ASCII.GetString(bytes);
                                        if (recv > 0)
                                        {
                                            // A reply beginning with "ERR5" stops the transfer;
                                            // the trailing REC5 below is still sent when flag is
                                            // true.
                                            if (ParseMessage(clientmessage) == ERRORINSOCKET)
                                            {
                                                stopSending = true;
                                                break;
                                            }
                                        }
                                        else
                                        {
                                            // A closed connection mid-transfer ends the session.
                                            Fs.Close();
                                            return false;
                                        }
                                    } while (!(mySocket.Available == 0));
                                    if (stopSending)
                                        break;
                                }
                                Fs.Close();
                                Application.DoEvents();
                                // With flag true, "REC5 File Received Properly" marks the end of
                                // the stream.
                                if (flag == true)
                                {
                                    if (SendMessage(ref mySocket, "REC5 File Received Properly") == false)
                                        GalbeRio.ModMain.WriteLogServer("Error in sending message");

                                }

                            }
                            return true;
                        }
                        catch (Exception exc)
                        {
                            GalbeRio.ModMain.WriteLogServer(exc.ToString());
                            if (exc.Message == "An existing connection was forcibly closed by the remote host")
                                return false;
                        }
                        return false;

                    case SEARCH:
                        try
                        {
                            // The whole text after the code is kept, including any '>' parts;
                            // SearchResultSend uses only the first part.
                            strSearchQuery = clientmessage.Substring(4).Trim();
                            SearchResultSend(ref mySocket);
                            // SearchResultSend handles its own failures, so the session continues
                            // after any search.
                            return true;
                        }
                        catch (Exception exc)
                        {
                            GalbeRio.ModMain.WriteLogServer(exc.ToString());
                            return false;
                        }

                    case INDEX:
                        try
                        {
                            // IND5 is answered with "REC5" only.
                            SendMessage(ref mySocket, RECEIVE);
                            return true;
                        }
                        catch (Exception exc)
                        {
                            GalbeRio.ModMain.WriteLogServer(exc.ToString());
                            SendMessage(ref mySocket, "ERR5");
                            return true;
                        }

                    case WATCHFOLDER:

                        strParams = clientmessage.Substring(4).Trim();
                        System.IO.FileInfo getWatchFolderSize = new System.IO.FileInfo(strDocsPath);
                        if (System.IO.File.Exists(strDocsPath))
                        {
                            SendMessage(ref mySocket, "LEN5" + Conversions.ToString(getWatchFolderSize.Length));
                        }
                        else
                        {
                            SendMessage(ref mySocket, "NOT5");
                            getWatchFolderSize = null;
                            return true;
                        }
                        getWatchFolderSize = null;
                        return true;


                    default:
                        // Unknown codes, and the null code of a message shorter than four
                        // characters, get "MESSAGE" and keep the session.
                        SendMessage(ref mySocket, "MESSAGE");
                        return true;
                }
            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                if (exc.Message == "An existing connection was forcibly closed by the remote host")
                    return false;
                return false;
            }

        }

        #region " GetActiveDirectoryUser "

        /// <summary>
        /// Checks credentials by binding to the directory with them; an empty user name or a null
        /// password is rejected without a network call.
        /// </summary>
        private bool GetActiveDirectoryUser(string UNAME, string UPWD)
        {
            if (string.IsNullOrEmpty(UNAME) || UPWD == null)
                return false;
            try
            {
                string[] split;
                DirectoryEntry entry = new DirectoryEntry();
                split = Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVPro").GetValue("ADDomain").ToString().Split('.');
                //method to pass domain
                entry.Path = "LDAP://" + Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVPro").GetValue("ADServer") + "/dc=" + string.Join(",dc=", split);
                entry.Username = UNAME;
                entry.Password = UPWD;
                // Secure authentication makes the bind use Windows negotiation with the given name
                // and password.
                entry.AuthenticationType = AuthenticationTypes.Secure;

                try
                {
                    // DirectoryEntry binds only when first used; reading NativeObject forces the
                    // bind, and wrong credentials throw here and give false.
                    object nativeObject = entry.NativeObject;
                }
                catch (Exception)
                {
                    GalbeRio.ModMain.WriteLogServer("Authentication Fail");
                    return false;
                }

                return true;

            }
            catch (Exception exc)
            {
                // Missing registry values or a malformed path end up here as false.
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                return false;
            }

        }

        #endregion

        /// <summary>
        /// Throws UnauthorizedAccessException unless path resolves to the documents root or below
        /// it; callers rely on the throw and ignore the return value.
        /// </summary>
        private string InDocsPath(string path)
        {
            // Both sides go through GetFullPath, so ".." segments are resolved before comparing;
            // "D:\Data\Docs\..\x" becomes "D:\Data\x\" and is rejected.
            string root = Path.GetFullPath(strDocsPath).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
            // A trailing separator on both sides keeps a sibling such as "D:\Data\Docs2\x" from
            // matching the root "D:\Data\Docs\"; the root itself matches. Invalid path characters
            // make GetFullPath throw, which callers also report as an error.
            string full = Path.GetFullPath(path).TrimEnd(Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
            // The comparison ignores case, like Windows file names.
            if (!full.StartsWith(root, StringComparison.OrdinalIgnoreCase))
                throw new UnauthorizedAccessException("Path is outside the documents folder.");
            return path;
        }

        /// <summary>
        /// Queries the Windows Search index with the client's clause, sends a "RET5 count" header,
        /// waits for one reply and then sends one "path&gt;name&gt;size&gt;" line per hit, each
        /// followed by a reply.
        /// </summary>
        private void SearchResultSend(ref Socket mySocket)
        {

            try
            {
                int incr = 0;
                string DocsPath = strDocsPath;
               
                byte[] bytes;

                string strRetResult;
                byte[] recvbytes;

                string sql;
                string RootPath;

                incr = 0;


                // Only the part before the first '>' is used as the clause, and the shared field
                // is overwritten with it.
                string[] strSearchArgs = strSearchQuery.Split('>');
                strSearchQuery = strSearchArgs[0];

                    // Connects through the Windows Search OLE DB provider to the system index.
                    OleDbConnection conn = new OleDbConnection();
                    RootPath = DocsPath;
                    conn.ConnectionString = "provider=Search.CollatorDSO.1;" +
                        "EXTENDED PROPERTIES='Application=Windows';";

                    conn.Open();
               
                        // With DocsLocation_Local true the search is scoped to the root as a file:
                        // path; otherwise the root is rewritten into an otfs: scope named by the
                        // service account's SID.
                        if (Conversions.ToBoolean(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("software\\melranex\\DVPro").GetValue("DocsLocation_Local")) == true)
                        {
                            // The clause is placed verbatim inside the parentheses of the WHERE
                            // condition.
                            sql =
                               "SELECT System.ItemPathDisplay,System.ItemNameDisplay,System.Size FROM SYSTEMINDEX WHERE (" +
                               strSearchQuery.ToString() + ") AND scope ='file:" + RootPath + "'";
                        }
                        else
                        {
                            // Removes "\\" and ':' from the root, so "\\srv\share\Docs\" becomes
                            // "srv\share\Docs\".
                            RootPath = RootPath.Replace(@"\\", "");
                            RootPath = RootPath.Replace(":", "");

                                WindowsIdentity myIdentity = WindowsIdentity.GetCurrent();
                                sql = "SELECT System.ItemPathDisplay,System.ItemNameDisplay,System.Size FROM SYSTEMINDEX WHERE (" + strSearchQuery.ToString() + ") AND scope ='otfs://{" + myIdentity.User.Value.ToString() + "}/" + RootPath + "'";
                          }
                       
                        OleDbCommand cmd = new OleDbCommand(sql, conn);

                        OleDbDataAdapter da = new OleDbDataAdapter(cmd.CommandText, conn);
                        DataSet ds = new DataSet();
                        // Fill loads all rows into table 0; the loop below walks the array
                        // returned by Select(), so rows can be removed from the table while
                        // looping.
                        da.Fill(ds);
                        // The clause is the client's text: rows outside the documents folder are not answered.
                        foreach (DataRow row in ds.Tables[0].Select())
                            try { InDocsPath(row[0].ToString()); }
                            catch (UnauthorizedAccessException) { ds.Tables[0].Rows.Remove(row); }

                        // One result line slot per remaining row, plus one spare.
                        string[] strAry = new string[ds.Tables[0].Rows.Count + 1];
                        // The header carries the row count after filtering, so it matches the
                        // number of lines sent when none fails.
                        SendMessage(ref mySocket, "RET5 " + Conversions.ToString(ds.Tables[0].Rows.Count) + " ");
                       
                        // Each line is the upper-cased path with the root removed, the display
                        // name without extension and the size; "D:\Data\Docs\proj\FL1.doc" named
                        // "FL1.doc" of 2048 bytes gives "PROJ\FL1.DOC>FL1>2048>".
                        for (incr = 0; incr <= ds.Tables[0].Rows.Count - 1; incr++)
                        {
                            string forPath = ds.Tables[0].Rows[incr][0].ToString().ToUpper();
                            forPath = forPath.ToUpper().Replace(DocsPath.ToUpper(), "").ToString();
                            strAry[incr] = Conversions.ToString(forPath + ">" + Path.GetFileNameWithoutExtension(Conversions.ToString(ds.Tables[0].Rows[incr][1])) + ">" + ds.Tables[0].Rows[incr][2] + ">");
                        }


                        // These counters are instance fields, so concurrent searches on different
                        // connections share them.
                        myTrans = 0;
                        myRbyte = 0;
                        recvbytes = new byte[4096];
                        bytes = new byte[513];
                        string strResponse;
                        // Waits for one client reply after the header before any line is sent;
                        // only its byte count is kept.
                        strResponse = Conversions.ToString(mySocket.Receive(bytes, bytes.Length, SocketFlags.None));
                        // Lines go out as UTF-8 while the header went as ASCII; after each line a
                        // reply is read, and a non-empty reply starting with "SSP5" stops the
                        // listing.
                        for (incr = 0; incr <= ds.Tables[0].Rows.Count - 1; incr++)
                        {
                            try
                            {
                                if (strAry[incr] == null)
                                {
                                    incr++;
                                }
                                recvbytes = Encoding.UTF8.GetBytes(strAry[incr]);
                                myV = recvbytes.Length;
                                mySocket.Send(recvbytes, myV, SocketFlags.None);

                                strResponse = Conversions.ToString(mySocket.Receive(bytes, bytes.Length, SocketFlags.None));
                                strRetResult = Encoding.ASCII.GetString(bytes);
                                if (Conversions.ToDouble(strResponse) > 0 && ParseMessage(strRetResult) == STOPSENDING)
                                    break;
                                myTrans = myTrans + myV;
                            }
                            catch (Exception exc)
                            {
                                // A reset connection is rethrown to the outer catch; any other
                                // error just ends the listing.
                                if (exc.Message == "An existing connection was forcibly closed by the remote host")
                                {
                                    throw exc;
                                }
                                break;
                            }

                        }
                        return;
             
            }
            catch (Exception exc)
            {
                // Any failure, such as a provider that cannot be opened or a clause the index
                // rejects, is answered with "NOT5" and logged.
                SendMessage(ref mySocket, FILENOTFOUND);
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
            }
        }





        #endregion " ParseCommand "

        #region " Optimize Memory "

        public void OptimizeMemory()
        {
            try
            {
                Process myProcess = Process.GetCurrentProcess();
                // Passing -1 for both sizes trims the working set of this process.
                SetProcessWorkingSetSize(myProcess.Handle, -1, -1);
            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
            }

        }

        #endregion

        #region " UNC path "
        /// <summary>
        /// Returns the network share behind a drive letter, or the text the call left in the
        /// buffer, normally empty when the drive is not mapped.
        /// </summary>
        public string UNCPath(string strPath)
        {
            try
            {
                // 255 is both the buffer capacity and the in/out size passed to WNetGetConnection.
                int bufsize = 255;
                string retstring;
                StringBuilder sb = new StringBuilder(bufsize);

                // Only "X:" is passed on, whatever the rest of the path.
                string localName = Strings.Left(strPath, 2);
                // The numeric return code is kept as a string and compared with the error
                // constants below as strings.
                retstring = Conversions.ToString(WNetGetConnection(ref localName, sb, ref bufsize));
                string check = retstring;
                if (check == Conversions.ToString(ERROR_BAD_DEVICE))
                {
                    retstring = "Error: Bad Device";
                }
                else if (check == Conversions.ToString(ERROR_CONNECTION_UNAVAIL))
                {
                    retstring = "Error: Connection Un-Available";
                }
                else if (check == Conversions.ToString(ERROR_EXTENDED_ERROR))
                {
                    retstring = "Error: Extended Error";
                }
                else if (check == Conversions.ToString(ERROR_MORE_DATA))
                {
                    retstring = "Error: More Data";
                }
                else if (check == Conversions.ToString(ERROR_NOT_SUPPORTED))
                {
                    retstring = "Error: Feature not Supported";
                }
                else if (check == Conversions.ToString(ERROR_NO_NET_OR_BAD_PATH))
                {
                    retstring = "Error: No Network Available or Bad Path";
                }
                else if (check == Conversions.ToString(ERROR_NO_NETWORK))
                {
                    retstring = "Error: No Network Available";
                }
                else if (check == Conversions.ToString(ERROR_NOT_CONNECTED))
                {
                    retstring = "Error: Not Connected";
                }

                // Both branches return the buffer, so the result depends only on what
                // WNetGetConnection wrote.
                if (Operators.CompareString(sb.ToString().Trim(), "", false) != 0)
                {
                    return sb.ToString();
                }
                else
                {
                    return sb.ToString();
                }

            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
                return null;
            }
        }

        /// <summary>
        /// Binds the ANSI export; VBByRefStr passes the drive string by reference the way Visual
        /// Basic declares do.
        /// </summary>
        [DllImport("mpr.dll", EntryPoint = "WNetGetConnectionA", CharSet = CharSet.Ansi, ExactSpelling = true, SetLastError = true)]
        private static extern int WNetGetConnection([MarshalAs(UnmanagedType.VBByRefStr)] ref string lpszLocalName, StringBuilder lpszRemoteName, ref int cbRemoteName);
        #endregion


        /// <summary>
        /// Reads the first processor's ProcessorId through WMI, trying up to seven times (i from 0
        /// to 6) before giving up.
        /// </summary>
        internal object GetCpuid()
        {
            try
            {
                short i;
                for (i = 0; i <= 6; i = (short)(i + 1))
                {
                    try
                    {
                        string cpuId = string.Empty;

                        // Any WMI error other than NotImplementedException falls to the empty
                        // catch and starts the next attempt.
                        ManagementClass mc = new ManagementClass("Win32_Processor");
                        ManagementObjectCollection moc = mc.GetInstances();

                        foreach (ManagementObject mo in moc)
                        {
                            // Keeps the first processor's id; a null ProcessorId makes ToString
                            // throw and counts as a failed attempt.
                            if (cpuId == string.Empty)
                            {
                                // only return cpuId from first CPU
                                cpuId = mo.Properties["ProcessorId"].Value.ToString();
                            }
                        }

                        // Returns after the first attempt that gets through, which is an empty
                        // string when WMI reports no processors.
                        return cpuId;

                    }
                    catch (NotImplementedException)
                    {
                        // No WMI on this runtime (Mono): there is no CPU id to read.
                        return string.Empty;
                    }
                    catch (Exception)
                    {
                    }
                }

                // After seven failed attempts i is 7; the failure is logged and the application
                // ends.
                if (i > 6)
                {
                    GalbeRio.ModMain.WriteLogServer("Windows Management Instrumentation service is either not running " +
                                            "or is not responding. This operating system service is required by Melranex and" +
                                            "it needs to be running properly before startup can proceed. Please start this service and try again. Startup will now terminate.");
                    ProjectData.EndApp();
                }
            }
            catch (Exception ex)
            {
                GalbeRio.ModMain.WriteLogServer(ex.ToString());
            }
            return null;

        }





        /// <summary>
        /// Returns true for a valid license key, or for an empty DVPKEY when the trial has not
        /// expired; any exception returns false.
        /// </summary>
        bool IsRegister()
        {

            bool isRegister = false;
            try
            {
                // Visual Basic comparison treats a missing value the same as "", so an absent
                // DVPKEY also takes the trial path.
                if (Operators.ConditionalCompareObjectEqual(Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVPro").GetValue("DVPKEY"), "", false))
                {
                    if (IsTrialPeriodExpired() == true)
                    {
                        GalbeRio.ModMain.WriteLogServer("This 30 days trial has ended. Thank you for trying out Melranex.");
                    }
                    else
                    {

                        isRegister = true;
                    }
                }
                else
                {
                    // Cleared so the flag after Decrypt reflects only this decryption.
                    blnDecrypt = false;
                    string decryptKey;
                    string dvpkey = Conversions.ToString(Registry.LocalMachine.OpenSubKey("Software\\Melranex\\DVPro").GetValue("DVPKEY"));
                    Application.DoEvents();
                    // The key is decrypted with this machine's CPU id as the passphrase, so it
                    // must have been encrypted under that id.
                    decryptKey = Decrypt(dvpkey, CpuId, "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192);
                    if ((blnDecrypt == true))
                    {
                        GalbeRio.ModMain.WriteLogServer("Invalid License Key");
                    }
                    else
                    {
                        // The decrypted text is cut into five 5-character groups; text shorter
                        // than 25 characters makes Substring throw and licensing fails.
                        if (this.ValidateKeyDranoLia(decryptKey.Substring(0, 5), decryptKey.Substring(5, 5), decryptKey.Substring(10, 5),
                                    decryptKey.Substring(15, 5), decryptKey.Substring(20, 5)))
                        {

                            isRegister = true;

                        }
                    }



                }


            }
            catch (Exception ex)
            {
                GalbeRio.ModMain.WriteLogServer(ex.ToString());
            }
            return isRegister;


        }

        /// <summary>
        /// Checks a five-group key: every group non-blank and exactly 5 characters, three
        /// cross-group character matches, four fixed character codes in a 10-character string
        /// gathered from the groups, and a 10-character check string that must equal letters
        /// derived from that string.
        /// </summary>
        public bool ValidateKeyDranoLia(string strKey1, string strKey2, string strKey3, string strKey4, string strKey5)
        {
            int I = 0;
            string strPRODUCT = "";
            string strEncDESkey = "";
            string strCheckKey = "";
            string strDESkey = "";
            string strDESLetters = "";
            bool ValidateKeyDranoLia = false;
            // Uses non-short-circuit '|', so all five trims run even after one group is found
            // blank.
            if ((Operators.CompareString(Strings.Trim(strKey1), "", false) == 0) | (Operators.CompareString(Strings.Trim(strKey2), "", false) == 0)
                | (Operators.CompareString(Strings.Trim(strKey3), "", false) == 0) | (Operators.CompareString(Strings.Trim(strKey4), "", false) == 0)
                | (Operators.CompareString(Strings.Trim(strKey5), "", false) == 0))
            {
                ValidateKeyDranoLia = false;

            }
            else
            {
                if (Strings.Len(strKey1) != 5 | Strings.Len(strKey2) != 5 | Strings.Len(strKey3) != 5 | Strings.Len(strKey4) != 5 |
                        Strings.Len(strKey5) != 5)
                {
                    ValidateKeyDranoLia = false;

                }
                else if (Operators.CompareString(Strings.Mid(strKey1, 3, 1), Strings.Mid(strKey3, 2, 1), false) != 0)
                {
                    ValidateKeyDranoLia = false;
                }
                else if (Operators.CompareString(Strings.Mid(strKey2, 1, 1), Strings.Mid(strKey5, 1, 1), false) != 0)
                {
                    ValidateKeyDranoLia = false;
                }
                else if (Operators.CompareString(Strings.Mid(strKey3, 1, 1), Strings.Mid(strKey4, 1, 1), false) != 0)
                {
                    ValidateKeyDranoLia = false;

                }
                else
                {


                    strPRODUCT = strKey1 + strKey2 + strKey3 + strKey4 + strKey5;
                    // Builds ten characters from fixed positions: one each from groups 3, 4, 2, 5
                    // and 5, then two from group 4, one from group 3 and two from group 2.
                    strEncDESkey = Strings.Mid(strKey3, 5, 1) + Strings.Mid(strKey4, 5, 1) + Strings.Mid(strKey2, 4, 1) + Strings.Mid(strKey5, 3, 1) + Strings.Mid(strKey5, 5, 1) +
                                        Strings.Mid(strKey4, 2, 2) + Strings.Mid(strKey3, 1, 1) + Strings.Mid(strKey2, 2, 2);
                    // Builds the ten-character check string from other fixed positions of groups
                    // 4, 1, 5, 2 and 3.
                    strCheckKey = Strings.Mid(strKey4, 4, 1) + Strings.Mid(strKey1, 1, 2) + Strings.Mid(strKey5, 4, 1) +
                                        Strings.Mid(strKey5, 2, 1) + Strings.Mid(strKey2, 5, 1) + Strings.Mid(strKey1, 4, 2) + Strings.Mid(strKey3, 3, 2);

                    // Positions 3, 5, 6 and 10 of the gathered string must hold these exact
                    // character codes.
                    if (Strings.Asc(Strings.Mid(strEncDESkey, 3, 1)) != 66)
                    {
                        ValidateKeyDranoLia = false;

                    }
                    else if (Strings.Asc(Strings.Mid(strEncDESkey, 5, 1)) != 73)
                    {
                        ValidateKeyDranoLia = false;

                    }
                    else if (Strings.Asc(Strings.Mid(strEncDESkey, 6, 1)) != 68)
                    {
                        ValidateKeyDranoLia = false;

                    }
                    else if (Strings.Asc(Strings.Mid(strEncDESkey, 10, 1)) != 74)
                    {
                        ValidateKeyDranoLia = false;

                    }
                    else
                    {
                        // Keeps the last decimal digit of each character's code; a character with
                        // code 83 contributes "3".
                        for (I = 1; I <= Strings.Len(strEncDESkey); I++)
                        {
                            strDESkey = strDESkey + Strings.Right(Conversions.ToString(Strings.Asc(Strings.Mid(strEncDESkey, I, 1))), 1);
                        }

                        for (I = 1; I <= Strings.Len(strDESkey); I++)
                        {
                            // Turns each digit into a letter counting from 'A', so "3" becomes
                            // "D"; the result has the same ten-character length as the check
                            // string.
                            strDESLetters = strDESLetters + Conversions.ToString(Strings.Chr(65 + Conversions.ToInteger(Strings.Mid(strDESkey, I, 1))));
                        }
                        // Binary comparison, so case matters.
                        if (Operators.CompareString(strCheckKey, strDESLetters, false) != 0)
                        {
                            ValidateKeyDranoLia = false;

                        }
                        else
                        {
                            ValidateKeyDranoLia = true;
                        }
                    }


                }
            }

            return ValidateKeyDranoLia;

        }

        /// <summary>
        /// Returns the characters in reverse order, "abc" giving "cba".
        /// </summary>
        public string ReverseString(string strOrigionalText)
        {
            try
            {
                char[] charArray = strOrigionalText.ToCharArray();
                Array.Reverse(charArray);
                strOrigionalText = new string(charArray);
                return (strOrigionalText);

            }
            catch (Exception exc)
            {
                Interaction.MsgBox(exc.ToString());
                return null;

            }
        }

        /// <summary>
        /// Returns true when the trial has ended. Dates and flag live encrypted under
        /// Software\SYSDK, and any exception returns false, meaning not expired.
        /// </summary>
        public bool IsTrialPeriodExpired()
        {
            bool blnExpired = false;

            try
            {
                // On first run the key is absent: today's date and a "TRUE" flag are stored
                // encrypted, and the call reports the trial as ended.
                if (Registry.LocalMachine.OpenSubKey("Software\\SYSDK") == null)
                {

                    // The stored date is "MM/dd/yyyy", which the substring positions below read
                    // back as month 0-1, day 3-4 and year 6-9.
                    string EncInslDate = Encrypt(Strings.Format(DateAndTime.Today, "MM/dd/yyyy"), "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192);
                    Registry.LocalMachine.CreateSubKey("Software\\SYSDK").SetValue("INSTALLDATE", EncInslDate);
                    string EncInslFlag = Encrypt("TRUE", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192);
                    Registry.LocalMachine.CreateSubKey("Software\\SYSDK").SetValue("INSTALLFLAG", EncInslFlag);
                    return true;

                }
                else
                {
                    // Registry value names ignore case, so "InstallDate" reads the value written
                    // as "INSTALLDATE".
                    string InstallDate = Conversions.ToString(Registry.LocalMachine.OpenSubKey("Software\\SYSDK", false).GetValue("InstallDate"));
                    InstallDate = Decrypt(InstallDate, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192);
                    string InstallFlag = Conversions.ToString(Registry.LocalMachine.OpenSubKey("Software\\SYSDK", false).GetValue("InstallFlag"));
                    InstallFlag = Decrypt(InstallFlag, "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192);


                    // Only a "FALSE" flag lets the day count run; "TRUE", any other text, and a
                    // flag that failed to decrypt all report expiry.
                    if (Operators.CompareString(InstallFlag, "FALSE", false) == 0)
                    {
                        int myMonth = Conversions.ToByte(InstallDate.Substring(0, 2));
                        int myDay = Conversions.ToByte(InstallDate.Substring(3, 2));
                        int myYear = Conversions.ToShort(InstallDate.Substring(6, 4));
                        Int16 Days;
                        // Days is the number of days from today to install date plus 30: installed
                        // 10 days ago gives 20, installed 31 days ago gives -1.
                        Days = Conversions.ToShort(Microsoft.VisualBasic.DateAndTime.DateDiff(Microsoft.VisualBasic.DateInterval.Day, DateAndTime.Today, (new DateTime(myYear, myMonth, myDay, 0, 0, 0)).AddDays(30), Microsoft.VisualBasic.FirstDayOfWeek.Sunday, Microsoft.VisualBasic.FirstWeekOfYear.Jan1));

                        // Zero or fewer days left, or more than 30, which happens when today is
                        // before the install date, marks the trial ended and stores a "TRUE" flag
                        // so later checks stop early.
                        if (Days <= 0 | Days > 30)
                        {
                            string EncInslFlag = Encrypt("TRUE", "PASSPHRASE_PLACEHOLDER", "SALT_PLACEHOLDER", "MD5", 9, "IV_PLACEHOLDER16", 192);
                            Registry.LocalMachine.CreateSubKey("Software\\SYSDK").SetValue("INSTALLFLAG", EncInslFlag);
                            return true;
                        }
                        else
                        {
                            return false;
                        }
                    }
                    else if (Operators.CompareString(InstallFlag, "TRUE", false) == 0)
                    {
                        return true;
                    }
                    else
                    {
                        return true;
                    }
                }
            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());

            }

            return blnExpired;

        }
        /// <summary>
        /// Reverses Encrypt: Base64 text is decoded and decrypted with a key derived from the
        /// passphrase, salt, hash name and iteration count; any failure sets blnDecrypt and returns
        /// null.
        /// </summary>
        public string Decrypt(string cipherText, string passPhrase, string saltValue, string hashAlgorithm, int passwordIterations, string initVector, int keySize)
        {
            try
            {
                // Convert strings defining encryption key characteristics into byte
                // arrays. Let us assume that strings only contain ASCII codes.
                // If strings include Unicode characters, use Unicode, UTF7, or UTF8
                // encoding.
                byte[] initVectorBytes = Encoding.ASCII.GetBytes(initVector);
                // The IV string must encode to 16 bytes to match Rijndael's default 128-bit block,
                // or CreateDecryptor throws.
                byte[] saltValueBytes = Encoding.ASCII.GetBytes(saltValue);

                // Convert our ciphertext into a byte array.
                byte[] cipherTextBytes = Convert.FromBase64String(cipherText);

                // First, we must create a password, from which the key will be
                // derived. This password will be generated from the specified
                // passphrase and salt value. The password will be created using
                // the specified hash algorithm. Password creation can be done in
                // several iterations.
                PasswordDeriveBytes password = new PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations);

                // Use the password to generate pseudo-random bytes for the encryption
                // key. Specify the size of the key in bytes (instead of bits).
                byte[] keyBytes = password.GetBytes((int)Math.Round(keySize / 8d));

                // Create uninitialized Rijndael encryption object.
                RijndaelManaged symmetricKey = new RijndaelManaged();

                // It is reasonable to set encryption mode to Cipher Block Chaining
                // (CBC). Use default options for other symmetric key parameters.
                symmetricKey.Mode = CipherMode.CBC;

                // Generate decryptor from the existing key bytes and initialization
                // vector. Key size will be defined based on the number of the key
                // bytes.

                ICryptoTransform decryptor = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes);

                // Define memory stream which will be used to hold encrypted data.
                MemoryStream memoryStream = new MemoryStream(cipherTextBytes);

                // Define cryptographic stream used to read the decrypted data.
                CryptoStream cryptoStream = new CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read);

                // Since at this point we don't know what the size of decrypted data
                // will be, allocate the buffer long enough to hold ciphertext;
                // plaintext is never longer than ciphertext.
                byte[] plainTextBytes = new byte[cipherTextBytes.Length + 1];

                // Start decrypting.
                int decryptedByteCount = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length);

                // Close both streams.
                memoryStream.Close();
                // A single Read is taken as the whole plaintext; its count limits the bytes turned
                // into the string.
                cryptoStream.Close();

                // Convert decrypted data into a string.
                // Let us assume that the original plaintext string was UTF8-encoded.
                string plainText = System.Text.Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount);

                // Return decrypted string.
                return plainText;
            }
            catch (Exception exc)
            {
                // Text that is not Base64, a wrong key or bad padding lands here; blnDecrypt stays
                // set until a caller clears it.
                blnDecrypt = true;
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
            }
            return null;
        }

        /// <summary>
        /// Encrypts UTF-8 text with AES-style Rijndael in CBC mode under a key derived as in
        /// Decrypt and returns Base64; with keySize 192 the key is 24 bytes. Failures are logged
        /// and give null.
        /// </summary>
        public string Encrypt(string plainText, string passPhrase, string saltValue, string hashAlgorithm, int passwordIterations, string initVector, int keySize)
        {
            try
            {
                // Convert strings into byte arrays.
                // Let us assume that strings only contain ASCII codes.
                // If strings include Unicode characters, use Unicode, UTF7, or UTF8
                // encoding.
                byte[] initVectorBytes = Encoding.ASCII.GetBytes(initVector);
                // Salt and IV are taken as ASCII bytes, so the same strings must be used in
                // Decrypt to read the result back.
                byte[] saltValueBytes = Encoding.ASCII.GetBytes(saltValue);

                byte[] plainTextBytes = Encoding.UTF8.GetBytes(plainText);

                // First, we must create a password, from which the key will be derived.
                // This password will be generated from the specified passphrase and
                // salt value. The password will be created using the specified hash
                // algorithm. Password creation can be done in several iterations.
                PasswordDeriveBytes password = new PasswordDeriveBytes(passPhrase, saltValueBytes, hashAlgorithm, passwordIterations);

                // Use the password to generate pseudo-random bytes for the encryption
                // key. Specify the size of the key in bytes (instead of bits).
                byte[] keyBytes = password.GetBytes((int)Math.Round(keySize / 8d));

                // Create uninitialized Rijndael encryption object.
                RijndaelManaged symmetricKey = new RijndaelManaged();

                // It is reasonable to set encryption mode to Cipher Block Chaining
                // (CBC). Use default options for other symmetric key parameters.
                symmetricKey.Mode = CipherMode.CBC;

                // Generate encryptor from the existing key bytes and initialization
                // vector. Key size will be defined based on the number of the key
                // bytes.

                ICryptoTransform encryptor = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes);

                // Define memory stream which will be used to hold encrypted data.
                MemoryStream memoryStream = new MemoryStream();

                // Define cryptographic stream (always use Write mode for encryption).
                CryptoStream cryptoStream = new CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write);

                // Start encrypting.
                cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length);

                // Finish encrypting.
                cryptoStream.FlushFinalBlock();

                // Convert our encrypted data from a memory stream into a byte array.
                byte[] cipherTextBytes = memoryStream.ToArray();

                // Close both streams.
                memoryStream.Close();
                // FlushFinalBlock has already written the padded last block, so the memory stream
                // holds the full ciphertext before closing.
                cryptoStream.Close();

                // Convert encrypted data into a base64-encoded string.

                string cipherText = Convert.ToBase64String(cipherTextBytes);

                // Return encrypted string.
                return cipherText;
            }
            catch (Exception exc)
            {
                GalbeRio.ModMain.WriteLogServer(exc.ToString());
            }
            return null;
        }






        #endregion " Public Subroutine "







    }
}
