' Manages a library of small icons kept in the iconmaster table, showing either type 'D' or type
' 'F' icons depending on the constructor argument. Load queries the matching rows into dsIcon and
' binds them to a card layout view, so it must run before add or remove touch dsIcon. Add scales
' each chosen image to a 16x16 PNG, inserts it through the NewIcon procedure, then mirrors it into
' dsIcon, the shared objMain image list, iconCombo and IconArrayMain. Remove deletes selected
' icons except IDs 1 and 2, moving any folders that used them onto intCabinetFolder.
Imports OpenDialog
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports System.Data
Imports GalbeRio.ModMain
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.Utils
Imports System.Drawing
Imports System.Linq
Imports System.Drawing.Drawing2D
Imports DevExpress.Data
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Namespace ZenvaVan
Public Class FrmIcon
    ''' <summary>
    ''' Holds the icon rows as loaded by LoadIcon, with table 0 bound to gdIcon; add and remove edit
    ''' this table so the view updates without a reload.
    ''' </summary>
    Dim dsIcon As DataSet
    ''' <summary>
    ''' Selects the icon family: 1 means type 'D', any other value means type 'F', both when
    ''' querying and when inserting.
    ''' </summary>
    Dim intIconType As Integer
    ''' <summary>
    ''' ID of the protected icon that folders fall back to when their icon is removed; paired with
    ''' intIconType by the constructor.
    ''' </summary>
    Dim intCabinetFolder As Integer
    ''' <summary>
    ''' Shared picture editor for the icon column, configured in LoadIcon to read byte arrays.
    ''' </summary>
    Dim RepoPict As New RepositoryItemPictureEdit
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Despite its name strType is an integer: for example New(1) gives 'D' icons with fallback
    ''' icon 2, while New(0) gives 'F' icons with fallback icon 1.
    ''' </summary>
    Public Sub New(ByVal strType As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.intIconType = strType
        If strType = 1 Then
            intCabinetFolder = 2
        Else
            intCabinetFolder = 1
        End If
    End Sub
    ''' <summary>
    ''' Each selected file is inserted as soon as it is processed, so an exception partway keeps the
    ''' earlier files in the database and the UI, and skips the rest.
    ''' </summary>
    Private Sub cmdIconAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconAdd.Click
        Dim objOpenFile As New clsOpenDialog(getXml("OpDefaultLoc"))
        Dim arrSize As New ArrayList
        Dim dtFolder As New ArrayList
        Dim arrLogicalParmType As New ArrayList
        Dim arrLen As New ArrayList
        Try
            Dim strFilePath As ArrayList
            Dim dtrFolder As DataRow
            Dim intValue As Integer
            Dim i As Integer
            objOpenFile.ShowAllFiles = False
            objOpenFile.FilterPattern = "*.ico|Icon Files|*.jpg|JPEG Image Files|*.png|Png Image Files|*.gif|Animated GIF Files"
            objOpenFile.Multiselect = True
            objOpenFile.Title = "Select Icon files..."
            objOpenFile.Icon = Me.Icon
            strFilePath = New ArrayList
            strFilePath = objOpenFile.showOpenDialog(strSkinName)
            Application.DoEvents()

            ' When the dialog yields Nothing, nothing is inserted and the saved default location
            ' is left unchanged.
            If strFilePath Is Nothing Then Exit Sub
            editXml("OpDefaultLoc", objOpenFile.strNewDefaultLoc, False)
            For i = 0 To strFilePath.Count - 1 Step 1
                arrParam = New ArrayList
                arrValue = New ArrayList
                dtFolder = New ArrayList
                Dim mstream As New System.IO.MemoryStream()
                Dim loImage As Image = Image.FromFile(strFilePath(i))
                ' Every icon is redrawn into a 16x16 bitmap regardless of its source size, so a
                ' 48x48 .ico is shrunk and a smaller GIF is stretched to fill it.
                Dim imageNew As New Bitmap(16, 16)
                Using gg As Graphics = Graphics.FromImage(imageNew)
                    gg.DrawImage(loImage, New Rectangle(0, 0, 16, 16))
                End Using
                ' Saving as PNG gives the byte array stored in both the database and the dataset's
                ' ICON column.
                imageNew.Save(mstream, System.Drawing.Imaging.ImageFormat.Png)
                Dim arrImage(mstream.Length) As Byte
                mstream.Position = 0
                mstream.Read(arrImage, 0, Convert.ToInt32(mstream.Length))
                mstream.Close()
                ' Each parameter adds one entry to every one of the five lists, so the lists stay
                ' aligned by index when passed to storeProcedureNonQuery.
                arrParam.Add("IconImage") : arrValue.Add(arrImage) : arrSize.Add(1) : arrLogicalParmType.Add(SqlDbType.VarBinary) : arrLen.Add(arrImage.Length)
                arrParam.Add("IconType")
                If intIconType = 1 Then
                    arrValue.Add("D") : arrSize.Add(1) : arrLogicalParmType.Add(SqlDbType.VarChar) : arrLen.Add(1)
                Else
                    arrValue.Add("F") : arrSize.Add(1) : arrLogicalParmType.Add(SqlDbType.VarChar) : arrLen.Add(1)
                End If

                ' ICONID is sent empty; after the call the new icon's ID is read back from the
                ' first element of dtFolder.
                arrParam.Add("ICONID") : arrValue.Add("") : arrSize.Add(3) : arrLogicalParmType.Add(SqlDbType.VarChar) : arrLen.Add(10)
                objDB.storeProcedureNonQuery("NewIcon", arrParam, arrValue, arrSize, dtFolder, arrLogicalParmType, arrLen)
                intValue = dtFolder(0)
                ' Building the row locally avoids requerying iconmaster after every insert.
                dtrFolder = dsIcon.Tables(0).NewRow
                dtrFolder.Item("ICONID") = intValue
                dtrFolder("ICON") = arrImage
                If intIconType = 1 Then
                    dtrFolder.Item("ICONTYPE") = "D"
                Else
                    dtrFolder.Item("ICONTYPE") = "F"
                End If
                dsIcon.Tables(0).Rows.Add(dtrFolder)
                objMain.imglstMain.Images.Add(imageNew)
                ' The item's image index is the last position in imglstMain, so it points at the
                ' bitmap just added.
                iconCombo.Items.AddRange(New Object() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", objMain.imglstMain.Images.Count - 1, objMain.imglstMain.Images.Count - 1)})
                IconArrayMain.Add(intValue)
                ' Cleared so the next file's call starts with an empty output list and dtFolder(0)
                ' is that file's ID.
                dtFolder.Clear()
                imageNew.Dispose()
                loImage.Dispose()
            Next
            strFilePath.Clear()

        Catch ex As Exception
            ' Failures are always logged; the full exception is shown to the user only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub FrmIcon_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadApplicationIcon(Me)
        LoadIcon()
    End Sub
    ''' <summary>
    ''' Columns are addressed by position from select *: column 1 gets the picture editor and is the
    ''' only visible field, while columns 0 and 2 are hidden.
    ''' </summary>
    Private Sub LoadIcon()

        Try
            dsIcon = New DataSet
            If intIconType = 1 Then
                objDB.cmdDataset("select * from iconmaster where icontype='D'", dsIcon, Nothing)
            Else
                objDB.cmdDataset("select * from iconmaster where icontype='F'", dsIcon, Nothing)
            End If
            gdIcon.DataSource = dsIcon.Tables(0)
            layoutIcon.PopulateColumns(dsIcon.Tables(0))
            layoutIcon.OptionsSelection.MultiSelect = True
            layoutIcon.TemplateCard.Padding = New Padding(1, 1, 1, 1)
            layoutIcon.OptionsView.ViewMode = LayoutViewMode.MultiRow
            ' ByteArray mode matches the PNG byte arrays held in the ICON column.
            RepoPict.PictureStoreMode = DevExpress.XtraEditors.Controls.PictureStoreMode.ByteArray
            RepoPict.SizeMode = DevExpress.XtraEditors.Controls.PictureSizeMode.Squeeze
            RepoPict.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Default

            RepoPict.ShowMenu = False
            layoutIconCard.Size = New Size(20, 20)
            layoutIcon.Columns(1).LayoutViewField.TextVisible = False
            layoutIcon.Columns(1).LayoutViewField.AllowHotTrack = True
            layoutIcon.Columns(1).LayoutViewField.Padding = New Padding(0)
            layoutIcon.Columns(1).LayoutViewField.MinSize = New Size(20, 20)
            layoutIcon.Columns(1).LayoutViewField.MaxSize = New Size(20, 20)
            layoutIcon.OptionsBehavior.Editable = False
            layoutIcon.Columns(1).OptionsColumn.AllowSort = DevExpress.Utils.DefaultBoolean.False
            layoutIcon.Columns(1).OptionsFilter.AllowFilter = True
            layoutIcon.Columns(1).OptionsFilter.AllowAutoFilter = True
            layoutIcon.Columns(1).OptionsColumn.AllowFocus = True
            layoutIcon.Columns(1).ColumnEdit = RepoPict
            layoutIcon.Columns(1).LayoutViewField.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
            layoutIcon.OptionsFilter.AllowFilterEditor = False
            layoutIcon.Columns(0).Visible = False
            layoutIcon.Columns(2).Visible = False
            ' Cards and the image field are both fixed near 20x20 so that many 16x16 icons fit per
            ' row in multi-row mode.
            layoutIcon.CardMinSize = New Size(20, 20)
            layoutIcon.OptionsView.PartialCardWrapThreshold = layoutIcon.CardMinSize.Width
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub layoutIcon_CustomDrawCardFieldValue(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles layoutIcon.CustomDrawCardFieldValue
        Try
            ' Selection is drawn by hand as a blue frame 2 pixels outside the field; bounds of
            ' 20x20 at (10,10) give a 24x24 rectangle at (8,8).
            If layoutIcon.IsRowSelected(e.RowHandle) = True Then
                e.Graphics.DrawRectangle(New Pen(Color.Blue), New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub cmdIconRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIconRemove.Click
        Dim arrSelectedRows() As Integer = layoutIcon.GetSelectedRows
        Try
            ' Walks the selection from last to first so removing a row does not shift the
            ' positions of rows still to visit.
            For i As Integer = layoutIcon.GetSelectedRows.Count - 1 To 0 Step -1
                ' Icons 1 and 2 are the fallbacks used by intCabinetFolder, so the loop stops at
                ' the first one met; rows already handled stay deleted.
                If dsIcon.Tables(0).Rows(arrSelectedRows(i))("ICONID") = 2 OrElse dsIcon.Tables(0).Rows(arrSelectedRows(i))("ICONID") = 1 Then
                    XtraMessageBox.Show(Me, Message("Icon1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Else
                    Dim strCount = objDB.cmdExecuteScalar("select folderid from folderstructure where iconid=" & CLng(dsIcon.Tables(0).Rows(arrSelectedRows(i))("ICONID")), False)
                    ' A scalar result of "-1" is treated as no folder using this icon, so only the
                    ' icon row is deleted.
                    If strCount = "-1" Then
                        objDB.cmdExecuteNonQuery("delete from iconmaster where iconid=" & CLng(dsIcon.Tables(0).Rows(arrSelectedRows(i))("ICONID")), Nothing, Nothing, Nothing, Nothing)
                        dsIcon.Tables(0).Rows.RemoveAt(arrSelectedRows(i))
                    Else
                        objDB.cmdExecuteNonQuery("delete from iconmaster where iconid=" & CLng(dsIcon.Tables(0).Rows(arrSelectedRows(i))("ICONID")), Nothing, Nothing, Nothing, Nothing)
                        ' Folders that used the icon are pointed at the fallback, for example icon
                        ' 2 when the form shows 'D' icons.
                        objDB.cmdExecuteNonQuery("Update folderstructure set iconid=" & intCabinetFolder & " where iconid=" & CLng(dsIcon.Tables(0).Rows(arrSelectedRows(i))("ICONID")), Nothing, Nothing, Nothing, Nothing)
                        dsIcon.Tables(0).Rows.RemoveAt(arrSelectedRows(i))
                    End If
                End If
            Next
            ' Commits the in-memory removals so the dataset no longer tracks them as pending
            ' changes.
            dsIcon.AcceptChanges()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closing needs no save step because add and remove already wrote to the database.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub
    Private Sub gdIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gdIcon.Click

    End Sub
End Class
End Namespace
