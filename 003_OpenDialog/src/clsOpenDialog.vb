' Configures and shows the frmImport file-open form, passing it a title, icon, start folder,
' multiselect flag and a list of file-type filters. The filters are kept in a two-column DataTable
' (pattern, display name), built by the FilterPattern setter and bound to the form's lookup box.
' showOpenDialog builds a fresh form each time, applies the chosen skin, shows it modally and
' disposes of it afterwards. Set ShowAllFiles before FilterPattern, because the setter only reads
' that flag while it rebuilds the rows.
Imports DevExpress.Utils
Imports System.Drawing
Imports System.Windows.Forms

Public Class clsOpenDialog
    Private strMainTitle As String
    Private strMainDefaultLoc As String
    Private iconMain As Icon
    Private blnMultiSelect As Boolean = True

    Dim strPattern As String
    Dim dtTable As New DataTable
    Dim colExt As New DataColumn
    Dim colName As New DataColumn
    Dim dtRow As DataRow
    Dim frmImport As frmImport
    Private _ShowAllFiles As Boolean = True

    ''' <summary>
    ''' A missing start folder falls back to the desktop, so the form always gets a folder that
    ''' existed when it was set.
    ''' </summary>
    Public Sub New(ByVal strDefaultLoc As String)
        strMainTitle = "Open"

        strMainDefaultLoc = strDefaultLoc

        If IO.Directory.Exists(strMainDefaultLoc) = False Then
            strMainDefaultLoc = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        End If

        iconMain = SystemIcons.WinLogo

        ' Only column names are given here, so both columns use the DataTable default type.
        dtTable.Clear()
        dtTable.Columns.Clear()

        colExt.ColumnName = "colExt"
        colName.ColumnName = "colName"

        dtTable.Columns.Add(colExt)
        dtTable.Columns.Add(colName)

        ' With ShowAllFiles still True, this default leaves the table with one row: (*.*, All
        ' files).
        FilterPattern = "*.*|All files"
    End Sub

    Public Property Title() As String
        Get
            Return strMainTitle
        End Get
        Set(ByVal strText As String)
            strMainTitle = strText
        End Set
    End Property

    Public Property Icon() As Icon
        Get
            Return iconMain
        End Get
        Set(ByVal icn As Icon)
            iconMain = icn
        End Set
    End Property

    Public Property DefaultLoaction() As String
        Get
            Return strMainDefaultLoc
        End Get
        Set(ByVal strText As String)
            ' Uses the same desktop fallback as the constructor, so an invalid path is replaced
            ' rather than rejected.
            If IO.Directory.Exists(strText) Then
                strMainDefaultLoc = strText
            Else
                strMainDefaultLoc = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            End If
        End Set
    End Property

    Public Property ShowAllFiles() As Boolean
        Get
            Return _ShowAllFiles
        End Get
        Set(ByVal value As Boolean)
            _ShowAllFiles = value
        End Set
    End Property

    Public Property Multiselect() As Boolean
        Get
            Return blnMultiSelect
        End Get
        Set(ByVal value As Boolean)
            blnMultiSelect = value
        End Set
    End Property

    Public strNewDefaultLoc As String

    Public Property FilterPattern() As String
        Get
            Return strPattern
        End Get
        Set(ByVal strFilter As String)
            Dim strParts() As String
            Dim i As Int16

            strPattern = strFilter

            ' Parts are read in pattern/name pairs, so an odd count leaves the last pattern
            ' without a name. For example, "*.txt|Text files|*.*|All files" gives rows (*.txt,
            ' Text files) and then (*.*, All files).
            strParts = strPattern.Split("|"c)

            dtTable.Rows.Clear()

            For i = 0 To strParts.Length - 1 Step 2
                ' Any "*.*" entry is skipped here so that the All files row is added only once, at
                ' the end, by the ShowAllFiles check.
                If strParts(i) <> "*.*" Then
                    dtRow = dtTable.NewRow()
                    dtRow(0) = strParts(i)
                    dtRow(1) = strParts(i + 1)
                    dtTable.Rows.Add(dtRow)
                End If
            Next

            If ShowAllFiles = True Then
                dtRow = dtTable.NewRow()
                dtRow(0) = "*.*"
                dtRow(1) = "All files"
                dtTable.Rows.Add(dtRow)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Switching off the default look and feel and the XP theme lets the named skin take effect on
    ''' this form only. Any failure is logged and shown only when Show_Error is True.
    ''' </summary>
    Public Sub SkinSettings(ByVal frm As DevExpress.XtraEditors.XtraForm, ByVal strskinname As String)
        Try
            frm.LookAndFeel.Style = DevExpress.LookAndFeel.LookAndFeelStyle.Skin
            frm.LookAndFeel.SkinName = strskinname
            frm.LookAndFeel.UseDefaultLookAndFeel = False
            frm.LookAndFeel.UseWindowsXPTheme = False
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        End Try

    End Sub

    Public Function showOpenDialog(ByVal skn As String) As ArrayList
        Try
            frmImport = New frmImport
            ' The result list is reset before each showing, so a call never returns entries from a
            ' previous dialog.
            strPath = New ArrayList
            frmImport.Text = Title

            frmImport.Icon = Icon


            frmImport.DefaultLocation = DefaultLoaction

            frmImport.lvdrfl.MultiSelect = Multiselect

            SkinSettings(frmImport, skn)

            frmImport.lkupFileType.Properties.DataSource = dtTable
            ' The lookup shows the name column and uses the pattern column as its value.
            frmImport.lkupFileType.Properties.DisplayMember = dtTable.Columns.Item(1).ToString
            frmImport.lkupFileType.Properties.ValueMember = dtTable.Columns.Item(0).ToString
            frmImport.lkupFileType.Properties.ShowHeader = False
            frmImport.lkupFileType.Properties.ShowFooter = False
            frmImport.lkupFileType.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            ' Setting the row count to the number of filters lets every filter appear without
            ' scrolling.
            frmImport.lkupFileType.Properties.DropDownRows = dtTable.Rows.Count
            frmImport.StartPosition = FormStartPosition.CenterScreen
            frmImport.ShowInTaskbar = False
            OptimizeMemory()
            ' The list and the new folder are passed back only on OK. Cancel or an exception
            ' leaves the function returning Nothing.
            If frmImport.ShowDialog() = DialogResult.OK Then
                showOpenDialog = strPath
                strNewDefaultLoc = frmImport.strNewDefaultLoc
            End If
            OptimizeMemory()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If Show_Error = True Then
                MessageBox.Show(ex.ToString)
            End If
        Finally
            If frmImport IsNot Nothing Then
                frmImport.Dispose()
                frmImport = Nothing
            End If
        End Try
    End Function

End Class
