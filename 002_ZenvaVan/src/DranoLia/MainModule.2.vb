' Sets up and maintains the application's working state: it builds and sends the SQL that creates
' a database procedure to seed groups, an administrator, twelve drawers and their folder rights,
' and it stamps folder modified dates through objDB. It also writes per-user registry defaults and
' machine-wide Office add-in keys, applies saved view settings to the main form, and detects
' whether another copy of the program is running. Module-level state ties the helpers together:
' curCursor links WaitCursor to DefaultCursorProf, and WaitdlgObject with WiatdlgIdx, or
' WaitDlgForm, links WaitDialogFrm to WaitDialogFormClose. Each method logs failures through
' WriteLog and shows a message box when Show_Error is set; only CreateDefaultCabinet and
' UpdateModifyDate rethrow.
#Region " Imports "

Imports Microsoft.Win32
Imports DevExpress.XtraPrinting
Imports DevExpress.Utils
Imports System.ServiceProcess
Imports System.Configuration.Install

#End Region

Namespace DranoLia
Partial Module MainModule


#Region "CreateDefaultCabinet"

    ''' <summary>
    ''' Sends a single CREATE PROCEDURE statement that defines DEFAULTCABINET. Creating the
    ''' procedure does not run any of the seeding calls in its body; they run only when
    ''' DEFAULTCABINET is executed. If a procedure with that name already exists, the statement
    ''' fails, and the error is logged and rethrown.
    ''' </summary>
    Private Sub CreateDefaultCabinet()
        Dim strSql As String
        Try
            ' Here at profession edition we have create the sp that call only once at the creation of the database file.
            strSql = "CREATE PROCEDURE DEFAULTCABINET" & vbCr
            ' Every piece ends with a carriage return, so the body reaches the server as separate
            ' lines. Each inner call keeps its own semicolon, which splits the body into
            ' statements.
            strSql = strSql & "AS" & vbCr
            strSql = strSql & "BEGIN" & vbCr
            strSql = strSql & "/*" & vbCr
            ' The counts in this block comment line up with the first seven arguments passed to
            ' updategenerator near the end of the body.
            strSql = strSql & "New Drawer = 12" & vbCr
            strSql = strSql & "New Folder = 12" & vbCr
            strSql = strSql & "New File = 0" & vbCr
            strSql = strSql & "New Profile = 5" & vbCr
            strSql = strSql & "New Properties = 18" & vbCr
            strSql = strSql & "New Group = 3" & vbCr
            strSql = strSql & "New User =1  */" & vbCr
            strSql = strSql & "   /*Create Group*/" & vbCr
            ' Groups must exist before the user is created, because the user row below refers to
            ' GR01, GR02 and GR03 by id.
            strSql = strSql & "execute PROCEDURE updateGroup(1,'GR01','Administrators','','','YYYYYYYYY','1,2,3,');" & vbCr
            strSql = strSql & "execute PROCEDURE updateGroup(1,'GR02','Users','','','YYYNNNNNN','');" & vbCr
            strSql = strSql & "execute PROCEDURE updateGroup(1,'GR03','Managers','','','YYYNNNNNN','');" & vbCr
            strSql = strSql & "/*Create Default User*/" & vbCr
            ' The administrator UR0001 is created here because every later drawer and rights call
            ' names UR0001 as its owner or grantor.
            strSql = strSql & "execute procedure updateuser (1,'UR0001','Admin','Administrator','','<ADMIN_PASSWORD_HASH>','ADMINISTRATOR','','','','','','GR01,GR02,GR03','1,2,3,');" & vbCr
            strSql = strSql & "/*Default Profile Property*/" & vbCr
            strSql = strSql & "execute procedure defaultprofprop;" & vbCr
            strSql = strSql & "/*Default Drawer*/" & vbCr
            ' Each drawer call pairs a drawer id with a folder id that is not in the same order;
            ' for example, DR00000001 maps to FD00000010. The twelve folder ids FD00000001 to
            ' FD00000012 are each used exactly once.
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000001','Accounts Payable','All information on AP filed here','FD00000010',39);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000002','Accounts Receivable','Invoice, reminders, payments','FD00000011',30);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000003','Administration and IT','Office supplies, Computers, etc.','FD00000001',40);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000004','Banking And Finance','Budget, P&L, Bal. Sheet, etc','FD00000004',26);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000005','Customer Relations','Correspondence with clients','FD00000002',34);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000006','Expenses','Expense reports, receipts and utilities','FD00000003',37);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000007','Human Resources','Employee forms, information & benefits','FD00000005',28);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000008','Insurance','Policies and premiums','FD00000006',22);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000009','Legal','AA, Notaries, NDAs, Sales Contracts, etc.','FD00000007',38);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000010','Marketing','Mailing lists, Brochures, Presentations','FD00000012',32);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000011','Purchasing','All P.O.s','FD00000008',31);" & vbCr
            strSql = strSql & "execute procedure newdrawer(1,'UR0001','DR00000012','Sales','Sales Orders','FD00000009',46);" & vbCr
            strSql = strSql & "/*Insert into audittrail(fileflag,fileid,aviewed,aadd,arename,movedtotrash,permanentdeleted,acopy,amove,versionchanged,ascanned,checkedin,checkedout,arestored,profilechanged,subsettings,changeaudit) values (1,'FD00000001',1,1,1,1,1,1,1,1,1,1,1,1,1,0,1);*/" & vbCr
            strSql = strSql & "/*Default Profile property*/" & vbCr
            ' Each of the twelve folders gets profile PF0001. The profile properties must already
            ' exist, which is why defaultprofprop runs before this point.
            strSql = strSql & "execute procedure newfolderprofile('FD00000001','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000002','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000003','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000004','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000005','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000006','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000007','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000008','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000009','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000010','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000011','PF0001','1');" & vbCr
            strSql = strSql & "execute procedure newfolderprofile('FD00000012','PF0001','1');" & vbCr
            strSql = strSql & "/*User Group Right*/" & vbCr
            ' Each folder receives four active rights rows: one for UR0001 and one each for GR01,
            ' GR02 and GR03. Over twelve folders that makes 48 live UGRight calls.
            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000001','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000001','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000001','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000001','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000001','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000002','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000002','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000002','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000002','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000002','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000003','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000003','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000003','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000003','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000003','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000004','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000004','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000004','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000004','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000004','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000005','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000005','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000005','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000005','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000005','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000006','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000006','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000006','YYYYYYYYY','UR0001','2','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000006','YYYNNNNNN','UR0001','2','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000006','YYYNNNNNN','UR0001','2','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000007','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000007','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000007','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000007','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000007','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000008','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000008','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000008','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000008','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000008','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000009','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000009','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000009','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000009','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000009','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000010','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000010','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000010','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000010','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000010','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000011','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000011','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000011','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000011','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000011','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            strSql = strSql & "execute procedure UGRight('3','UR0001','FD00000012','YYYYYYYYY','UR0001','1','UR0001','');" & vbCr
            strSql = strSql & "/*execute procedure UGRight('3','UR0002','FD00000012','YYYNNNNNN','UR0001','2','UR0001');*/" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR01','FD00000012','YYYYYYYYY','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR02','FD00000012','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr
            strSql = strSql & "execute procedure UGRight('3','GR03','FD00000012','YYYNNNNNN','UR0001','3','UR0001','');" & vbCr

            ' The arguments 12,12,0,5,18,3,1 match the counts of drawers, folders, files,
            ' profiles, properties, groups and users in the block comment at the top of the body.
            strSql = strSql & "execute procedure updategenerator(12,12,0,5,18,3,1,0,0);" & vbCr
            strSql = strSql & "/*Default Flag*/" & vbCr
            strSql = strSql & "execute procedure DEFAULTFLAG;" & vbCr
            ' SUSPEND follows the last call so that the procedure body ends with it before End
            ' closes the block.
            strSql = strSql & "SUSPEND;" & vbCr
            strSql = strSql & "End"
            ' Both optional arguments are passed as Nothing, so the whole script goes to the
            ' server as a single command text.
            objDB.cmdExecuteNonQuery(strSql, Nothing, Nothing)
        Catch ex As Exception
            ' The error is rethrown after logging, so the caller knows the procedure was not
            ' created.
            WriteLog(ex.ToString)
            Throw ex
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Updates FOLDERMODIFIEDDATE on a folder, chosen by the id prefix. For an "FD" id it stamps
    ''' the folder's parent, which is the folder itself only if its FOLDERHEADER says so. For an
    ''' "FL" id it stamps the folder that contains the file. Ids with any other prefix are ignored.
    ''' </summary>
    Public Sub UpdateModifyDate(ByVal strobjID As String)
        Dim FolderId As String
        Try
            ' An empty id skips everything. An id of one character still reaches Substring(0, 2),
            ' which throws; the exception is logged and rethrown.
            If Not strobjID = "" Then
                If strobjID.Substring(0, 2) = "FD" Then
                    ' Single quotes are doubled so that an id containing a quote stays inside the
                    ' SQL string literal.
                    FolderId = objDB.cmdExecuteScalar("Select FOLDERHEADER from folderstructure where folderid ='" & strobjID.Trim.Replace("'", "''") & "'", False)
                    If Not FolderId = "" Then
                        ' The parent is stamped only when FOLDERHEADER holds another folder id. A
                        ' parent id that does not start with "FD" leaves every date unchanged.
                        If FolderId.ToString.Substring(0, 2) = "FD" Then
                            ' The timestamp comes from the server clock, not the local one. It is
                            ' formatted month-day-year with a 24-hour hour that has no leading
                            ' zero, so every stamp written by this method has the same layout.
                            objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERMODIFIEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FOLDERID ='" & FolderId.Replace("'", "''") & "'", Nothing, Nothing)
                        End If
                    End If
                ElseIf strobjID.Substring(0, 2) = "FL" Then
                    ' A file's own row is never updated here. Only the folder that the container
                    ' table links to the file is stamped.
                    FolderId = objDB.cmdExecuteScalar("Select FOLDERID from container where fileid ='" & strobjID.Trim.Replace("'", "''") & "'", False)
                    If Not FolderId = "" Then objDB.cmdExecuteNonQuery("Update FOLDERSTRUCTURE set FOLDERMODIFIEDDATE ='" & Format(GetServerDateTime, "MM-dd-yyyy H:mm:ss") & "' where FOLDERID ='" & FolderId.Replace("'", "''") & "'", Nothing, Nothing)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
            ' The error is rethrown after logging and the optional message box, so callers see the
            ' failure.
            Throw ex
        End Try
    End Sub

#Region "Registry Entries"

    ''' <summary>
    ''' Writes the application's first-run defaults into the existing per-user key. OpenSubKey does
    ''' not create the key. If the key is missing, the first SetValue throws, the outer handler logs
    ''' the error, and none of the values below are written.
    ''' </summary>
    Private Sub RegistryEntry()
        Dim strPath As String
        Try
            strPath = System.Reflection.Assembly.GetExecutingAssembly.Location
            ' A trailing backslash is added so that code reading AppPath can append a file name
            ' directly.
            strPath = System.IO.Path.GetDirectoryName(strPath) & "\"

            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("AppPath", strPath)
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DBpwd", "<ENCRYPTED_DB_PASSWORD>")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DVHandle", "")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("AllUser", True)
            ' The next-optimize date is today plus 15 days, which matches the optimizeDays value
            ' written below. The "/" in the format string is replaced by the current culture's
            ' date separator.
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("optimize", Format(DateAdd(DateInterval.Day, 15, Today.Date), "MM/dd/yyyy"))
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("optimizeDays", "15")
            ' Both backup locations start in the user's Documents folder.
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("schBackupLocation", Environment.GetFolderPath(Environment.SpecialFolder.Personal))
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("BackupLocation", Environment.GetFolderPath(Environment.SpecialFolder.Personal))
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("RestoreLocation", "")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("schBackupFileName", "Melranex Backup")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("UserID", "UR0001")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("BurningDevice", "-1")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("FinalizeDisk", "false")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("CDWriteSpeed", "")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DVDWriteSpeed", "")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OpenVault", "Melranex")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("FirstRun", "True")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("ShowOpenDV", "1")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("SP", "") 'Here Service Pack Value....
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("step", "0")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("OCRService", "False")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("InstallByUs", "False")
            Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DonotPromptIdx", "False")
            ' DocsLocation is copied from the machine-wide key. Any failure here, such as a
            ' missing key or value, is swallowed, so DocsLocation is simply not written and the
            ' method carries on.
            Try
                Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", True).SetValue("DocsLocation", Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("DocsLocation"))
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Errors are logged but not rethrown, so callers cannot tell how many of the values
            ' were written.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Registers the add-in under the machine-wide Office Addins key for four applications in turn.
    ''' Each block creates the key, sets FriendlyName through the created handle, then reopens the
    ''' same path for writing to set Description and LoadBehavior.
    ''' </summary>
    Public Sub AddinsRegistery()
        Try
            ' CreateSubKey opens the key if it already exists, so running this again overwrites
            ' the values instead of failing.
            Dim regKey As RegistryKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Office\word\Addins\ObsaRa.Connect")
            regKey.SetValue("FriendlyName", "Melranex")
            Dim AddInRegkey As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\word\Addins\ObsaRa.Connect", True)
            AddInRegkey.SetValue("Description", "Melranex Professional Add-in")
            ' 3 asks Office to load the add-in at startup. The key name ObsaRa.Connect must
            ' match the add-in's registered ProgID.
            AddInRegkey.SetValue("LoadBehavior", 3)
            AddInRegkey.Close()
            regKey.Close()

            ' The same steps as the block above are repeated for the next application, reusing the
            ' same two variables.
            regKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Office\excel\Addins\ObsaRa.Connect")
            regKey.SetValue("FriendlyName", "Melranex")
            AddInRegkey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\excel\Addins\ObsaRa.Connect", True)
            AddInRegkey.SetValue("Description", "Melranex Professional Add-in")
            AddInRegkey.SetValue("LoadBehavior", 3)
            AddInRegkey.Close()
            regKey.Close()

            regKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Office\PowerPoint\Addins\ObsaRa.Connect")
            regKey.SetValue("FriendlyName", "Melranex")
            AddInRegkey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\PowerPoint\Addins\ObsaRa.Connect", True)
            AddInRegkey.SetValue("Description", "Melranex Professional Add-in")
            AddInRegkey.SetValue("LoadBehavior", 3)
            AddInRegkey.Close()
            regKey.Close()

            regKey = Registry.LocalMachine.CreateSubKey("Software\Microsoft\Office\outlook\Addins\ObsaRa.Connect")
            regKey.SetValue("FriendlyName", "Melranex")
            AddInRegkey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\Office\outlook\Addins\ObsaRa.Connect", True)
            AddInRegkey.SetValue("Description", "Melranex Professional Add-in")
            AddInRegkey.SetValue("LoadBehavior", 3)
            AddInRegkey.Close()
            regKey.Close()
        Catch ex As Exception
            ' A failure in any block skips the applications after it, and the handles open at that
            ' moment are left unclosed.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

#Region "Menu Setting"

    ''' <summary>
    ''' Copies the saved show or hide flags from getXml into the menu check marks, then makes each
    ''' panel follow its check mark. A value that cannot be converted to Boolean throws, and every
    ''' setting after it is left as it was.
    ''' </summary>
    Public Sub MenuSetting()
        Try

            ' The four right-hand panels are all set before SetRightPanel runs, so it sees their
            ' final visibility.
            objMain.mnuChkProfile.Checked = getXml("ShowProfile")
            objMain.pnlProperty.Visible = objMain.mnuChkProfile.Checked

            objMain.mnuChkTask.Checked = getXml("ShowTask")
            objMain.pnlTask.Visible = objMain.mnuChkTask.Checked

            objMain.mnuChkNote.Checked = getXml("ShowNote")
            objMain.pnlNotes.Visible = objMain.mnuChkNote.Checked

            objMain.mnuImagePreview.Checked = getXml("ShowImage")
            objMain.pnlPicture.Visible = objMain.mnuImagePreview.Checked

            objMain.SetRightPanel()

            ' The status bar and toolbar are set after SetRightPanel, and that call does not see
            ' them.
            objMain.mnuStatusBar.Checked = getXml("ShowStatusBar")
            objMain.StatusBar.Visible = objMain.mnuStatusBar.Checked

            objMain.mnuToolBar.Checked = getXml("ShowToolBar")
            objMain.tbMain.Visible = objMain.mnuToolBar.Checked


        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Returns True only when another process shares this program's process name and a window
    ''' handle is stored in the registry. In that case it also shows that window.
    ''' </summary>
    Public Function DocavaultRunning() As Boolean
        Try
            ' UBound is the count minus one, so with two running copies it is 1, which is greater
            ' than 0. A single copy gives 0, and the method returns False.
            If UBound(Process.GetProcessesByName(Process.GetCurrentProcess.ProcessName)) > 0 Then
                ' A missing per-user key makes OpenSubKey return Nothing. The call then throws,
                ' the error is logged, and the function returns False.
                If Not Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DVHandle") = "" Then
                    ' The stored string is converted implicitly to the Integer handle; a
                    ' non-numeric value throws and the function returns False.
                    ShowWindow(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DVHandle"), SW_SHOWNORMAL)
                    ' The value 2 selects alpha blending, and an alpha of 255 makes the stored
                    ' window fully opaque.
                    SetLayeredWindowAttributes(Registry.CurrentUser.OpenSubKey("Software\Melranex\DVPro", False).GetValue("DVHandle"), 0, 255, 2)
                    DocavaultRunning = True
                Else
                    DocavaultRunning = False
                End If
            Else
                DocavaultRunning = False
            End If
        Catch ex As Exception
            ' Nothing is assigned on this path, so the function returns its default value of
            ' False.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Function

#Region "Load Images in Memory"

    ' The following method is called to laod the image collection 
    ' into our global images array.
    Public Sub LoadImages(ByVal frm As Form)
        ' Reloads the four slots of ImageCollection, indexes 0 to 3, from resources embedded in
        ' the executing assembly.
        Dim tmpImage As Bitmap

        Dim assemblyName As String
        'This optimization is necessary so that the memory assign to each form 
        'gets released as soon as we pull up a new form.
        OptimizeMemory()

        ' OptimizeMemory runs before this Try, so an exception from it is not logged here and
        ' passes to the caller.
        Try
            'First, get hold of the name of the current assembly
            assemblyName = System.Reflection.Assembly.GetExecutingAssembly.GetName().Name.ToString
            ' Resource names are resolved using the namespace of frm's type, so ImageFileName must
            ' hold names relative to that namespace. A missing resource gives no stream, Bitmap
            ' throws, and the slots after it keep their old images.
            For i As Integer = 0 To 3
                'Create a new image out of the image files from which we can create the bitmap. Note that the images are embeded with the assembly.
                tmpImage = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(frm.GetType, ImageFileName(i)))
                'Assign the tmpImage to the imageArray, which contains all the images.
                ImageCollection(i) = tmpImage
            Next
        Catch ex As Exception
            ' Errors are logged but not rethrown, so ImageCollection can be left partly updated.
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Saves the current cursor in curCursor before showing the wait cursor, so that
    ''' DefaultCursorProf can restore it.
    ''' </summary>
    Public Sub WaitCursor()
        Try
            ' These calls do not nest: a second call before DefaultCursorProf saves the wait
            ' cursor itself, and the original cursor is lost.
            curCursor = Cursor.Current
            Cursor.Current = Cursors.WaitCursor
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Without text, it pushes a new "Processing..." dialog owned by the main form onto the
    ''' WaitdlgObject stack and advances WiatdlgIdx. With text, it replaces the single WaitDlgForm
    ''' instead.
    ''' </summary>
    Public Sub WaitDialogFrm(Optional ByVal strContain As String = Nothing)
        Try
            If strContain Is Nothing Then
                ' The index is advanced only after the dialog is stored, so WiatdlgIdx always
                ' points at the next free slot.
                WaitdlgObject(WiatdlgIdx) = New WaitDialogForm("", "Processing...", New Size(120, NOTH), objMain)
                WiatdlgIdx += 1
            Else
                ' The width grows with the message length; for example, "Saving" (6 characters)
                ' gives a size of 206 by 75.
                WaitDlgForm = New WaitDialogForm("", strContain & vbCrLf & "Please wait...", New Size(strContain.Length + 200, 75))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Closes a dialog opened by WaitDialogFrm. Pass True to pop the top stacked dialog, or False
    ''' to close the single text dialog. The argument must match how the dialog was opened.
    ''' </summary>
    Public Sub WaitDialogFormClose(Optional ByVal blnClose As Boolean = False)
        Try
            ' The mouse cursor is shown again on both paths, before either dialog is closed.
            System.Windows.Forms.Cursor.Show()
            If blnClose = True Then
                ' The index is decremented first, so it points at the last dialog pushed. More
                ' True closes than opens drive the index below zero, and the indexing then throws;
                ' that error is logged.
                WiatdlgIdx -= 1
                If Not WaitdlgObject(WiatdlgIdx) Is Nothing Then
                    WaitdlgObject(WiatdlgIdx).Close()
                End If
            Else
                ' This throws when WaitDlgForm was never created; the error is logged and not
                ' rethrown.
                WaitDlgForm.Close()
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Restores the cursor saved by the most recent WaitCursor call.
    ''' </summary>
    Public Sub DefaultCursorProf()
        Try
            Cursor.Current = curCursor
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

End Module
End Namespace
