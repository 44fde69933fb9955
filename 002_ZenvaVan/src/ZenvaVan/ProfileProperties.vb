' A DevExpress user control that lets the user pick a profile for one file or folder and edit that
' profile's property values in a grid. GetLookupData or assigndataset fills the profile lookup
' (lkpProfile). They then load either the stored values (getGridPropVal) or the profile's defaults
' (getGridPropDefault), and setPropGridColumns binds the result, dtProp, to the grid.
' Save_Org_Values writes the loaded rows to a per-instance XML file, so Cancel_prop and a return
' to the original profile can restore them, while save_Property writes the grid to the database.
' The dsFl_Prof tables keep per-document copies of the profile and properties, and the
' blnfirelkpprofilechng flag keeps code-driven lookup changes from running the lookup change
' handler.
Imports System.Data.SqlClient
Imports System.IO
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Grid
Imports GalbeRio

Namespace ZenvaVan
''' <summary>
''' Two tables drive this control. dtProp is the grid's working table, and dsFl_Prof is an in-memory
''' cache, keyed by DOCID, that callers fill and read through the set, get, copy and remove
''' functions below. Each method catches its own exceptions, passes them to WriteLog, and shows them
''' in a message box when show_error is set.
''' </summary>
Public Class ProfileProperties

    ''' <summary>
    ''' Holds an OCRProf value as a plain integer. The OCR property turns DBNull into 0, but
    ''' getFileDetailsprofiledata assigns this field straight from the FileDetails row.
    ''' </summary>
    Private iOCR As Integer     'property for OCR status.

    ''' <summary>
    ''' The values are stored as integers in the OCR column of the FileDetails table, which
    ''' setFiledetailsprofiledata fills through Convert.ToInt32; when the caller passes nothing,
    ''' that function stores NotdoOCRImport (2).
    ''' </summary>
    Public Enum OCRProf As Integer
        NotdoOCRScan = 0    'Do not do the OCR for the scanned file.
        Scan = 1            'Do the OCR for the scanned file.
        NotdoOCRImport = 2  'Do not do the OCR for the imported file..
        Import = 3          'Do the OCR for the imported file
        TextBase = 4        'OCr is success for the scanned or imported file
        ReOCR = 5           'Do the re-OCR of the file
        Failure = 6         'OCR for file is failure
        OCRed = 7           'File is OCRed (Failure and sucess)
        Unavailable = 8     'workflow unavailable for OCR
        OtherThanPDF = 9    'other than PDF fiels
    End Enum


    ''' <summary>
    ''' Chooses which profile list GetLookupData requests from the GETALL procedure: INTID 2 when
    ''' True, INTID 10 when False.
    ''' </summary>
    Private blnfolderprof As Boolean
    Public Property blnFoldrProf() As Boolean

        Get
            Return blnfolderprof
        End Get
        Set(ByVal value As Boolean)
            blnfolderprof = value
        End Set

    End Property

    Private blnAllowEdit As Boolean
    ''' <summary>
    ''' Besides toggling pnlProfile, GetLookupData checks this flag before it writes the default
    ''' profile into the lookup.
    ''' </summary>
    Private blnShowlkpProfile As Boolean = True     'True = show lkpprfile,  blnFalse = do not show lkpprfile
    ''' <summary>
    ''' Guard for lkpProfile_EditValueChanged. Code that sets the lookup value itself sets this to
    ''' False first and back to True after, so the handler neither reloads the grid nor raises
    ''' ProfileChanged. The Default_ProfileID setter does not touch it, so a change made there does
    ''' run the handler.
    ''' </summary>
    Private blnfirelkpprofilechng As Boolean = True
    ''' <summary>
    ''' Several methods replace this table outright (getGridPropVal, getGridPropDefault,
    ''' Get_org_Values), so a caller must not keep its own reference to an earlier instance.
    ''' setPropGridColumns adds the ADD and MINUS image columns to whatever table it binds.
    ''' </summary>
    Public dtProp As New DataTable                     'datatable to be used to store the property values.

    ''' <summary>
    ''' Only the last path segment is used, through Path.GetFileName. save_Property treats a segment
    ''' starting with "fl" as a file and any other segment as a folder, and skips saving entirely
    ''' when this is empty.
    ''' </summary>
    Public strFlFldrId As String        'containts the file id or folder id for which open the profile.
    ''' <summary>
    ''' Set by the constructor, GetLookupData and assigndataset. It also decides whether Cancel_prop
    ''' does anything and how a profile change reloads the grid.
    ''' </summary>
    Private blnFillpropVal As Boolean   'True = Retrieve the property for file,  blnfalse = retrive the default property of profile. 
    Private blnRightPanelProfile As Boolean = False

    ''' <summary>
    ''' Backing fields for the FileName, Desc, Sectionid, FolderPath and FilenamePath properties.
    ''' setFiledetailsprofiledata and getFileDetailsprofiledata overwrite them as a group.
    ''' </summary>
    Private strProfId, strFilename, StrDesc, strsectionid, strfolderpath, strfilenamepath As String
    Private _GridBorerStyle As Boolean 'property for BorderStyle color

    ''' <summary>
    ''' strorgprofid is the profile id captured by the last Save_Org_Values call.
    ''' lkpProfile_EditValueChanged compares the newly chosen profile against it to decide between
    ''' restoring the original values and loading defaults.
    ''' </summary>
    Private strpropertyid, strpropertyvalue, strorgprofid As String                  'variables used to store property id, property values pf colon seperated, 
    ''' <summary>
    ''' The GUID is formatted with "N" (32 hex digits, no hyphens), so each control instance gets
    ''' its own snapshot file and two panels never overwrite each other's original values.
    ''' </summary>
    Private strxmlpath As String = Path.GetTempPath & "\Docsvault\Profile_" & System.Guid.NewGuid().ToString("N") & ".xml"

    ''' <summary>
    ''' Shared name and value lists for objDB stored-procedure calls, matched by position. Every
    ''' caller clears both after the call, because any entries left behind would be sent again with
    ''' the next procedure.
    ''' </summary>
    Private arrParam1 As New ArrayList
    Private arrValue1 As New ArrayList

    ''' <summary>
    ''' Each table in these datasets is named after a property id and caches that property's
    ''' pick-list. The lists are read once and reused on later edits. lkpProfile_EditValueChanged
    ''' replaces dslkp, and GetLookupData empties both datasets.
    ''' </summary>
    Private dslkp As New DataSet    'dataset to be used to load the propertynames for propertyvalue lookup editor. 
    Private dslkpstatic As New DataSet  'dataset to be used to load the propertynames for static propertyvalue lookup editor
    ''' <summary>
    ''' createDSFl_prof must run before the get, set, copy and remove functions, because they index
    ''' the "FileDetails" and "Properties" tables by name.
    ''' </summary>
    Public dsFl_Prof As New DataSet     'dataset to be used to upload the filename and profile id 

    ''' <summary>
    ''' These editors are shared by every row of the value column. CustomRowCellEditForEditing hands
    ''' out the check, spin and date editors as they are, but builds a new combo box and lookup
    ''' editor for each edit, so one row's list never leaks into another row.
    ''' </summary>
    Private repchkedit As New DevExpress.XtraEditors.Repository.RepositoryItemCheckEdit      'Repository cchekbox
    Private repspnedit As New DevExpress.XtraEditors.Repository.RepositoryItemSpinEdit      'Repository spin edit
    Private repDateedit As New DevExpress.XtraEditors.Repository.RepositoryItemDateEdit     'repository datapicker
    Private repcmbedit As New DevExpress.XtraEditors.Repository.RepositoryItemComboBox      'Repository combobox 'Added Combo box to bind the static values in the property grid
    Private WithEvents repbtn_Add_minus As New DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit  'datagridviewbutton column repository.
    Friend WithEvents repLkpupEdit As New DevExpress.XtraEditors.Repository.RepositoryItemLookUpEdit 'Repository lookupeditor property value

    ''' <summary>
    ''' Raised from gvProfile_CellValueChanged and also when the minus button removes or clears a
    ''' value, so listeners see both kinds of change.
    ''' </summary>
    Public Event PropValChanged(ByVal irow As Integer, ByVal col As GridColumn, ByVal value As Object)    ' raishe the event ONLY when the property grid editvalue is changed.
    Public Event ProfileChanged(ByVal value As Object)                          'this event is called if value of lookupprofile is changed. 
    ''' <summary>
    ''' Raised only when RightPanelProfile is True; see ProfileProperties_Leave.
    ''' </summary>
    Public Event lostFocus_Profile()                                            'emited when user clicks the remaining portion of the profilepanel.
    ''' <summary>
    ''' Set to True by assigndataset. lkpProfile_EditValueChanged then restores the original values
    ''' from the XML snapshot instead of reading them again from the database.
    ''' </summary>
    Private blnds As Boolean

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Only records the id and the load mode; the lookup and grid stay empty until GetLookupData or
    ''' assigndataset runs.
    ''' </summary>
    Public Sub New(ByVal strfid As String, Optional ByVal blnpropval As Boolean = False)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        strFlFldrId = strfid
        blnFillpropVal = blnpropval
    End Sub

    Public Property RightPanelProfile() As Boolean

        Get
            Return blnRightPanelProfile
        End Get
        Set(ByVal value As Boolean)
            blnRightPanelProfile = value
        End Set

    End Property

    ''' <summary>
    ''' Hiding the panel also stops GetLookupData from writing the default profile into the lookup.
    ''' </summary>
    Public Property Show_lkpProfile() As Boolean

        Get
            Return blnShowlkpProfile
        End Get
        Set(ByVal Value As Boolean)

            blnShowlkpProfile = Value

            If blnShowlkpProfile = False Then
                pnlProfile.Visible = False
            Else
                pnlProfile.Visible = True
            End If

        End Set

    End Property

    ''' <summary>
    ''' Toggles grid editing and the ADD, MINUS and REQUIREDFIELD columns. setPropGridColumns reads
    ''' this property when it rebinds, so the choice survives a reload.
    ''' </summary>
    Public Property AllowEdit() As Boolean
        Get
            Return blnAllowEdit
        End Get
        Set(ByVal value As Boolean)
            blnAllowEdit = value

            If blnAllowEdit = True Then
                gvProfile.OptionsBehavior.Editable = True
                ' Columns("X") returns Nothing when the grid has no such column yet, and
                ' Contains(Nothing) is False. The check therefore skips column setup before the
                ' first binding instead of failing on a missing column.
                If gvProfile.Columns.Contains(gvProfile.Columns("PROPERTYNAME")) = True Then
                    gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
                End If
                If gvProfile.Columns.Contains(gvProfile.Columns("ADD")) = True Then
                    gvProfile.Columns("ADD").VisibleIndex = 2
                    gvProfile.Columns("MINUS").VisibleIndex = 3
                    gvProfile.Columns("REQUIREDFIELD").VisibleIndex = 4
                End If
                lkpProfile.Properties.ReadOnly = False
                gvProfile.FocusRectStyle = DrawFocusRectStyle.RowFocus
            Else
                gvProfile.OptionsBehavior.Editable = False
                If gvProfile.Columns.Contains(gvProfile.Columns("ADD")) = True Then
                    gvProfile.Columns("ADD").Visible = False
                    gvProfile.Columns("MINUS").Visible = False
                    gvProfile.Columns("REQUIREDFIELD").Visible = False
                    gvProfile.FocusRectStyle = DrawFocusRectStyle.None
                End If
                lkpProfile.Properties.ReadOnly = True
            End If
            
        End Set
    End Property

    ''' <summary>
    ''' Sets the lookup without running lkpProfile_EditValueChanged, so neither a grid reload nor a
    ''' ProfileChanged event follows.
    ''' </summary>
    Public Property ProfileId() As Object

        Get
            Return (strProfId)
        End Get
        Set(ByVal Value As Object)
            strProfId = Value
            blnfirelkpprofilechng = False
            lkpProfile.EditValue = strProfId
            blnfirelkpprofilechng = True
        End Set

    End Property

    'store the current profileid in a variable
    Public Property Default_ProfileID() As Object
        Get
            Return strProfId
        End Get
        Set(ByVal value As Object)
            strProfId = value
            lkpProfile.EditValue = strProfId
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt from the current grid rows on every read, so it always reflects unsaved edits.
    ''' </summary>
    Public ReadOnly Property PropertyID() As String
        Get
            createpropid()      'call the function
            Return strpropertyid

        End Get
    End Property

    ''' <summary>
    ''' Also rebuilt on every read, in the same row order as PropertyID, so the Nth value belongs to
    ''' the Nth id.
    ''' </summary>
    Public ReadOnly Property PropertyValue() As String
        Get
            createpropval()
            Return strpropertyvalue
        End Get
    End Property

    Public Property FileName() As Object
        Get
            Return strFilename
        End Get
        Set(ByVal value As Object)
            strFilename = value
        End Set
    End Property

    ''' <summary>
    ''' DBNull becomes an empty string, so values read straight from a DataRow can be assigned
    ''' without a check. Sectionid and FilenamePath below do the same.
    ''' </summary>
    Public Property Desc() As Object
        Get
            Return StrDesc
        End Get
        Set(ByVal Value As Object)
            If Value IsNot DBNull.Value Then
                StrDesc = Value
            Else
                StrDesc = ""
            End If

        End Set
    End Property

    Public Property Sectionid() As Object
        Get
            Return strsectionid
        End Get
        Set(ByVal Value As Object)
            If Value IsNot DBNull.Value Then
                strsectionid = Value
            Else
                strsectionid = ""
            End If

        End Set
    End Property

    Public Property FolderPath() As Object
        Get
            Return strfolderpath
        End Get
        Set(ByVal value As Object)
            strfolderpath = value
        End Set
    End Property

    Public Property FilenamePath() As Object
        Get
            Return strfilenamepath
        End Get
        Set(ByVal Value As Object)
            If Value IsNot DBNull.Value Then
                strfilenamepath = Value
            Else
                strfilenamepath = ""
            End If

        End Set
    End Property


    ''' <summary>
    ''' DBNull is stored as 0 (NotdoOCRScan). Any other value is converted to Integer on assignment.
    ''' </summary>
    Public Property OCR() As Object
        Get
            Return iOCR
        End Get
        Set(ByVal Value As Object)
            If Value IsNot DBNull.Value Then
                iOCR = Value
            Else
                iOCR = 0
            End If

        End Set
    End Property

    'property to set the bordercolgur of profile properties grid without changing the skin
    Public Property GridBorerStyle() As Boolean
        Get
            Return _GridBorerStyle

        End Get
        Set(ByVal Value As Boolean)
            _GridBorerStyle = Value
            ' The Boolean is converted to a border style value: False gives 0 and True gives
            ' 1.
            gvProfile.BorderStyle = Convert.ToInt32(Value)
        End Set

    End Property

    ''' <summary>
    ''' Idempotent: each table is created only when the dataset does not have it yet, so calling
    ''' this again keeps the cached rows.
    ''' </summary>
    Public Function createDSFl_prof() As Boolean

        Try

            If dsFl_Prof.Tables.Contains("FileDetails") = False Then

                Dim dtFl As DataTable = createFileDetTable()
                dsFl_Prof.Tables.Add(dtFl)

            End If

            If dsFl_Prof.Tables.Contains("Properties") = False Then

                Dim dtprop As DataTable = createProfileTable()
                dsFl_Prof.Tables.Add(dtprop)

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Function

    'function create the datatable to be used to hold the profile dta.
    Private Function createProfileTable() As DataTable
        Try

            'Create new DataTable instance.
            Dim dttmpprop As New DataTable("Properties")

            ' Create new DataColumn instances and add to DataTable.
            Dim cols(5) As DataColumn

            ' Every column is text. REQUIREDFIELD holds the strings "True" and "False", which
            ' checkrequiredField and the display handler compare literally.
            cols(0) = New DataColumn("PROPERTYID", Type.GetType("System.String"))
            cols(1) = New DataColumn("PROPERTYNAME", Type.GetType("System.String"))
            cols(2) = New DataColumn("REQUIREDFIELD", Type.GetType("System.String"))
            cols(3) = New DataColumn("PROPERTYVALUE", Type.GetType("System.String"))
            cols(4) = New DataColumn("DATATYPE", Type.GetType("System.String"))
            cols(5) = New DataColumn("DOCID", Type.GetType("System.String"))


            ' Add the new DataColumn objects to the table.
            dttmpprop.Columns.AddRange(cols)

            Return dttmpprop
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Function

    'function create the datatable to be used to hold the file details.
    Private Function createFileDetTable() As DataTable
        Try

            'Create new DataTable instance.
            Dim dttmpprop As New DataTable("FileDetails")

            ' Create new DataColumn instances and add to DataTable.
            Dim cols(8) As DataColumn

            cols(0) = New DataColumn("FOLDERPATH", Type.GetType("System.String"))
            cols(1) = New DataColumn("SECTION", Type.GetType("System.String"))
            cols(2) = New DataColumn("DESC", Type.GetType("System.String"))
            cols(3) = New DataColumn("NAME", Type.GetType("System.String"))
            cols(4) = New DataColumn("PROFILEID", Type.GetType("System.String"))
            cols(5) = New DataColumn("DOCID", Type.GetType("System.String"))
            cols(6) = New DataColumn("FILENAMEPATH", Type.GetType("System.String"))
            ' An Int16 column; setFiledetailsprofiledata stores the enum's integer value in it.
            cols(7) = New DataColumn("OCR", Type.GetType("System.Int16"))    'containts the OCR field

            ' Add the new DataColumn objects to the table.
            dttmpprop.Columns.AddRange(cols)

            Return dttmpprop

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Function


    'function create the property id to save in the PROPETY field
    Private Function createpropid()

        Try
            Dim strtemp As String
            Dim numdex As Int16

            'Loop through the row of grid and  gather the propertyid and add to temp string.
            For numdex = 0 To gvProfile.RowCount - 1

                If numdex = 0 Then
                    strtemp = gvProfile.GetRowCellValue(numdex, "PROPERTYID")
                Else
                    strtemp = strtemp & "Š" & gvProfile.GetRowCellValue(numdex, "PROPERTYID")
                End If

            Next

            'get the value of 'strtemp to strproperty
            strpropertyid = strtemp

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function

    'function create the property value to save in the PROPETY VALUE field
    Private Function createpropval()

        Try
            Dim strtempval As String
            Dim numDex As Int16

            'Loop through the rows of grid and gather the property name and add to temp string.
            For numdex = 0 To gvProfile.RowCount - 1

                If numDex = 0 Then
                    If gvProfile.GetRowCellValue(numDex, "DATATYPE").ToString().ToUpper = "DATE" Then
                        If gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim <> "" Then
                            strtempval = String_to_Date(gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE"))
                        Else
                            strtempval = ""
                        End If

                    Else
                        strtempval = gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim
                    End If

                Else
                    If gvProfile.GetRowCellValue(numDex, "DATATYPE").ToString().ToUpper = "DATE" Then
                        If gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim <> "" Then
                            strtempval = strtempval & "Š" & String_to_Date(gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE"))
                        Else
                            strtempval = strtempval & "Š"
                        End If
                    Else
                        strtempval = strtempval & "Š" & gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim
                    End If

                End If
            Next

            'Get the value of 'strtempval' to the strpropertyvalue
            strpropertyvalue = strtempval

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Loads one document's cached entry back into this control. If several FileDetails rows match
    ''' the docid, the last one wins; if none match, every field is reset to empty. Property rows,
    ''' when found, replace the rows of dtProp; when none are found, dtProp and the grid are left as
    ''' they were. Returns False only when an exception is caught.
    ''' </summary>
    Public Function getFileDetailsprofiledata(ByVal docid As String) As Boolean

        Dim dttemp As New DataTable

        Try

            Dim linqrow = From n In dsFl_Prof.Tables("FileDetails")
                          Where n("DocID") = docid
                          Select n

            If linqrow.Count > 0 Then

                For Each dtRow As DataRow In linqrow

                    ' The ProfileId setter updates the lookup without firing its change handler.
                    ProfileId = dtRow("PROFILEID")
                    Desc = dtRow("DESC")
                    FolderPath = dtRow("FOLDERPATH")
                    FileName = dtRow("NAME")
                    Sectionid = dtRow("SECTION")
                    FilenamePath = dtRow("FILENAMEPATH")
                    ' Assigned directly, so a DBNull in the row would throw here instead of
                    ' becoming 0.
                    iOCR = dtRow("OCR")

                Next

            Else

                ProfileId = ""
                Desc = ""
                FolderPath = ""
                FileName = ""
                Sectionid = ""
                FilenamePath = ""
                iOCR = 0

            End If

            Dim linqrow1 = From m In dsFl_Prof.Tables("Properties")
                           Where m("DocId") = docid
                           Select m

            If linqrow1.Count > 0 Then

                ' dttemp refers to the same table object as dtProp, so clearing it empties the
                ' table the grid is bound to. dtProp must already have its ADD and MINUS columns
                ' from setPropGridColumns, because the loop below writes them.
                dttemp = dtProp
                dttemp.Rows.Clear()
                dttemp.AcceptChanges()

                For Each dtRow1 As DataRow In linqrow1

                    Dim drow As DataRow = dttemp.NewRow

                    drow("PROPERTYID") = dtRow1("PROPERTYID")
                    drow("PROPERTYNAME") = dtRow1("PROPERTYNAME")
                    drow("REQUIREDFIELD") = dtRow1("REQUIREDFIELD")
                    drow("DATATYPE") = dtRow1("DATATYPE")

                    ' Stored date values go through formatdate for display. A blank date is left
                    ' as DBNull in the new row.
                    If drow("DATATYPE").TOUPPER.ToString = "DATE" Then

                        If dtRow1("PROPERTYVALUE").ToString() <> "" Then
                            drow("PROPERTYVALUE") = formatdate(dtRow1("PROPERTYVALUE"))
                        End If

                    Else
                        drow("PROPERTYVALUE") = dtRow1("PROPERTYVALUE").ToString
                    End If

                    ' A blank name marks a continuation row for a repeated property, which gets no
                    ' plus button.
                    If dtRow1("PROPERTYNAME") = "" Then
                        drow("MINUS") = My.Resources.Resources.icon_cross
                        drow("ADD") = DBNull.Value
                    Else
                        drow("MINUS") = DBNull.Value
                        drow("ADD") = My.Resources.Resources.plusgreen
                    End If

                    ' Whichever branch ran above, every row ends up with the cross image in MINUS.
                    drow("MINUS") = My.Resources.Resources.icon_cross
                    dttemp.Rows.Add(drow)

                Next
                ' Accepting the changes marks the refilled rows as unchanged, so a later
                ' RejectChanges would not undo this load.
                dttemp.AcceptChanges()
                dtProp = dttemp

            End If

            Return True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False
        End Try


    End Function

    ''' <summary>
    ''' Replaces destDocid's cached property rows with copies of srcdocid's rows, then gives
    ''' destDocid's FileDetails row the source's profile id. If the source has no FileDetails row,
    ''' strProfId keeps its current value and that value is written. Nothing is written when the
    ''' destination has no FileDetails row.
    ''' </summary>
    Public Function copyProfiledata(ByVal srcdocid As String, ByVal destDocid As String)

        Try

            Dim dtrowsprop = From m In dsFl_Prof.Tables("Properties")
                             Select m
                             Where m("DOCID") = destDocid

            If dtrowsprop.Count > 0 Then

                ' The LINQ query is deferred, so each ElementAtOrDefault re-scans the table.
                ' Removing the last match first leaves the lower indexes valid; going forward
                ' would skip rows once earlier matches are gone.
                For i = dtrowsprop.Count - 1 To 0 Step -1
                    dsFl_Prof.Tables("Properties").Rows.Remove(dtrowsprop.ElementAtOrDefault(i))
                Next

            End If

            dsFl_Prof.Tables("Properties").AcceptChanges()

            Dim dtrowscopy = From n In dsFl_Prof.Tables("Properties")
                             Select n
                             Where n("DOCID") = srcdocid

            If dtrowscopy.Count > 0 Then

                ' All fields are copied as text, so a DBNull in the source becomes an empty string
                ' in the copy.
                For Each dtcopyrow In dtrowscopy
                    Dim dtrow As DataRow = dsFl_Prof.Tables("Properties").NewRow
                    dtrow("DOCID") = destDocid
                    dtrow("PROPERTYID") = dtcopyrow("PROPERTYID").ToString()
                    dtrow("PROPERTYNAME") = dtcopyrow("PROPERTYNAME").ToString()
                    dtrow("REQUIREDFIELD") = dtcopyrow("REQUIREDFIELD").ToString()
                    dtrow("DATATYPE") = dtcopyrow("DATATYPE").ToString()
                    dtrow("PROPERTYVALUE") = dtcopyrow("PROPERTYVALUE").ToString()
                    dsFl_Prof.Tables("Properties").Rows.Add(dtrow)
                Next

            End If

            dsFl_Prof.Tables("Properties").AcceptChanges()

            ' If more than one FileDetails row matches, the loop leaves the last row's profile id.
            Dim ps = From n In dsFl_Prof.Tables("FileDetails")
                     Where n("DOCID") = srcdocid
                     Select n("PROFILEID")

            For Each value In ps
                strProfId = value
            Next

            Dim dtrowfile = From n In dsFl_Prof.Tables("FileDetails")
                             Select n
                             Where n("DOCID") = destDocid

            If dtrowfile.Count > 0 Then

                For Each filerow In dtrowfile
                    filerow("PROFILEID") = strProfId
                    dsFl_Prof.Tables("FileDetails").AcceptChanges()
                Next

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try


    End Function


    ''' <summary>
    ''' Deletes every cached row for docid from both tables. Returns True even when nothing matched,
    ''' and False only when an exception is caught.
    ''' </summary>
    Public Function RemoveFileDetailsProfileData(ByVal docid As String) As Boolean

        Try

            Dim dtrowsProp = From m In dsFl_Prof.Tables("Properties")
                             Select m
                             Where m("DOCID") = docid

            If dtrowsProp.Count > 0 Then

                ' Reverse removal for the same reason as in copyProfiledata: the deferred query is
                ' re-scanned on each index.
                For i = dtrowsProp.Count - 1 To 0 Step -1
                    dsFl_Prof.Tables("Properties").Rows.Remove(dtrowsProp.ElementAtOrDefault(i))
                Next

            End If

            dsFl_Prof.Tables("Properties").AcceptChanges()

            Dim dtrowsFI = From m In dsFl_Prof.Tables("FileDetails")
                           Select m
                           Where m("DOCID") = docid

            If dtrowsFI.Count > 0 Then

                For i = dtrowsFI.Count - 1 To 0 Step -1
                    dsFl_Prof.Tables("FileDetails").Rows.Remove(dtrowsFI.ElementAtOrDefault(i))
                Next

            End If


            dsFl_Prof.Tables("FileDetails").AcceptChanges()

            Return True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return False

        End Try


    End Function

    ''' <summary>
    ''' Stores the control's current state under docid. The document's old Properties rows are
    ''' replaced by copies of dtProp's rows; the ADD and MINUS columns are left out because the
    ''' cache table has none. The FileDetails row is replaced by a new one built from the arguments
    ''' and the selected profile, and the backing fields are updated to match.
    ''' </summary>
    Public Function setFiledetailsprofiledata(ByVal docid As String, Optional ByVal strflnm As String = "", Optional ByVal strfldrpath As String = "", Optional ByVal strsecid As String = "", Optional ByVal strdes As String = "", Optional ByVal strFlNmPath As String = "", Optional ByVal iFLOCR As OCRProf = OCRProf.NotdoOCRImport) As Boolean

        Try

            Dim dtrowsprofprop = From m In dsFl_Prof.Tables("Properties")
                             Select m
                             Where m("DOCID") = docid

            If dtrowsprofprop.Count > 0 Then

                For i = dtrowsprofprop.Count - 1 To 0 Step -1
                    dsFl_Prof.Tables("Properties").Rows.Remove(dtrowsprofprop.ElementAtOrDefault(i))
                Next
            End If

            dsFl_Prof.Tables("Properties").AcceptChanges()

            'Loop through the the datatable copy
            For intdex As Integer = 0 To dtProp.Rows.Count - 1

                Dim dtrow As DataRow = dsFl_Prof.Tables("Properties").NewRow
                dtrow("DOCID") = docid
                dtrow("PROPERTYID") = dtProp.Rows(intdex)("PROPERTYID").ToString()
                dtrow("PROPERTYNAME") = dtProp.Rows(intdex)("PROPERTYNAME").ToString()
                dtrow("REQUIREDFIELD") = dtProp.Rows(intdex)("REQUIREDFIELD").ToString()
                dtrow("DATATYPE") = dtProp.Rows(intdex)("DATATYPE").ToString()

                ' Non-empty dates are normalised through String_to_Date before caching. A blank
                ' date stays DBNull, while other blank values become empty strings.
                If dtrow("DATATYPE").TOUPPER.ToString = "DATE" Then

                    If dtProp.Rows(intdex)("PROPERTYVALUE").ToString <> "" Then
                        dtrow("PROPERTYVALUE") = String_to_Date(dtProp.Rows(intdex)("PROPERTYVALUE").ToString())
                    End If

                Else
                    dtrow("PROPERTYVALUE") = dtProp.Rows(intdex)("PROPERTYVALUE").ToString()
                End If

                dsFl_Prof.Tables("Properties").Rows.Add(dtrow)

            Next

            dsFl_Prof.Tables("Properties").AcceptChanges()

            Dim dtrowsfl = From m In dsFl_Prof.Tables("FileDetails")
                            Select m
                            Where m("DOCID") = docid

            If dtrowsfl.Count > 0 Then

                For i = dtrowsfl.Count - 1 To 0 Step -1
                    dsFl_Prof.Tables("FileDetails").Rows.Remove(dtrowsfl.ElementAtOrDefault(i))
                Next
            End If

            dsFl_Prof.Tables("FileDetails").AcceptChanges()

            Dim dtFlDr As DataRow

            dtFlDr = dsFl_Prof.Tables("FileDetails").NewRow

            ' The profile id comes from the lookup's current value, not from strProfId, so an
            ' unsaved profile change is captured.
            dtFlDr("PROFILEID") = lkpProfile.EditValue
            dtFlDr("FOLDERPATH") = strfldrpath
            dtFlDr("SECTION") = strsecid
            dtFlDr("DESC") = strdes
            dtFlDr("NAME") = strflnm
            dtFlDr("DOCID") = docid
            dtFlDr("FILENAMEPATH") = strFlNmPath
            ' The enum is stored as its integer; for example, Import is stored as 3.
            dtFlDr("OCR") = Convert.ToInt32(iFLOCR)
            dsFl_Prof.Tables("FileDetails").Rows.Add(dtFlDr)
            dsFl_Prof.Tables("FileDetails").AcceptChanges()

            strProfId = lkpProfile.EditValue
            strFilename = strflnm
            StrDesc = strdes
            strsectionid = strsecid
            strfolderpath = strfldrpath
            strfilenamepath = strFlNmPath

            Return (True)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
            Return (False)
        End Try

    End Function

    'function return false if required property grid is empty
    Public Function checkrequiredField() As Boolean

        Dim i As Integer

        Try
            For i = 0 To gvProfile.RowCount - 1
                If gvProfile.GetRowCellValue(i, "PROPERTYVALUE").ToString.Trim = "" Then
                    If gvProfile.GetRowCellValue(i, "REQUIREDFIELD").ToString.Trim() = "True" Then
                        XtraMessageBox.Show(Message("A73"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        gvProfile.FocusedRowHandle = i
                        Return False
                    End If

                End If
            Next
            Return True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Function


    'function save the property and profile id based on fileid or foldrid and retrive all property, profile based on that 
    Public Function save_Property() As Boolean

        ' Starts True, meaning every value is blank, and turns False as soon as one row has a
        ' value. This chooses between the profile-only update and the full property save.
        Dim blnfalg As Boolean = True   'flag to check the value of lkpProfile is null or not

        'string variables.
        Dim strproperid, strpropval As String
        Dim prop_id As String
        Dim str_delete, strfileUpdate As String

        Dim dttemp As DataTable  'temp datatable variable

        Try
            'if proper panel is not null then proceess forward
            If strFlFldrId <> "" Then

                'calls the cheeckrequiedfield()
                If Not checkrequiredField() Then
                    Return (False)
                End If

                'Check whether any value has been inserted as a profile property 
                For intdex As Integer = 0 To gvProfile.RowCount - 1

                    'if the gdprofile has values then turn the flag to '0'
                    If gvProfile.GetRowCellValue(intdex, "PROPERTYVALUE").ToString.Trim <> "" Then
                        ' The Integer 0 converts to False.
                        blnfalg = 0
                        Exit For
                    End If
                Next

                'loop thorugh the grid of property values.
                For numdex As Integer = gvProfile.RowCount - 1 To 0 Step -1

                    'if conditions to check the rows of grid and get the profileid value
                    If numdex = 0 Then
                        prop_id = gvProfile.GetRowCellValue(numDex, "PROPERTYID")
                    Else
                        prop_id = gvProfile.GetRowCellValue(numDex - 1, "PROPERTYID")
                    End If

                    'if conditions to check the row value is duplicated or has empty value.
                    If numdex <> 0 Then
                        If prop_id = gvProfile.GetRowCellValue(numDex, "PROPERTYID") And _
                        gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim = "" Then

                            Dim dr As DataRow

                            dr = gvProfile.GetDataRow(numdex)

                            CType(gdProfile.DataSource, DataTable).Rows.Remove(dr)
                            CType(gdProfile.DataSource, DataTable).AcceptChanges()

                        End If

                    End If

                Next

                'Save Properties and Property_Values based on the type of rowid(fileid or Folderid)
                Dim strselprofid As String = lkpProfile.EditValue

                'checks the row id and store the query based on the rowid
                If Path.GetFileName(strFlFldrId).ToLower().StartsWith("fl") = True Then
                    str_delete = "delete from fileproperties where fileid='" & Replace(Path.GetFileName(strFlFldrId), "'", "''") & "'"
                Else
                    str_delete = "delete from folderproperties where folderid='" & Replace(Path.GetFileName(strFlFldrId), "'", "''") & "'"
                End If

                ' The stored property rows are deleted before either branch, so a save always
                ' replaces them rather than adding to them.
                objDB.cmdExecuteNonQuery(str_delete, Nothing, Nothing, Nothing, Nothing)

                'conditional statements to check the flag
                If blnfalg Then

                    ' Here the prefix test uses the last path segment of strFlFldrId, as above.
                    ' Only the "fl" and "fd" prefixes produce an update statement.
                    If Path.GetFileName(strFlFldrId).ToLower().StartsWith("fl") = True Then
                        strfileUpdate = "update container set profid= '" & Replace(strselprofid, "'", "''") & "' where fileid= '" & Replace(Path.GetFileName(strFlFldrId), "'", "''") & "'"

                    ElseIf Path.GetFileName(strFlFldrId).ToLower().StartsWith("fd") = True Then
                        strfileUpdate = "UPDATE FOLDERSTRUCTURE SET PROFID= '" & Replace(strselprofid, "'", "''") & "' WHERE FOLDERID= '" & Replace(Path.GetFileName(strFlFldrId), "'", "''") & "'"

                    End If

                    'execute sql query
                    objDB.cmdExecuteNonQuery(strfileUpdate, Nothing, Nothing, Nothing, Nothing)
                    AddEvent(Path.GetFileName(strFlFldrId), AuditEvent.ProfileChanged, 2)


                Else

                    ' Only rows with a value take part, and each id is added together with its
                    ' value, so the two strings stay aligned. For ids P1, P2, P3 with values "a",
                    ' "", "c", the loop builds "P1ŠP3" and "aŠc".
                    For numdex As Int16 = 0 To gvProfile.RowCount - 1

                        If gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim <> "" Then

                            If strproperid = "" Then
                                strproperid = gvProfile.GetRowCellValue(numDex, "PROPERTYID")
                            Else
                                strproperid = strproperid & "Š" & gvProfile.GetRowCellValue(numDex, "PROPERTYID")

                            End If

                            If strpropval = "" Then
                                If gvProfile.GetRowCellValue(numDex, "DATATYPE").ToString().ToUpper = "DATE" Then
                                    If gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim <> "" Then
                                        strpropval = String_to_Date(gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE"))
                                    Else
                                        strpropval = strpropval
                                    End If

                                Else
                                    strpropval = gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim
                                End If

                            Else
                                If gvProfile.GetRowCellValue(numDex, "DATATYPE").ToString().ToUpper = "DATE" Then
                                    If gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim <> "" Then
                                        strpropval = strpropval & "Š" & String_to_Date(gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE"))
                                    Else
                                        strpropval = strpropval & "Š"
                                    End If

                                Else
                                    strpropval = strpropval & "Š" & gvProfile.GetRowCellValue(numDex, "PROPERTYVALUE").ToString.Trim
                                End If

                            End If

                        End If

                    Next

                    ' Both strings end with the separator. The example above is sent as "P1ŠP3Š"
                    ' and "aŠcŠ".
                    strproperid = strproperid & "Š"
                    strpropval = strpropval & "Š"

                    arrParam1.Add("PROPERTYID")
                    arrParam1.Add("PROPERTYVALUE")
                    arrParam1.Add("FILEID")
                    arrParam1.Add("PROFILEID")

                    arrValue1.Add(strproperid)
                    arrValue1.Add(strpropval)
                    arrValue1.Add(Path.GetFileName(strFlFldrId))
                    arrValue1.Add(strselprofid)

                    ' The Finally block empties the shared lists even when the procedure throws,
                    ' so the next call does not send leftover parameters.
                    Try
                        objDB.storeProcedureNonQuery("UPDATEFILEFOLDERPROPERTY", arrParam1, arrValue1)
                    Finally
                        arrParam1.Clear()
                        arrValue1.Clear()
                    End Try

                    AddEvent(Path.GetFileName(strFlFldrId), AuditEvent.ProfileChanged, 2)

                End If

                'call the function to add the modified values to save values
                dttemp = New DataTable
                dttemp = dtProp.Copy()

                'remove columns 'ADD' and 'MINUS' from datatable
                If dttemp.Columns.Contains("ADD") Then
                    dttemp.Columns.Remove(dttemp.Columns("ADD"))
                End If

                If dttemp.Columns.Contains("MINUS") Then
                    dttemp.Columns.Remove(dttemp.Columns("MINUS"))
                End If

                'loop through the datatable and convert date column to universal format
                For Each r As DataRow In dttemp.Rows
                    If r("DATATYPE").ToString.ToUpper = "DATE" Then
                        If Not (r("PROPERTYVALUE").ToString() Is Nothing Or r("PROPERTYVALUE").ToString() = "") Then
                            r("PROPERTYVALUE") = String_to_Date(r("PROPERTYVALUE"))
                        End If
                    End If
                Next

                Save_Org_Values(dttemp, strselprofid)

                dttemp.RejectChanges()

                save_Property = True

            End If

            ' Called even when strFlFldrId is empty, though not after a failed required-field
            ' check, which returns earlier.
            save_propval_column(strFlFldrId, dtProp)

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Function

    'function get the property values based on foldrid,fileid
    Private Sub getGridPropVal()
        Try
            arrParam1.Add("INTID")
            arrValue1.Add(3)
            arrParam1.Add("FID")
            arrValue1.Add(Path.GetFileName(strFlFldrId))
            arrParam1.Add("UID")
            arrValue1.Add(strUserId)
            dtProp = objDB.storeProcedureDataTable("GETALL", arrParam1, arrValue1, Nothing)
            arrParam1.Clear()
            arrValue1.Clear()

            If dtProp.Rows.Count > 0 Then

                strProfId = dtProp.Rows(0)("PROFILEID")
                Dim strProfName As String = dtProp.Rows(0)("PROFILENAME")

                If strProfId <> "" Then

                    ' This needs the lookup to be filled first (GetLookupData or assigndataset).
                    ' If the stored profile is not in the list, a row is added so the lookup can
                    ' still show its name.
                    Dim dlrows = From n In CType(lkpProfile.Properties.DataSource, DataTable)
                                    Where n("PROFILEID") = strProfId
                                    Select n

                    If dlrows.Count = 0 Then

                        Dim dr As DataRow
                        Dim dt As DataTable = lkpProfile.Properties.DataSource

                        dr = dt.NewRow
                        dr("PROFILEID") = strProfId
                        dr("PROFILENAME") = strProfName
                        dt.Rows.Add(dr)
                        dt.AcceptChanges()

                    End If

                End If

                blnfirelkpprofilechng = False
                lkpProfile.EditValue = strProfId
                blnfirelkpprofilechng = True

                ' The snapshot is taken before setPropGridColumns adds its image columns.
                Save_Org_Values(dtProp, strProfId)

                setPropGridColumns(dtProp)

            Else

                strProfId = ""
                setPropGridColumns(dtProp)

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' The lists were already cleared after the call; clearing them here as well covers the
            ' case where the procedure throws.
            arrParam1.Clear()
            arrValue1.Clear()
        End Try
    End Sub

    'function  get the property values based on default profile id and assign to Property grid
    Private Sub getGridPropDefault(ByVal strprof As String)

        Try

            If strprof <> "" Then
                If strprof IsNot Nothing Then
                    ' The old table is disposed before dtProp points to the new result.
                    dtProp.Dispose()
                    Dim strprop As String = "select PROFILENAME,PROFILEDESC, PROPERTYNAME,PROPERTYDESC, DATATYPE," _
                     & "DEFAULTVALUE as PROPERTYVALUE,pp.PROFILEID,pr.PROPERTYID,REQUIREDFIELD from profile pf, properties pr, profileproperties pp " _
                     & "where pf.profileid='" & Replace(strprof, "'", "''") & "' and pf.profileid = pp.profileid And pp.propertyid = pr.propertyid order by sequence"
                    dtProp = objDB.cmdDataTable(strprop)

                    setPropGridColumns(dtProp)        'function call to change the gridproperty view.
                End If
            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'Cancel_Prop function is called when the user cancel the propery sream and it resets to default grid value
    Sub Cancel_prop()

        Try

            If blnFillpropVal = True Then

                gdProfile.DataSource = Nothing
                Get_org_Values(dtProp)
                setPropGridColumns(dtProp)

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Prepares a table for display and binds it. The table is changed in place, and dates are
    ''' turned into Date values without time through formatdate. Consecutive rows with the same
    ''' PROPERTYID form a group: the first row keeps its name and gets the plus image, the rest lose
    ''' their name and plus. For ids P1, P1, P2, rows 1 and 3 show names and row 2 is a
    ''' continuation.
    ''' </summary>
    Private Sub setPropGridColumns(ByRef dttemp As DataTable)

        Try

            Dim Col As DataColumn
            Dim Colminus As DataColumn
            Dim iterrow As DataRow
            Dim propid As String

            If dttemp.Columns.Contains("ADD") = False Then
                Col = New DataColumn("ADD", Type.GetType("System.Object"))
                dttemp.Columns.Add(Col)
            End If

            If dttemp.Columns.Contains("MINUS") = False Then
                Colminus = New DataColumn("MINUS", Type.GetType("System.Object"))
                dttemp.Columns.Add(Colminus)
            End If

            For Each iterrow In dttemp.Rows
                ' propid starts as Nothing, and Nothing <> "" is False in Visual Basic, so the
                ' first row always takes the Else branch and opens a group. Only adjacent rows are
                ' grouped, so the rows must arrive ordered by property.
                If propid <> "" Then

                    If iterrow("PROPERTYID") = propid Then
                        iterrow("PROPERTYNAME") = DBNull.Value
                        iterrow("ADD") = DBNull.Value
                    Else
                        propid = iterrow("PROPERTYID")
                        iterrow("ADD") = My.Resources.Resources.plusgreen
                    End If

                Else
                    propid = iterrow("PROPERTYID")
                    iterrow("ADD") = My.Resources.Resources.plusgreen
                End If

                ' Every row, heading or continuation, gets the cross image, so each one can be
                ' removed or cleared.
                iterrow("MINUS") = My.Resources.Resources.icon_cross
                If iterrow("DATATYPE").ToString.ToUpper = "DATE" Then
                    If Not (iterrow("PROPERTYVALUE").ToString() Is Nothing Or iterrow("PROPERTYVALUE").ToString() = "") Then
                        iterrow("PROPERTYVALUE") = formatdate(iterrow("PROPERTYVALUE")).Date
                    End If
                End If

            Next

            ' Binding comes before the column settings because gvProfile creates its columns from
            ' the data source.
            gdProfile.DataSource = dttemp

            'change the Add and minus column design
            repbtn_Add_minus.NullText = " "
            repbtn_Add_minus.ShowMenu = False
            gvProfile.Columns("ADD").ColumnEdit = repbtn_Add_minus
            gvProfile.Columns("MINUS").ColumnEdit = repbtn_Add_minus
            gvProfile.Columns("DATATYPE").Visible = False

            ' With UserDefined style, the checked state shows image 0 from imgProfProp.
            repchkedit.Images = imgProfProp
            repchkedit.CheckStyle = DevExpress.XtraEditors.Controls.CheckStyles.UserDefined
            repchkedit.ImageIndexChecked = 0
            gvProfile.Columns("REQUIREDFIELD").ColumnEdit = repchkedit
            gvProfile.Columns("PROPERTYID").Visible = False
            gvProfile.Columns("PROPERTYNAME").VisibleIndex = 0

            ' Reads the AllowEdit property, so each rebind keeps the current edit mode.
            If AllowEdit = False Then
                gvProfile.Columns("ADD").Visible = False
                gvProfile.Columns("MINUS").Visible = False
                gvProfile.Columns("REQUIREDFIELD").Visible = False
            Else
                gvProfile.Columns("ADD").VisibleIndex = 2
                gvProfile.Columns("MINUS").VisibleIndex = 3
                gvProfile.Columns("REQUIREDFIELD").VisibleIndex = 4
            End If

            gvProfile.Columns("PROPERTYVALUE").VisibleIndex = 1

            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowEdit = False
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowSize = True
            gvProfile.Columns("PROPERTYNAME").OptionsColumn.AllowFocus = False

            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.AllowEdit = False
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.FixedWidth = True
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.AllowSize = False
            gvProfile.Columns("REQUIREDFIELD").OptionsColumn.AllowFocus = False

            gvProfile.Columns("PROPERTYVALUE").OptionsColumn.AllowEdit = True
            gvProfile.Columns("PROPERTYVALUE").OptionsColumn.AllowFocus = True

            gvProfile.Columns("ADD").OptionsColumn.AllowEdit = True
            gvProfile.Columns("ADD").OptionsColumn.FixedWidth = True
            gvProfile.Columns("ADD").OptionsColumn.AllowSize = False
            gvProfile.Columns("ADD").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            gvProfile.Columns("MINUS").OptionsColumn.AllowEdit = True
            gvProfile.Columns("MINUS").OptionsColumn.FixedWidth = True
            gvProfile.Columns("MINUS").OptionsColumn.AllowSize = False
            gvProfile.Columns("MINUS").OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False

            ' ADD, MINUS and REQUIREDFIELD also have FixedWidth set, so their widths stay fixed
            ' while the name and value columns share the rest.
            gvProfile.Columns("ADD").Width = 8
            gvProfile.Columns("MINUS").Width = 10
            gvProfile.Columns("PROPERTYNAME").Width = 65
            gvProfile.Columns("REQUIREDFIELD").Width = 10
            gvProfile.Columns("PROPERTYVALUE").Width = 80

            gvProfile.Columns("PROPERTYNAME").Caption = "Index"
            gvProfile.Columns("REQUIREDFIELD").Caption = "Required?"
            gvProfile.Columns("PROPERTYVALUE").Caption = "Value"

            ' These columns appear only when the source query returns them; for example,
            ' getGridPropDefault brings PROFILENAME, PROFILEDESC and PROPERTYDESC. The Contains
            ' checks avoid failing on other sources.
            If gvProfile.Columns.Contains(gvProfile.Columns("PROFILEDESC")) = True Then
                gvProfile.Columns("PROFILEDESC").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("PROPERTYDESC")) = True Then
                gvProfile.Columns("PROPERTYDESC").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("PROFILENAME")) = True Then
                gvProfile.Columns("PROFILENAME").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("PROFILEID")) = True Then
                gvProfile.Columns("PROFILEID").Visible = False
            End If

            If gvProfile.Columns.Contains(gvProfile.Columns("FolderFileID")) = True Then
                gvProfile.Columns("FolderFileID").Visible = False
            End If
            gdProfile.Refresh()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Clearing the columns as well as the source stops the callers' Columns.Add calls from piling
    ''' up duplicate columns on each refill.
    ''' </summary>
    Public Sub clear_lkpProfile()
        Try
            lkpProfile.Properties.DataSource = Nothing
            lkpProfile.Properties.Columns.Clear()
        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    'this procedure called from the folder tree and datalist to clear the prosperty grid datasource before called the getGridPropertyVal
    Public Sub clear_PropGrid()
        Try

            gdProfile.DataSource = Nothing

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub


    'assign the profile and properties to lkpprofile and propertygrid
    Public Sub assigndataset(ByRef dtprof As DataTable, ByRef dtprop As DataTable, ByVal blnfillprop As Boolean, ByVal strdefprof As String)
        Try

            blnds = True
            blnFillpropVal = blnfillprop

            'clear the lkprofile
            clear_lkpProfile()
            lkpProfile.Properties.DataSource = dtprof
            lkpProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dtprof.Columns("PROFILENAME").ToString()))
            lkpProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dtprof.Columns("PROFILEID").ToString()))
            lkpProfile.Properties.DisplayMember = dtprof.Columns("PROFILENAME").ToString()
            lkpProfile.Properties.ValueMember = dtprof.Columns("PROFILEID").ToString()
            lkpProfile.Properties.Columns(0).Caption = "Profile Name"
            lkpProfile.Properties.Columns(1).Caption = "Profile ID"
            lkpProfile.Properties.Columns(dtprof.Columns("PROFILEID").ToString()).Visible = False  'set the column id invisible

            'adjust the number of rows displayed in editor
            If dtprof.Rows.Count > 0 Then
                Dim iprofrowcnt As Integer
                iprofrowcnt = dtprof.Rows.Count

                ' The drop-down height follows the list length up to 7 rows: 3 profiles show 3
                ' rows, 12 profiles show 7.
                If iprofrowcnt < 7 Then
                    lkpProfile.Properties.DropDownRows = iprofrowcnt
                Else
                    lkpProfile.Properties.DropDownRows = 7
                End If

            End If

            'initializing id to the lkpProfile
            If strdefprof = "" Then
                If dtprof.Rows.Count > 0 Then
                    strdefprof = dtprof.Rows(0)("PROFILEID")
                End If
            End If


            'assign profileid to lookupedit and prop to propertyvalue
            'strProfId is not assigned to strdefprof inside lkpProfile. Editvaluechanged event, as we need the changed value not the default value.
            strProfId = strdefprof
            ' Setting the lookup here must not run the change handler, because the grid is filled
            ' explicitly just below.
            blnfirelkpprofilechng = False
            lkpProfile.EditValue = strdefprof
            blnfirelkpprofilechng = True

            If blnFillpropVal Then
                Save_Org_Values(dtprop, strdefprof)
                setPropGridColumns(dtprop)       'set the property grid columns
            Else
                getGridPropDefault(strdefprof)
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    'function to Save_Org_Values - CAPTURE CHANGES: function to Save_Org_Values and compare it with the values present in property grid
    '                              The values are compared to identify the changed value
    Private Sub Save_Org_Values(ByVal dttemp As DataTable, ByVal strpr As String)

        Try

            If Not Directory.Exists(Path.GetTempPath & "\Docsvault") Then
                Directory.CreateDirectory(Path.GetTempPath & "\Docsvault")
            End If

            strorgprofid = strpr
            ' DataTable serialisation fails when the table has no name, so a fixed name is set.
            ' This renames the caller's table too.
            dttemp.TableName = "PROPERTIES"
            Dim serializer As New System.Xml.Serialization.XmlSerializer(dttemp.GetType)
            ' Each instance of the control writes its own temp file, which holds only the last
            ' snapshot taken.
            Dim writer As New StreamWriter(strxmlpath)
            serializer.Serialize(writer, dttemp)
            writer.Close()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    'function to Get_org_Values for Capture Changes - CAPTURE CHANGES: function to Get_org_Values for Capture Changes and compare it with the values present in property grid
    '                                 The values are compared to identify the changed value
    Private Sub Get_org_Values(ByRef dttemp As DataTable)

        Try

            Dim serializer As New System.Xml.Serialization.XmlSerializer(dttemp.GetType)
            Dim reader As New StreamReader(strxmlpath)
            dttemp = serializer.Deserialize(reader)

            reader.Close()
            strProfId = strorgprofid

            blnfirelkpprofilechng = False
            lkpProfile.EditValue = strProfId
            blnfirelkpprofilechng = True

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    ' function for getting data for lkpProfile
    Public Sub GetLookupData(ByVal strfid As String, Optional ByVal blnpropval As Boolean = False)

        Dim dt As DataTable

        Try

            If strfid.Trim() = "" Then
                Exit Sub
            End If

            strFlFldrId = strfid
            blnFillpropVal = blnpropval

            dslkp.Tables.Clear()        'clear the existing dataset containing the property values
            dslkpstatic.Tables.Clear()  'Clear the existing dataSet containing the static property values

            'if 'strFlFldrId is not blank then execute the storeprocedure to get the profile and properties.
            If strFlFldrId.Trim() <> "" Then

                If blnfolderprof Then
                    arrParam1.Add("INTID")
                    arrValue1.Add(2)                            'get all the profile based on the folderid
                    arrParam1.Add("FID")
                    arrValue1.Add(Path.GetFileName(strFlFldrId))  'get the folderid
                    arrParam1.Add("UID")
                    arrValue1.Add(strUserId)
                Else
                    arrParam1.Add("INTID")
                    arrValue1.Add(10)
                    arrParam1.Add("FID")
                    arrValue1.Add(Path.GetFileName(strFlFldrId))  'get the folderid
                    arrParam1.Add("UID")
                    arrValue1.Add(strUserId)
                End If
                dt = New DataTable
                ' The same GETALL procedure returns different data depending on INTID: 2 or 10
                ' here for profile lists, and 3 in getGridPropVal for stored values.
                dt = objDB.storeProcedureDataTable("GETALL", arrParam1, arrValue1, Nothing)
                arrParam1.Clear()
                arrValue1.Clear()

            End If

            If dt IsNot Nothing Then

                'clear the lkpProfile
                clear_lkpProfile()

                lkpProfile.Properties.DataSource = dt
                lkpProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dt.Columns("PROFILENAME").ToString()))
                lkpProfile.Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dt.Columns("PROFILEID").ToString()))
                lkpProfile.Properties.DisplayMember = dt.Columns("PROFILENAME").ToString()
                lkpProfile.Properties.ValueMember = dt.Columns("PROFILEID").ToString()
                lkpProfile.Properties.Columns(0).Caption = "Profile Name"
                lkpProfile.Properties.Columns(1).Caption = "Profile ID"
                lkpProfile.Properties.Columns(dt.Columns("PROFILEID").ToString()).Visible = False  'set the column id invisible

                'adjust the number of rows displayed in editor
                If dt.Rows.Count > 0 Then
                    Dim iprofrowcnt As Integer
                    iprofrowcnt = dt.Rows.Count

                    If iprofrowcnt < 7 Then
                        lkpProfile.Properties.DropDownRows = iprofrowcnt
                    Else
                        lkpProfile.Properties.DropDownRows = 7
                    End If

                End If
            End If

            'if the variable blnFillpropval = true, i.e latest property should be displayed in property grid,
            'then call the function getGridPropVal() from the 'Editprop' else will execute the 'getGridPropDefault() function.
            If blnFillpropVal Then
                getGridPropVal()
            Else
                If dt.Rows.Count > 0 Then

                    ' DEFAULTPROFILE is compared with the text "True", and rows with an empty
                    ' PROFILEID are skipped. If several rows qualify, the first one is used.
                    Dim drlkpProf = From n In dt
                                    Where n("DEFAULTPROFILE") = "True" And n("PROFILEID") <> ""
                                    Select n

                    If drlkpProf.Count > 0 Then
                        strProfId = drlkpProf.First()("PROFILEID")
                    Else
                        strProfId = ""
                    End If

                Else
                    strProfId = ""
                End If

                'condtion to assign the 'strprofid to lkpProfile
                If blnShowlkpProfile = True And strProfId <> "" Then
                    ' The guard flag is not cleared here, so when the value changes,
                    ' lkpProfile_EditValueChanged also runs. It loads the defaults and raises
                    ' ProfileChanged before the explicit load below.
                    lkpProfile.EditValue = strProfId
                End If


                If strProfId <> "" Then
                    getGridPropDefault(strProfId)
                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try

    End Sub

    '******************* END OF EDIT PROPERTY ************************************

    Private Sub lkpProfile_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lkpProfile.EditValueChanged
        Try
            'if the flag is true then exceute the code else return
            'flag is setted to 'false' when the value is to be set internally
            If blnfirelkpprofilechng Then

                If dslkp IsNot Nothing Then
                    dslkp.Dispose()                 'clear the property dataset
                End If

                dslkp = New DataSet

                If blnds Then

                    ' In assigndataset mode the original values come from the XML snapshot,
                    ' because the caller supplied them and they may not be in the database.
                    If blnFillpropVal = True Then
                        If strorgprofid = lkpProfile.EditValue Then
                            Get_org_Values(dtProp)
                            setPropGridColumns(dtProp)
                        Else
                            getGridPropDefault(lkpProfile.EditValue)
                        End If
                    Else
                        getGridPropDefault(lkpProfile.EditValue)
                    End If

                    If Not lkpProfile.EditValue Is Nothing Then
                        strProfId = lkpProfile.EditValue.ToString()
                    End If

                    If Not lkpProfile.EditValue Is Nothing Then
                        RaiseEvent ProfileChanged(lkpProfile.EditValue)
                    End If

                Else
                    ' In GetLookupData mode, returning to the original profile reads the values
                    ' from the database again through getGridPropVal.
                    If blnFillpropVal = True Then
                        If strorgprofid = lkpProfile.EditValue Then
                            getGridPropVal()
                        Else
                            getGridPropDefault(lkpProfile.EditValue)
                        End If

                    Else
                        getGridPropDefault(lkpProfile.EditValue)
                    End If

                    If Not lkpProfile.EditValue Is Nothing Then
                        strProfId = lkpProfile.EditValue.ToString()
                    End If

                    If Not lkpProfile.EditValue Is Nothing Then
                        RaiseEvent ProfileChanged(lkpProfile.EditValue)
                    End If

                End If

            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    Private Sub gvProfile_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles gvProfile.CellValueChanged
        Try

            ' Relays every committed cell edit. The minus button raises the same event itself,
            ' because removing a row is not a cell edit.
            RaiseEvent PropValChanged(e.RowHandle, e.Column, e.Value)      ' raishe the event ONLY when the property grid editvalue is changed.

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Changes display text only, never stored values. Date values are shown in the current
    ''' culture's short date format. Blank and DBNull dates keep the default text, and a value that
    ''' cannot become a Date throws into the Catch and keeps its default text. REQUIREDFIELD shows
    ''' "Yes" only for the exact text "True", otherwise "No".
    ''' </summary>
    Private Sub gvProfile_CustomColumnDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDisplayTextEventArgs) Handles gvProfile.CustomColumnDisplayText

        Try

            If e.Column Is gvProfile.Columns("PROPERTYVALUE") Then

                Dim dtype As String = gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns("DATATYPE"))
                Dim dtdatestr As Date = Nothing

                If dtype.ToUpper = "DATE" Then

                    If (Not IsDBNull(gvProfile.GetRowCellValue(e.RowHandle, e.Column))) AndAlso (gvProfile.GetRowCellValue(e.RowHandle, e.Column) <> "") Then
                        dtdatestr = gvProfile.GetRowCellValue(e.RowHandle, e.Column)
                    Else
                        Return
                    End If

                    e.DisplayText = FormatDateTime(e.Value, DateFormat.ShortDate)
                End If

            End If

            If e.Column Is gvProfile.Columns("REQUIREDFIELD") Then

                Dim strtemp As String = gvProfile.GetRowCellValue(e.RowHandle, gvProfile.Columns("REQUIREDFIELD"))

                If strtemp = "True" Then
                    e.DisplayText = "Yes"
                Else : e.DisplayText = "No"
                End If
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    Private Sub gvProfile_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles gvProfile.FocusedRowChanged

        Try

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Picks the editor for each value cell from the row's DATATYPE. STATIC rows get a sorted
    ''' drop-down and TEXT rows a searchable lookup, both filled from that property's stored values.
    ''' DATE rows get the short-date editor and NUMERIC rows the spin editor. Any other type keeps
    ''' the column's default editor. Other columns are not affected.
    ''' </summary>
    Private Sub gvProfile_CustomRowCellEditForEditing(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.CustomRowCellEditEventArgs) Handles gvProfile.CustomRowCellEditForEditing

        Dim strsql As String
        Dim dtrow As DataRow

        Try

            If e.Column Is DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView).Columns("PROPERTYVALUE") Then

                Dim gv As DevExpress.XtraGrid.Views.Grid.GridView = DirectCast(sender, DevExpress.XtraGrid.Views.Grid.GridView)
                Dim strpropid As String

                strpropid = gv.GetRowCellValue(e.RowHandle, gv.Columns("PROPERTYID"))

                'Instantiate the static value combo edit
                If (gv.GetRowCellValue(e.RowHandle, gv.Columns("DATATYPE"))).ToString().ToUpper = "STATIC" Then

                    repcmbedit = New RepositoryItemComboBox

                    With repcmbedit
                        .HotTrackItems = True
                        .ImmediatePopup = True
                        .AutoComplete = True
                        .Sorted = True
                        .TextEditStyle = TextEditStyles.HideTextEditor
                        .NullText = ""
                    End With

                    e.RepositoryItem = repcmbedit

                    ' The query runs only the first time a property is edited; later edits reuse
                    ' the table in dslkpstatic, named after the property id.
                    If dslkpstatic.Tables.Contains(strpropid) = False Then
                        strsql = "select pid, propertyvalue from propertyvalue where propertyid ='" & Replace(strpropid, "'", "''") & "' order by propertyvalue"
                        objDB.cmdDataset(strsql, dslkpstatic, strpropid)
                    End If

                    If dslkpstatic.Tables(strpropid).Rows.Count > 0 Then
                        For Each dtrow In dslkpstatic.Tables(strpropid).Rows
                            ' Column 1 is propertyvalue, so the drop-down shows plain value text.
                            repcmbedit.Items.Add(dtrow(1))
                        Next
                    End If

                End If

                'Instantiate the lkpupEdit
                If (gv.GetRowCellValue(e.RowHandle, gv.Columns("DATATYPE"))).ToString().ToUpper = "TEXT" Then

                    repLkpupEdit = New RepositoryItemLookUpEdit

                    e.RepositoryItem = repLkpupEdit

                    ' The result has pid plus the value twice, as p2 (the ValueMember) and p1 (the
                    ' DisplayMember), so the text shown is also the text stored.
                    If dslkp.Tables.Contains(strpropid) = False Then
                        strsql = "select pid, propertyvalue p2,propertyvalue p1 from propertyvalue where propertyid ='" & Replace(strpropid, "'", "''") & "' order by propertyvalue"
                        objDB.cmdDataset(strsql, dslkp, strpropid)
                        Dim dr As DataRow

                        dr = dslkp.Tables(strpropid).NewRow
                        dr("pid") = 0
                        dr("p1") = ""
                        dr("p2") = ""
                        ' A blank first row (pid 0) lets the user pick an empty value.
                        dslkp.Tables(strpropid).Rows.InsertAt(dr, 0)

                        ' The current value is appended with pid -21 so the lookup can show it
                        ' even when it is not in the stored list. This happens only when the
                        ' cached table is first built.
                        If gv.GetRowCellValue(e.RowHandle, gv.Columns("PROPERTYVALUE")) IsNot DBNull.Value Then
                            If gv.GetRowCellValue(e.RowHandle, gv.Columns("PROPERTYVALUE")).ToString.Trim() <> String.Empty Then
                                Dim dr1 As DataRow

                                dr1 = dslkp.Tables(strpropid).NewRow
                                dr1("pid") = -21
                                dr1("p1") = gv.GetRowCellValue(e.RowHandle, gv.Columns("PROPERTYVALUE")).ToString.Trim
                                dr1("p2") = gv.GetRowCellValue(e.RowHandle, gv.Columns("PROPERTYVALUE")).ToString.Trim
                                dslkp.Tables(strpropid).Rows.Add(dr1)
                            End If
                        End If
                    End If

                    With repLkpupEdit
                        .Properties.DataSource = dslkp.Tables(strpropid)
                        .Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(strpropid).Columns(1).ToString()))
                        .Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(strpropid).Columns(2).ToString()))
                        .Properties.Columns.Add(New DevExpress.XtraEditors.Controls.LookUpColumnInfo(dslkp.Tables(strpropid).Columns(0).ToString()))
                        .Properties.Columns(0).Caption = "PID"
                        .Properties.Columns(1).Caption = "Property Value"
                        .Properties.Columns(2).Caption = "Property Value1"
                        .Properties.Columns(dslkp.Tables(strpropid).Columns(0).ToString()).Visible = False
                        .Properties.Columns(dslkp.Tables(strpropid).Columns(1).ToString()).Visible = False
                        .Properties.DisplayMember = dslkp.Tables(strpropid).Columns(2).ToString()
                        .Properties.ValueMember = dslkp.Tables(strpropid).Columns(1).ToString()
                        .TextEditStyle = TextEditStyles.Standard
                        .ImmediatePopup = False
                        .AutoHeight = False
                        .CaseSensitiveSearch = False
                        ' The drop-down shows 5 rows for lists under 7 entries and 7 rows
                        ' otherwise.
                        If dslkp.Tables(strpropid).Rows.Count < 7 Then
                            .DropDownRows = 5
                        Else
                            .DropDownRows = 7
                        End If

                        .HotTrackItems = True
                        .NullText = ""
                        .ReadOnly = False
                        .Properties.ShowFooter = False
                        .Properties.ShowHeader = False
                        .SortColumnIndex = 3
                    End With

                    AddHandler repLkpupEdit.ProcessNewValue, AddressOf repLkpupEdit_ProcessNewValue

                End If

                ' Instantiate the Date Edit
                If (gv.GetRowCellValue(e.RowHandle, gv.Columns("DATATYPE"))).ToString().ToUpper = "DATE" Then

                    e.RepositoryItem = repDateedit

                    repDateedit.EditMask = "d"
                    repDateedit.EditFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    repDateedit.EditFormat.FormatString = "d"
                    repDateedit.DisplayFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                    repDateedit.DisplayFormat.FormatString = "d"

                End If

                ' Instantiate the Numeric spin Edit
                If (gv.GetRowCellValue(e.RowHandle, gv.Columns("DATATYPE"))).ToString().ToUpper = "NUMERIC" Then

                    e.RepositoryItem = repspnedit

                End If

            End If

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    'event to add the text and value of lookupeditor length > to the database
    Private Sub repLkpupEdit_ProcessNewValue(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ProcessNewValueEventArgs) Handles repLkpupEdit.ProcessNewValue
        Try

            Dim dr As DataRow
            Dim dtemp As DataTable
            Dim lukpeditor As LookUpEdit

            'get the active editor and assign to variable
            lukpeditor = DirectCast(gvProfile.ActiveEditor, LookUpEdit)

            Dim strPropID As String       'variable to contain the propertyid used to reload the prpertyvalue 

            strPropID = gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "PROPERTYID")      'Get the propertyid of the rowbeing editted


            'logic to add the added values of lookupeditor to p1 and p2 column
            If e.DisplayValue = String.Empty Then
                lukpeditor.EditValue = Nothing
                e.Handled = True
                Exit Sub
            ElseIf e.DisplayValue.ToString.Trim = String.Empty Then
                lukpeditor.EditValue = Nothing
                e.Handled = True
                Exit Sub
            Else
                dtemp = lukpeditor.Properties.DataSource

                If dtemp.Rows.Count = 0 Then
                    ' strPropID is reused here as the PID for the new row. The number is stored as
                    ' text and converted again when written to the PID column.
                    strPropID = 1
                Else
                    strPropID = 11111

                    Dim drrows = From n In dtemp
                                 Where n("P1") = Replace(e.DisplayValue, "'", "''")
                                 Select n

                    If drrows.Count > 0 Then
                        e.Handled = True
                        Exit Sub
                    End If

                End If

            End If

            'Add row values to the datasource of lkpupEditor
            dr = dtemp.NewRow

            dr(1) = e.DisplayValue
            dr(2) = e.DisplayValue
            dr("PID") = strPropID
            dtemp.Rows.Add(dr)
            dtemp.AcceptChanges()
            e.Handled = True

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    'event to add and remove row in the propertyview grid.
    Private Sub repbtn_Add_minus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles repbtn_Add_minus.Click, repbtn_Add_minus.KeyPress

        Dim dtrow As DataRow
        Dim dtemp As DataTable
        Dim dtrows As EnumerableRowCollection(Of DataRow)

        Try

            Dim dr As DataRow
            Dim intdex As Integer

            repbtn_Add_minus.NullText = " "
            'Get the selected row datarow
            dtrow = gvProfile.GetFocusedDataRow()

            If dtrow IsNot Nothing Then

                dtemp = gdProfile.DataSource()

                'if minus is clicked then remove the that datarow.
                If gvProfile.FocusedColumn.Name = "colMINUS" Then
                    If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "MINUS") IsNot DBNull.Value Then

                        If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "PROPERTYNAME") Is DBNull.Value Then
                            dtrows = From n In dtemp
                                     Where n("PROPERTYID") = dtrow("PROPERTYID")
                                     Select n

                            If dtrows.Count > 1 Then
                                dtemp.Rows.Remove(dtrow)
                                RaiseEvent PropValChanged(gvProfile.FocusedRowHandle, gvProfile.Columns("PROPERTYVALUE"), gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "PROPERTYVALUE"))
                            End If

                        Else
                            ' The row handle plus one is used as the next row, which works while
                            ' the view shows rows in table order. On the last row that handle is
                            ' past the end, no DBNull comes back, and the value is simply cleared.
                            intdex = gvProfile.FocusedRowHandle + 1

                            If gvProfile.GetRowCellValue(intdex, "PROPERTYNAME") Is DBNull.Value Then
                                dr = gvProfile.GetDataRow(intdex)
                                Dim strpropval As String
                                If gvProfile.GetRowCellValue(intdex, "PROPERTYVALUE").ToString <> "" Then
                                    strpropval = dr("PROPERTYVALUE")
                                    dtrow("PROPERTYVALUE") = strpropval
                                End If
                                dtemp.Rows.Remove(dr)
                                RaiseEvent PropValChanged(intdex, gvProfile.Columns("PROPERTYVALUE"), gvProfile.GetRowCellValue(intdex, "PROPERTYVALUE"))
                            Else
                                dtrow("PROPERTYVALUE") = ""
                                RaiseEvent PropValChanged(gvProfile.FocusedRowHandle, gvProfile.Columns("PROPERTYVALUE"), gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "PROPERTYVALUE"))
                            End If
                        End If

                        dtemp.AcceptChanges()

                        ' Turning off focused-row and focused-cell highlighting keeps the clicked
                        ' button from looking selected after the change.
                        gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
                        gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False

                    End If

                    'if add button is clicked then insert new row with the cell values.
                ElseIf gvProfile.FocusedColumn.Name = "colADD" Then

                    If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "ADD") IsNot DBNull.Value Then
                        If gvProfile.GetRowCellValue(gvProfile.FocusedRowHandle, "PROPERTYVALUE").ToString <> "" Then
                            Dim rowIndx As Integer
                            Dim intrmdex As Integer

                            rowIndx = gvProfile.FocusedRowHandle

                            ' If the row exists is the last row then add new row to below or add row to exsiting row.

                            If rowIndx = gvProfile.RowCount - 1 Then
                                rowIndx = gvProfile.FocusedRowHandle + 1
                            Else
                                intrmdex = gvProfile.FocusedRowHandle
                                'loop throught the rows to find the next property
                                For intrmdex = rowIndx + 1 To gvProfile.RowCount - 1
                                    If gvProfile.GetRowCellValue(intrmdex, "PROPERTYNAME").ToString <> "" Then

                                        Exit For
                                    End If
                                Next

                                rowIndx = intrmdex

                            End If

                            'check whether the previous row has any values if yes add empty row and add the default values.
                            If gvProfile.GetRowCellValue(rowIndx - 1, "PROPERTYVALUE").ToString.Trim <> "" Then

                                Dim drNew As DataRow

                                drNew = dtemp.NewRow
                                For Each dc As DataColumn In dtemp.Columns

                                    'if the column is property name then add value column as null.
                                    If dc.ColumnName = "PROPERTYNAME" Then
                                        drNew(dc) = DBNull.Value
                                        'if the column is minus button then assign it to 'cross' picture box
                                    ElseIf dc.ColumnName = "MINUS" Then
                                        drNew(dc) = My.Resources.Resources.icon_cross
                                        'if the column is add button then add null value
                                    ElseIf dc.ColumnName = "ADD" Then
                                        drNew(dc) = DBNull.Value
                                        'if Column is property value add null value
                                    ElseIf dc.ColumnName = "PROPERTYVALUE" Then
                                        drNew(dc) = DBNull.Value
                                        'if the column is other than the condition add other values default values.
                                    Else
                                        ' All other fields, including PROPERTYID, DATATYPE and
                                        ' REQUIREDFIELD, are copied from the heading row, so the
                                        ' new row joins the same property and gets the same
                                        ' editor.
                                        drNew(dc) = dtrow(dc)
                                    End If

                                Next
                                dtemp.Rows.InsertAt(drNew, rowIndx)
                                dtemp.AcceptChanges()

                                gvProfile.SelectRow(rowIndx)
                                gvProfile.FocusedRowHandle = rowIndx
                                gvProfile.FocusedColumn = gvProfile.Columns("PROPERTYVALUE")
                                ' The new value becomes an empty string instead of DBNull, and the
                                ' view raises CellValueChanged, which listeners receive as
                                ' PropValChanged.
                                gvProfile.SetRowCellValue(rowIndx, gvProfile.Columns("PROPERTYVALUE"), "")
                                gvProfile.OptionsSelection.EnableAppearanceFocusedCell = False
                                gvProfile.OptionsSelection.EnableAppearanceFocusedRow = False

                            End If

                        End If
          
                    End If
                End If
            End If
            
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' In right-panel mode, leaving the control moves focus to the lookup and tells the host
    ''' through lostFocus_Profile.
    ''' </summary>
    Private Sub ProfileProperties_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Try

            If blnRightPanelProfile = True Then
                lkpProfile.Focus()
                RaiseEvent lostFocus_Profile()
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    Private Sub ProfileProperties_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    End Sub

    ''' <summary>
    ''' Applies only in right-panel mode. Property names are drawn in a smaller fixed font, and ": "
    ''' is added to any non-blank name that does not already end with a colon. Blank continuation
    ''' names stay blank.
    ''' </summary>
    Private Sub gvProfile_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvProfile.CustomDrawCell

        Try
            'this code formats the property names of the profile properties for virtual vault
            If blnRightPanelProfile Then
                Dim fontnew As Font

                fontnew = New Font(System.Drawing.FontFamily.GenericSansSerif, 10)

                If e.Column.Name = "colPROPERTYNAME" Then
                    e.Appearance.Font = New Font("Lucida Fax", 8.25)

                    If (e.DisplayText.Trim <> "") And Not e.DisplayText.Trim.EndsWith(":") Then
                        e.DisplayText = e.DisplayText & ": "
                    End If

                End If
            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    Private Sub gdProfile_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gdProfile.MouseMove
        Try

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Shows the "Mandatory index value" hint while the pointer is over any cell of a row whose
    ''' REQUIREDFIELD converts to True; the text "True" qualifies. Rows where it does not convert to
    ''' True show no hint.
    ''' </summary>
    Private Sub gvProfile_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles gvProfile.MouseMove

        Try

            Dim hitInfo As DevExpress.XtraGrid.Views.Grid.ViewInfo.GridHitInfo
            Dim View As GridView

            View = DirectCast(sender, GridView)
            If View Is Nothing Then
                Return
            End If

            ' Hit testing uses the pointer position in the view's coordinates. The hint itself is
            ' placed at the screen position from Control.MousePosition.
            hitInfo = View.CalcHitInfo(New Point(e.X, e.Y))

            If hitInfo.InRow And (hitInfo.Column IsNot Nothing) Then

                If View.GetRowCellValue(hitInfo.RowHandle, "REQUIREDFIELD") = True Then
                    ToolTipController1.ShowHint("Mandatory index value", strDVTitleClient, DevExpress.Utils.ToolTipLocation.BottomLeft, Control.MousePosition)
                End If

            End If

        Catch ex As Exception

            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If

        End Try

    End Sub

End Class
End Namespace
