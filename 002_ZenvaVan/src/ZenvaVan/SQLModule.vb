Imports System.Runtime.CompilerServices
Imports FirebirdSql.Data.FirebirdClient

Namespace ZenvaVan
''' <summary>
''' The members of the SQL edition's module that its screens call, written over the client's
''' module, database and file store. The SQL edition calls its module MainModule; a module of that
''' name in Namespace ZenvaVan would hide DranoLia.MainModule from the ZenvaVan classes that write
''' MainModule.objDB, MainModule.Message ..., hence SQLModule (FrmSecurity names SQLModule.Security).
''' </summary>
Module SQLModule

    Public Enum Security
        Newcabinet
        EditFolderFile
    End Enum

    ' The rights of the SQL edition (016's Enum RIGHT): the numbers FILEFOLDERRIGHT takes.
    Public Enum RIGHT
        LIST = 1
        PREVIEW = 2
        READ = 3
        NEWFILE = 4
        CREATEVERSION = 5
        UNDOCHECKOUT = 6
        OVERWRITEANDDELETE = 7
        CHANGESECURITY = 8
        CHANGEOWNER = 9
        NEWFOLDER = 10
        EXPORT = 11
        SETAVAILABLEPROFILE = 12
    End Enum

    ' The application rights of the SQL edition: the client's three (the numbers frmGroup writes),
    ' flags and icons being one right, and those only an administrator holds here.
    Public Enum APPRIGHT
        QUERYAUDITTRAIL = 1
        CREATEPROFILEPROPERTY = 2
        CUSTOMIZEFLAGS_ICONS = 3
        SETAUDITSETTINGS = 4
        CREATESECTIONS = 5
        SETTEMPLATE = 6
    End Enum

    ' Message(tag) of the ZenvaVan classes is the module's message text, not Windows.Forms.Message.
    Public Function Message(ByVal tag As String) As String
        Return DranoLia.MainModule.Message(tag)
    End Function

    ' The SQL edition names the skin strSkinName; the client keeps it as strSkinID.
    Public ReadOnly Property strSkinName() As Short
        Get
            Return strSkinID
        End Get
    End Property

    Public Sub DefaultCursorSB()
        DefaultCursorProf()
    End Sub

    Public Function CreateThumbnailNew(ByVal fpath As String, ByVal WT As Single, ByVal HT As Single, Optional ByRef intPageCount As Integer = 0, Optional ByVal intCurrPage As Integer = 1) As Byte()
        Return CreateThumbnail(fpath, WT, HT, intPageCount, intCurrPage)
    End Function

    ''' <summary>
    ''' Whether the user holds right FR: the owner and an administrator hold every right; others
    ''' through the FILEFOLDERRIGHT procedure on FileFolderID (SecurityID the template).
    ''' </summary>
    Public Function FileFolderRight(ByVal SecurityID As String, ByVal OwnerID As String, ByVal FR As RIGHT, Optional ByVal FileFolderID As String = Nothing, Optional ByVal UID As String = Nothing) As Boolean
        If UID Is Nothing Then UID = strUserId
        If blnIsAdmin OrElse OwnerID = UID Then Return True
        Dim arrP As New ArrayList From {"FLFDID", "UID", "SETEMPID", "RIGHTID"}
        Dim arrV As New ArrayList From {If(FileFolderID, DBNull.Value), UID, If(String.IsNullOrEmpty(SecurityID), DBNull.Value, SecurityID), CInt(FR)}
        Using rd As FbDataReader = objDB.storeProcedureReader("FILEFOLDERRIGHT", arrP, arrV)
            Return rd.Read() AndAlso CInt(rd(0)) <> 0
        End Using
    End Function

    ' The e-mail address of the user logged in (USERMASTER.EMAIL).
    Public ReadOnly Property strUserEmail() As String
        Get
            Dim fbCmd As New FbCommand("select EMAIL from USERMASTER where USERID = @uid")
            Dim ds As New DataSet
            fbCmd.Parameters.Add("@uid", strUserId)
            objDB.cmdDataset(fbCmd, ds, Nothing, "U")
            If ds.Tables("U").Rows.Count = 0 Then Return ""
            Return ds.Tables("U").Rows(0)(0).ToString
        End Get
    End Property

    ' The SQL edition's server and instance: the sqlinstanceName value frmSQLconnect writes.
    Public ReadOnly Property strDBServerName() As String
        Get
            Return CStr(Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("sqlinstanceName", ""))
        End Get
    End Property

    ''' <summary>
    ''' The rights table of the security grids (FrmSecurity): GUID and name of the user or group,
    ''' then one "Y"/"N" column per right in the order of Enum RIGHT.
    ''' </summary>
    Public Function MakeSecurityTable() As DataTable
        Dim dt As New DataTable("Fileright")
        For Each col As String In New String() {"GUID", "User", "List", "Preview", "Read", "New File", "New Version/Check out", "Undo Checkout", "Overwrite/Delete", "Change Security", "Change Owner", "New Folder", "Export", "Set Available Profiles"}
            dt.Columns.Add(col, GetType(String))
        Next
        Return dt
    End Function

    ' Shows a MakeSecurityTable grid read-only: the GUID hidden, each right as a check box.
    Public Sub SecurityGridSetting(ByVal gv As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim chk As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit
        chk.ValueChecked = "Y"
        chk.ValueUnchecked = "N"
        gv.GridControl.RepositoryItems.Add(chk)
        For Each col As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            col.OptionsColumn.AllowEdit = False
            If col.FieldName = "GUID" Then
                col.Visible = False
            ElseIf col.FieldName <> "User" Then
                col.ColumnEdit = chk
            End If
        Next
    End Sub

    ' A profile property's date in the client's stored form, MM/dd/yyyy (as frmScanner writes it).
    Public Function String_to_Date(ByVal value As Object) As String
        Return Format(CDate(value), "MM/dd/yyyy")
    End Function

    ''' <summary>
    ''' Stores the property values of dtProp (PROPERTYID, PROPERTYVALUE, PROFILEID) as the file's
    ''' values in FILEPROFILE. False for an empty id or an id that is no file.
    ''' </summary>
    Public Function save_propval_column(ByVal strFlFldrId As String, ByVal dtProp As DataTable) As Boolean
        Dim fid As String = IO.Path.GetFileName(strFlFldrId)
        If Not fid.ToUpper.StartsWith("FL") Then Return False
        objDB.cmdExecuteNonQuery("delete from FILEPROFILE where FILEID = @fid", New ArrayList From {"fid"}, New ArrayList From {fid})
        For Each r As DataRow In dtProp.Rows
            objDB.cmdExecuteNonQuery("insert into FILEPROFILE (FILEID, PROPERTYID, PROPERTYVALUE, PROFILEID) values (@fid, @pid, @val, @prof)", New ArrayList From {"fid", "pid", "val", "prof"}, New ArrayList From {fid, r("PROPERTYID").ToString, r("PROPERTYVALUE").ToString, r("PROFILEID").ToString})
        Next
        Return True
    End Function

    ' The fourteen section colours of frmSection: a colour square per item, the item's value the ARGB.
    Public Sub FillSectionColor(ByVal cmb As DevExpress.XtraEditors.ImageComboBoxEdit, ByVal img As ImageList)
        Dim colors() As Color = {Color.LightSkyBlue, Color.LightGreen, Color.Khaki, Color.LightSalmon, Color.Plum, Color.LightPink, Color.PaleTurquoise, Color.Wheat, Color.LightSteelBlue, Color.PaleGreen, Color.Thistle, Color.NavajoWhite, Color.LightCoral, Color.Silver}
        cmb.Properties.SmallImages = img
        For i As Integer = 0 To colors.Length - 1
            Dim bmp As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(colors(i))
            End Using
            img.Images.Add(bmp)
            cmb.Properties.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", colors(i).ToArgb, i))
        Next
    End Sub

    ''' <summary>
    ''' Page page of the PDF editor control drawn into a WT x HT bitmap, scaled to fit, offset by
    ''' x and y.
    ''' </summary>
    Public Function CreateThumbnailFromVisage(ByVal viewer As AxVSPDFEditorX.AxVSPDFEdit, ByVal page As Integer, ByVal WT As Integer, ByVal HT As Integer, ByVal x As Integer, ByVal y As Integer) As Image
        Dim w, h As Double
        viewer.getPageSize(page, w, h)
        Dim s As Double = Math.Min(WT / viewer.PointsToPixels(w), HT / viewer.PointsToPixels(h))
        Dim bmp As New Bitmap(WT, HT)
        Using gr As Graphics = Graphics.FromImage(bmp)
            gr.Clear(Color.White)
            Dim hdc As IntPtr = gr.GetHdc()
            Try
                viewer.paintPageToDc(hdc.ToInt64(), s, 0, 0, s, x, y, page)
            Finally
                gr.ReleaseHdc(hdc)
            End Try
        End Using
        Return bmp
    End Function

    ' storeProcedureDataTable of the SQL edition, its fourth argument the parameters' types.
    <Extension()>
    Public Function storeProcedureDataTable(ByVal db As clsDBOperation, ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, ByVal arrType As ArrayList) As DataTable
        Return db.storeProcedureDataTable(proName, parameter, paraValue)
    End Function

    <Extension()>
    Public Sub storeProcedureDataTable(ByVal db As clsDBOperation, ByVal proName As String, ByRef datatable As DataTable, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, ByVal arrType As ArrayList)
        db.storeProcedureDataTable(proName, datatable, parameter, paraValue)
    End Sub

    ''' <summary>
    ''' Addversion4 of the SQL edition's clsVer_Audit: a new version of file destFileid, whose
    ''' stored file is destFilepath (under the documents folder), on the client's Addversion.
    ''' Returns the version's id.
    ''' </summary>
    <Extension()>
    Public Function Addversion4(ByVal ver As clsVer_Audit, ByVal File_Version As Char, ByVal destFileid As String, ByVal destFilepath As String, ByVal srcFileID As String) As String
        Dim fi As New IO.FileInfo(strDocsPath & "\" & destFilepath)
        Return ver.Addversion(destFileid, destFilepath, If(fi.Exists, fi.Length, 0), If(fi.Exists, fi.LastWriteTime, Now))
    End Function

    ' Cleared by the SQL edition's check-out when a right is missing; the client's check-out
    ' checks rights itself, so it stays True.
    Public blnGlbCheckRights As Boolean = True

    ' A worker thread's forms take the skin of the main window.
    Public Sub SetThreadSkin()
        Try
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SkinName = objMain.DefaultLookAndFeel_Skins.LookAndFeel.SkinName
        Catch ex As Exception
            WriteLog(ex.ToString)
        End Try
    End Sub

    ' The check-out folder strPath, ending in "\" and made when missing; "" when there is none or
    ' it cannot be made.
    Public Function SetChekoutPath(ByVal strPath As String) As String
        Try
            If strPath Is Nothing OrElse strPath.Trim = "" Then Return ""
            If Not strPath.EndsWith("\") Then strPath &= "\"
            IO.Directory.CreateDirectory(strPath)
            Return strPath
        Catch ex As Exception
            WriteLog(ex.ToString)
            Return ""
        End Try
    End Function

    ' SetCheckoutParameter of the SQL edition, without arguments: the caller opens the checked-out
    ' file itself.
    <Extension()>
    Public Sub SetCheckoutParameter(ByVal ck As clsCheckInCheckout)
        ck.SetCheckoutParameter(False, False)
    End Sub

    ' DownloadFile of the SQL edition: the stored file strSourcePhysicalPath copied into the
    ' temporary Melranex folder as strFileNamePath, where the viewer opens it.
    <Extension()>
    Public Function DownloadFile(ByVal sock As clsClientSocket) As Boolean
        Dim strTarget As String = IO.Path.GetTempPath & "Melranex\" & sock.strFileNamePath
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strTarget))
        IO.File.Copy(strDocsPath & "\" & sock.strSourcePhysicalPath, strTarget, True)
        Return True
    End Function

    ' cmdExecuteNonQuery of the SQL edition: text, parameters, values, then their types and sizes.
    <Extension()>
    Public Sub cmdExecuteNonQuery(ByVal db As clsDBOperation, ByVal cmdText As String, ByVal arrayParam As ArrayList, ByVal arrayValue As ArrayList, ByVal arrayType As ArrayList, ByVal arraySize As ArrayList)
        db.cmdExecuteNonQuery(cmdText, arrayParam, arrayValue)
    End Sub

    ''' <summary>
    ''' storeProcedureNonQuery of the SQL edition: per parameter its direction (1 input, 2 or 3
    ''' output), its SqlDbType and size. The input parameters are sent; the procedure's output
    ''' values (its returned row on Firebird) are added to arrOut.
    ''' </summary>
    <Extension()>
    Public Sub storeProcedureNonQuery(ByVal db As clsDBOperation, ByVal proName As String, ByVal parameter As ArrayList, ByVal paraValue As ArrayList, ByVal arrDirection As IList, ByVal arrOut As Object, ByVal arrType As Object, ByVal arrSize As Object)
        Dim arrP As New ArrayList, arrV As New ArrayList
        For i As Integer = 0 To parameter.Count - 1
            If CInt(arrDirection(i)) = ParameterDirection.Input Then arrP.Add(parameter(i)) : arrV.Add(paraValue(i))
        Next
        Using rd As FbDataReader = db.storeProcedureReader(proName, arrP, arrV)
            If rd.Read() Then
                For c As Integer = 0 To rd.FieldCount - 1
                    arrOut.Add(rd(c))
                Next
            End If
        End Using
    End Sub

    ' The SQL edition's command of the last call, disposed by its callers: here the Firebird one.
    <Extension()>
    Public Function sqlcmd(ByVal db As clsDBOperation) As FbCommand
        Return If(db.fbCmd, New FbCommand)
    End Function

    ' The SQL edition's socket requests on the client's file store (clsClientSocket): CUT5 moves a
    ' stored file ("src>dst>"), UPL5 names the upload's stored file ("name>size>folder>"), which
    ' uploadfile then copies from strSourcePhysicalPath.
    <Extension()>
    Public Sub SendMessage(ByVal sock As clsClientSocket, ByVal s As System.Net.Sockets.Socket, ByVal msg As String)
        Dim parts() As String = msg.Substring(4).Split(">"c)
        Select Case msg.Substring(0, 4)
            Case clsClientSocket.CUT
                sock.blnScoketSuccess = sock.DoAction(clsClientSocket.Action.Cut, parts(0), parts(1))
            Case clsClientSocket.UPLOAD
                sock.strDestinationPath = strDocsPath & "\" & parts(2) & "\" & parts(0)
        End Select
    End Sub

    <Extension()>
    Public Function RecevieMessage(ByVal sock As clsClientSocket) As String
        Return If(sock.blnScoketSuccess, clsClientSocket.COMPLITE, clsClientSocket.ERRORINSOCKET)
    End Function

    <Extension()>
    Public Function uploadfile(ByVal sock As clsClientSocket) As Boolean
        Return sock.uploadfile(sock.strSourcePhysicalPath, sock.strDestinationPath)
    End Function

End Module
End Namespace
