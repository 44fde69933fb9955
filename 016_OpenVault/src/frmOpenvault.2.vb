Imports System.IO
Imports System.Security.Cryptography
Imports DevExpress.XtraEditors
Imports GalbeRio
Imports System.Text.RegularExpressions

Partial Public Class frmOpenvault
    Inherits DevExpress.XtraEditors.XtraForm

    ' -Done to disable create relation while create new file and index filed will not show.

    ''' <summary>
    ''' Reverses a passphrase-based Rijndael CBC encryption. The key comes from passPhrase and
    ''' saltValue through PasswordDeriveBytes, using hashAlgorithm and passwordIterations. Salt and
    ''' IV are read as ASCII, cipherText as Base64, and the result as UTF-8. Any failure is logged
    ''' and the function then returns Nothing, so callers must handle Nothing.
    ''' </summary>
    Function Decrypt(ByVal cipherText As String, _
                    ByVal passPhrase As String, _
                    ByVal saltValue As String, _
                    ByVal hashAlgorithm As String, _
                    ByVal passwordIterations As Integer, _
                    ByVal initVector As String, _
                    ByVal keySize As Integer) As String

        Try
            ' Convert strings into bytes.
            Dim initVectorBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(initVector)
            ' The IV must give exactly one block (16 ASCII bytes at the default 128-bit block
            ' size), or CreateDecryptor throws.
            Dim saltValueBytes As Byte() = System.Text.Encoding.ASCII.GetBytes(saltValue)

            ' Convert our ciphertext into bytes.
            Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

            ' First, we must create a password, from which the key will be 
            ' derived. This password will be generated from the specified 
            ' passphrase and salt value. The password will be created using
            ' the specified hash algorithm. Password creation can be done in
            ' several iterations.
            Dim password As PasswordDeriveBytes = _
            New PasswordDeriveBytes(passPhrase, _
                                    saltValueBytes, _
                                    hashAlgorithm, _
                                    passwordIterations)

            ' Use the password to generate pseudo-random bytes for the encryption
            ' key. Specify the size of the key in bytes (instead of bits).
            Dim keyBytes As Byte() = password.GetBytes(keySize / 8)

            ' Create uninitialized Rijndael encryption object.
            Dim symmetricKey As RijndaelManaged = New RijndaelManaged()

            ' It is reasonable to set encryption mode to Cipher Block Chaining
            ' (CBC). Use default options for other symmetric key parameters.
            symmetricKey.Mode = CipherMode.CBC

            ' Generate decryptor from the existing key bytes and initialization 
            ' vector. Key size will be defined based on the number of the key 
            ' bytes.
            Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            ' Define memory stream which will be used to hold encrypted data.
            Dim memoryStream As MemoryStream = New MemoryStream(cipherTextBytes)

            ' Define cryptographic stream which will be used to read decrypted data.
            Dim cryptoStream As CryptoStream = New CryptoStream(memoryStream, _
                                                                decryptor, _
                                                                CryptoStreamMode.Read)

            ' Since at this point we don't know what the size of decrypted data
            ' will be, allocate the buffer long enough to hold ciphertext;
            ' plaintext is never longer than ciphertext.
            Dim plainTextBytes As Byte() = New Byte(cipherTextBytes.Length) {}

            ' Start decrypting.
            Dim decryptedByteCount As Integer = cryptoStream.Read(plainTextBytes, _
                                                                  0, _
                                                                  plainTextBytes.Length)

            ' Close both streams.
            memoryStream.Close()
            cryptoStream.Close()

            ' Convert decrypted data into a string. 
            ' Let us assume that the original plaintext string was UTF8-encoded.
            Dim plainText As String = System.Text.Encoding.UTF8.GetString(plainTextBytes, _
                                                                          0, _
                                                                          decryptedByteCount)
            ' Return decrypted string.
            Return plainText
        Catch ex As Exception
            ' Reaching here ends the function with no Return, so the caller gets Nothing rather
            ' than a partial string.
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Step order matters here. IconArrayMain must exist before Filling_ImageCombo, the drawer list
    ''' and root node must exist before the mode switch, and the mode switch must run before the
    ''' default location and last folder are applied. Any exception, including a missing registry
    ''' key, skips every step after it.
    ''' </summary>
    Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'to enable disable translator button in menu access control in options
            If CStr(objDB.cmdExecuteScalar("select userid from usergroup where userid='" & Replace(strUserId, "'", "''") & "' and groupid='GR0001'", False)) <> "-1" Then
                blnIsAdmin = True
            End If
            'definign skin
            SkinSettings(Me, Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro", False).GetValue("Skin"))
            createRegistry()
            Me.btnCreateLink.Enabled = False
            LoadApplicationIcon(Me)
            Me.btnList.Enabled = False
            Me.btnDetails.Enabled = True
            ' Filling_ImageCombo appends to this list, so it must be created first.
            IconArrayMain = New ArrayList
            Filling_ImageCombo()
            imgcmbDir.Properties.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("Melranex", "Melranex", 2)})
            Me.imgcmbDir.SelectedIndex = 1
            Me.txtPath.Properties.ReadOnly = True
            FillDefaultFilterType() 'Fill file extension e.g. *.Pdf in combobox
            GetShortcut()
            Me.trvDir.Visible = False
            Me.trvDir.Columns(0).Width = 200
            lvdrfl.View = View.List
            FillDrawer() 'Fill content list from in docs vault
            FillDocsvauttOnTree() 'Fill Melranex node in treelist
            ' FillDocsvauttOnTree has just focused the root node, so node1 holds the root.
            node1 = trvDir.FocusedNode
            ' Select has no effect on a hidden control, so the tree is shown just long enough to
            ' take the selection and then hidden again.
            Me.trvDir.Visible = True
            Me.trvDir.Select()
            Me.trvDir.Visible = False
            Me.lkupFileType.Enabled = True

            ' Each mode sets selection, button text and the file type filter. Any other value
            ' keeps the designer defaults.
            Select Case strOpenFor
                Case "SCAN"
                    'scan file from scanner so one file can be add in one time
                    Me.lvdrfl.MultiSelect = False
                    blnIsNewFile = False 'set file name depends on main form
                    Me.btnOk.Text = "&Open"
                    ' EnableDisableTextbox clears lkupFileType.EditValue, so the "*.*" assignment
                    ' must come after this call.
                    EnableDisableTextbox(False)
                    Me.lkupFileType.EditValue = "*.*"
                    StrFilterExt = "*.*"
                Case "SEARCH"
                    'search file and view file content
                    Me.lvdrfl.MultiSelect = False
                    blnIsNewFile = False 'set file name depends on main form
                    Me.btnOk.Text = "&Open"
                    EnableDisableTextbox(False)
                    Me.lkupFileType.EditValue = "*.*"
                    StrFilterExt = "*.*"
                Case "RELATION" 'create relation file
                    Me.lvdrfl.MultiSelect = True 'mulitple file can be link in once, mulitple choise
                    Me.btnOk.Text = "&Create"
                    Me.txtPath.Properties.ReadOnly = True
                    Me.txtFileName.Visible = False
                    Me.lkupFileType.EditValue = "*.*"
                    StrFilterExt = "*.*"
                Case "TASK"
                    Me.lvdrfl.MultiSelect = True
                    Me.btnOk.Text = "&Add"
                    Me.txtPath.Properties.ReadOnly = True
                    Me.txtFileName.Visible = False
                    Me.btnNew.Enabled = False
                    Me.lkupFileType.Enabled = False
                    Me.lblType.Enabled = False
                    Me.lkupFileType.EditValue = "*.*"
                    StrFilterExt = "*.*"
                Case "ADDINS_O"
                    'this screen is open by add ins open command
                    'after select file it call open command and passing variable to add ins.
                    Me.lvdrfl.MultiSelect = False
                    Me.btnOk.Text = "&Save"
                    Me.txtPath.Properties.ReadOnly = True
                    If blnMultiple = True Then
                        Me.txtFileName.Properties.ReadOnly = True
                    End If
                    ' The file name box takes the place and size of the hidden path box.
                    Me.txtFileName.Location = Me.txtPath.Location
                    Me.txtFileName.Size = Me.txtPath.Size
                    Me.txtFileName.Visible = True
                    Me.txtPath.Visible = False
                    ' Text and Tag read strFileName before it is cut down to its stem. For
                    ' example, "Report.docx" gives Text "Report", Tag ".docx" and strFileName
                    ' "Report".
                    Me.txtFileName.Text = IO.Path.GetFileNameWithoutExtension(strFileName)
                    Me.txtFileName.Tag = IO.Path.GetExtension(strFileName)
                    strFileName = IO.Path.GetFileNameWithoutExtension(strFileName)
                    Me.lkupFileType.EditValue = "*.*"
                    Me.lkupFileType.Enabled = False
                    Me.btnNew.Visible = True
                Case "ADDINS"
                    'this screen is open by add ins save command
                    'passed variables are used by add ins to save file in document management database.
                    Me.lvdrfl.MultiSelect = False
                    Me.btnOk.Text = "&Save"
                    Me.txtPath.Properties.ReadOnly = True
                    If blnMultiple = True Then
                        Me.txtFileName.Properties.ReadOnly = True
                    End If
                    Me.txtFileName.Location = Me.txtPath.Location
                    Me.txtFileName.Size = Me.txtPath.Size
                    Me.txtFileName.Visible = True
                    Me.txtPath.Visible = False
                    Me.txtFileName.Text = IO.Path.GetFileNameWithoutExtension(strFileName)
                    Me.txtFileName.Tag = IO.Path.GetExtension(strFileName)
                    strFileName = IO.Path.GetFileNameWithoutExtension(strFileName)
                    Me.lkupFileType.EditValue = "*.*"
                    Me.lkupFileType.Enabled = False
                    lblType.Enabled = False
                    Me.btnNew.Visible = True
                Case "ADDINSVIEW"
                    'open command to open file, call by all command screen in drop down named view
                    Me.lvdrfl.MultiSelect = False
                    Me.btnOk.Text = "&Open"
                    Me.txtPath.Properties.ReadOnly = True
                    Me.lkupFileType.EditValue = "*.*"
                    Me.txtFileName.Visible = False
                Case "APPEND_PDF_VISAGE"
                    'open command to open file and convert in PDF format 
                    'and call by append functionality at visage.
                    Me.lvdrfl.MultiSelect = False
                    Me.btnOk.Text = "&Open"
                    Me.txtPath.Properties.ReadOnly = True
                    Me.txtFileName.Visible = False
                    Me.lkupFileType.EditValue = "*.pdf"
                    ' The case differs from the lookup value, but FilterExtension lowercases both
                    ' sides.
                    StrFilterExt = "*.Pdf"
                    Me.txtFileName.Text = strFileName
            End Select

            'to set default location as per the call from outside
            If DefaultLocation <> "DV" Then 'call from add ins open command or add ins save command
                If FillDefaultData(DefaultLocation) Then
                    trvdir_Click(sender, e) 'this function will fill path and content of selected folder
                Else
                    strnamepath = "Melranex"
                    Me.txtPath.Text = "Melranex"
                    Me.btnUp.Enabled = False 'user can not go up from Root
                End If
            Else 'call from melranex
                strnamepath = "Melranex"
                Me.txtPath.Text = "Melranex"
                Me.btnUp.Enabled = False 'user can not go up from Root
            End If
            'to open same last folder when open vault form is called from melranex
            If Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault") Is Nothing = False Then
                Dim strdefaultvaultName As String
                strdefaultvaultName = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Melranex\DVPro").GetValue("OpenVault").ToString
                ' Values shorter than 9 characters are ignored and the dialog stays on the
                ' location set above.
                If Len(strdefaultvaultName) >= 9 Then
                    If strdefaultvaultName = "MelraNex" Then
                        Exit Sub 'to use same vault name path
                    Else
                        'to use last opened path
                        Dim strlastOpenedPath As String
                        strlastOpenedPath = GetPathFromRegistry(strdefaultvaultName)
                        If strlastOpenedPath <> "Melranex" Then
                            ' The remembered folder is restored only for in-application calls.
                            ' Add-in calls keep the location they passed in, but Up is still
                            ' enabled.
                            If DefaultLocation = "DV" Then 'condition is check here
                                'for add ins open command or add ins save command after selecting file location should be add ins folder not last SEID. 
                                '' call from all command form should remember the last opened folder and SEID.
                                setPath(strlastOpenedPath)
                            End If
                            Me.btnUp.Enabled = True
                        Else
                            Exit Sub 'to default path Melranex
                        End If
                    End If
                End If
            Else
                Exit Sub 'for current vault path after remove from registry, expect Docs vault path.
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' True makes the path editable and shows the name and type controls. Either way the file type
    ''' value is cleared.
    ''' </summary>
    Sub EnableDisableTextbox(ByVal blnStatus As Boolean)
        Try
            Me.txtPath.Properties.ReadOnly = Not (blnStatus)
            Me.txtFileName.Visible = blnStatus
            Me.lkupFileType.Enabled = blnStatus
            Me.lkupFileType.EditValue = ""
            Me.lblType.Enabled = blnStatus

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds IconArrayMain in parallel with imgMainList, so that IndexOf("AUM" &amp; iconid)
    ''' returns the image index. Built-in images come first as an integer 0 followed by ""
    ''' placeholders. For example, with 3 built-in images the list is [0, "", ""], and an icon with
    ''' id 7 then lands at index 3 as "AUM7".
    ''' </summary>
    Public Sub Filling_ImageCombo()
        Try
            trvDir.StateImageList = imgMainList
            ' Taken before the stored icons are added, so it is the first index a stored icon can
            ' get.
            Dim lastIndexDrawer As Integer = imgMainList.Images.Count

            iconCombo.SmallImages = imgMainList
            Me.NavBarControl1.LargeImages = imgMainList
            Me.lvdrfl.SmallImageList = imgMainList
            Me.lvdrfl.LargeImageList = imgMainList
            Me.imgcmbDir.Properties.SmallImages = imgMainList
            Me.imgcmbDir.Properties.LargeImages = imgMainList
            iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", 0, 0)})
            IconArrayMain.Add(0)
            ' The Int16 counter overflows once there are more than 32768 built-in images. When
            ' imgMainList is empty the loop does not run.
            For conu As Int16 = 0 To imgMainList.Images.Count - 2
                iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", conu + 1, conu + 1)})
                IconArrayMain.Add("")

            Next
            Dim dstIcon As DataSet
            arrParam = New ArrayList
            arrValue = New ArrayList
            arrParam.Clear()
            arrValue.Clear()
            dstIcon = New DataSet
            dstIcon = objDB.storeProcedureDataset("iconlist", arrParam, arrValue)
            For con As Int16 = 0 To dstIcon.Tables(0).Rows.Count - 1
                If IsDBNull(dstIcon.Tables(0).Rows(con)("icon")) = False Then
                    ' A bad icon blob is logged and skipped, and the remaining rows are still
                    ' loaded.
                    Try
                        Dim bytes As Byte() = dstIcon.Tables(0).Rows(con)("icon")
                        Dim ms As MemoryStream = New MemoryStream(bytes)
                        imgMainList.Images.Add(System.Drawing.Image.FromStream(ms))
                        iconCombo.Items.AddRange(New DevExpress.XtraEditors.Controls.ImageComboBoxItem() {New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", imgMainList.Images.Count - 1, imgMainList.Images.Count - 1)})
                        IconArrayMain.Add("AUM" & dstIcon.Tables(0).Rows(con)("iconid"))
                    Catch ex As Exception
                        WriteLog(ex.ToString)
                        If show_error Then
                            MessageBox.Show(ex.ToString)
                        End If
                    End Try
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub FillDocsvauttOnTree()
        Dim nodRoot As DevExpress.XtraTreeList.Nodes.TreeListNode
        Try
            ' Image index 2 is the same image used for the root entry in imgcmbDir. The root's id
            ' is "0", kept both in Tag and in column 1.
            nodRoot = trvDir.AppendNode(New Object() {"Melranex"}, -1, -1, -1, 2)
            nodRoot.Tag = "0"
            nodRoot(1) = "0"
            nodRoot(2) = "Melranex"
            trvDir.SetFocusedNode(nodRoot)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub
    'To filter file by file extension
    Private Function FilterExtension(ByVal fname As String) As Boolean
        ' The result stays False if anything below throws.
        FilterExtension = False
        Try
            Dim strExtension As String
            strExtension = IO.Path.GetExtension(fname)
            ' A filter ending in ".*" turns the extension into "*", which "*.*" contains, so every
            ' file passes.
            If StrFilterExt.Substring(StrFilterExt.LastIndexOf(".") + 1).ToLower = "*" Then
                strExtension = "*"
            End If
            ' A case-insensitive test for the whole extension after a "*". For example, filter
            ' "*.Pdf" and file "a.PDF" give True, "a.pd" gives False. A name with no extension
            ' yields "", which matches any "*", so such names pass every filter.
            If strExtension = "*" OrElse Regex.IsMatch(StrFilterExt.ToLower, "\*" & Regex.Escape(strExtension.ToLower) & "(?![a-z0-9_])") Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Function
    'To fill Content of selected folder
    Private Sub FillDrawer()
        Try
            Dim dstdrw As DataSet
            Dim con As Integer
            ' Clear removes the columns as well as the items, which is why the columns are added
            ' again below.
            lvdrfl.Clear()
            arrParam = New ArrayList
            arrParam.Add("INTID")
            arrParam.Add("FLID")
            arrParam.Add("UID")

            arrValue = New ArrayList
            arrValue.Add(1)
            arrValue.Add(0)
            arrValue.Add(strUserId)

            dstdrw = objDB.storeProcedureDataset("SELECTDRFL", arrParam, arrValue)
            arrValue = Nothing
            arrParam = Nothing

            ' Only rows the user has the LIST right on are shown.
            For con = 0 To dstdrw.Tables(0).Rows.Count - 1
                If FileFolderRight(dstdrw.Tables(0).Rows(con)("FOLDERID").ToString, modOpenvault.RIGHT.LIST, Nothing) Then
                    Dim ltvstr As New ListViewItem(dstdrw.Tables(0).Rows(con)("DFNAME").ToString)
                    ' IndexOf returns -1 for an icon id that was never loaded, and the item is
                    ' then shown without an image.
                    ltvstr.ImageIndex = IconArrayMain.IndexOf("AUM" & dstdrw.Tables(0).Rows(con)("Iconid"))
                    ' The Tag prefix tells items apart: "FL" for a file and "FD" for a folder. The
                    ' click, double-click and key handlers rely on this.
                    ltvstr.Tag = dstdrw.Tables(0).Rows(con)("FOLDERID").ToString 'CSS-XXXXXXXX-580
                    ltvstr.SubItems.Add(dstdrw.Tables(0).Rows(con)("DFDESC").ToString)
                    ltvstr.SubItems.Add("")
                    ltvstr.SubItems.Add(dstdrw.Tables(0).Rows(con)("CRDATE").ToString)
                    ' SEID and OWNERID are stored as sub-items beyond the four columns, so they
                    ' are kept but not displayed.
                    ltvstr.SubItems.Add(dstdrw.Tables(0).Rows(con)("SEID").ToString)
                    ltvstr.SubItems.Add(dstdrw.Tables(0).Rows(con)("OWNERID").ToString)
                    Me.lvdrfl.Items.Add(ltvstr)
                End If
            Next
            dstdrw.Dispose()
            objDB.fbCmd.Dispose()

            Me.lvdrfl.Columns.Clear()
            AddDetailsHeaders()

            ' Both the text with the access-key ampersand and the text without it are accepted.
            If Me.btnOk.Text = "&Create" Or Me.btnOk.Text = "Create" Then 'create button
                Me.btnOk.Enabled = True
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The tree acts as a drop-down, so clicking anywhere else hides it.
    ''' </summary>
    Private Sub frmOpenVault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Try
            Me.trvDir.Visible = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lvdrfl_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvdrfl.Click
        Me.trvDir.Visible = False
        Try
            If Me.lvdrfl.Items.Count = 0 Then
                Me.btnCreateLink.Enabled = False
            End If
            If Me.lvdrfl.SelectedItems.Count = 1 Then
                ' strFileIdSelected changes only when exactly one file is selected. Otherwise it
                ' keeps its previous value.
                If Me.lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FL") = True Then
                    strFileIdSelected = Me.lvdrfl.SelectedItems(0).Tag.ToString
                End If
            End If
            If Me.lvdrfl.SelectedItems.Count > 0 Then
                ' Links can be created only from a folder. A file selection disables the button.
                If Me.lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FD") = True Then
                    Me.btnCreateLink.Enabled = True
                ElseIf Me.lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FL") = True Then
                    Me.btnCreateLink.Enabled = False
                End If
                Dim strId As String
                strId = Me.lvdrfl.SelectedItems(0).Tag
                Dim strSelectedOptionText As String
                strSelectedOptionText = Me.lvdrfl.SelectedItems(0).Text
                Me.txtPath.Text = strnamepath & "\" & Me.lvdrfl.SelectedItems(0).Text 'path shows at path control on clicking on file in content 
            End If
            If Me.lvdrfl.SelectedItems.Count > 0 Then
                If Me.lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FL") = True Then
                    ' In ADDINS_O with blnMultiple set, the name box keeps the name it was opened
                    ' with.
                    If strOpenFor = "ADDINS_O" = False OrElse (strOpenFor = "ADDINS_O" AndAlso blnMultiple = False) Then
                        Me.txtFileName.Text = IO.Path.GetFileNameWithoutExtension(Me.lvdrfl.SelectedItems(0).Text)
                    End If


                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lvdrfl_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvdrfl.DoubleClick
        Try
            ' With nothing selected, SelectedItems(0) throws and the handler only logs the error.
            If Me.lvdrfl.SelectedItems(0).Selected = True Then
                Dim strFid As String = "" 'under implementation of delete file in checked out checked In concept. 'ITS-XXXXX-433
                If strFid.Length <> 0 AndAlso strFid.ToString <> "-1" Then
                    If FileFolderRight(strFid, modOpenvault.RIGHT.LIST, Nothing) = False Then
                        XtraMessageBox.Show(Me, Message("A10"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        blnPath = False
                        Exit Sub
                    End If
                Else
                    ' Without the LIST right the user is warned and blnPath is cleared before
                    ' leaving, so the folder is not entered.
                    If FileFolderRight(Me.lvdrfl.SelectedItems(0).Tag, modOpenvault.RIGHT.LIST, Nothing) = False Then
                        XtraMessageBox.Show(Me, Message("A10"), strDVTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        blnPath = False
                        Exit Sub
                    End If
                End If
            End If
            Me.btnCreateLink.Enabled = False
            OnEnterDrawerFolder() 'this function do call from drawer select in content on that time, call it from double click event also 

            ' Brings the tree's focus back in line with the folder that was just entered.
            If (myNode Is Nothing) = False Then
                If myNode.Focused = False Then
                    trvDir.FocusedNode = myNode
                    trvDir.Focus()
                End If
            End If
            If Me.lvdrfl.Items.Count = 0 Then
                Me.btnCreateLink.Enabled = False
            End If
            If Me.btnOk.Text = "&Create" Or Me.btnOk.Text = "Create" Or Me.btnOk.Text = "Open" Or Me.btnOk.Text = "&Open" Then 'create button
                Me.btnOk.Enabled = True
            End If
            ' In ADDINS mode OK is enabled after any double-click, whatever the button text.
            If strOpenFor = "ADDINS" = True Then
                Me.btnOk.Enabled = True
            End If
            If strOpenFor = "TASK" = True Then
                Me.btnNew.Enabled = False
            End If
            blnDoubleClick = True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

    Private Sub lvdrfl_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvdrfl.Enter
        Me.trvDir.Visible = False

    End Sub

    Private Sub lvdrfl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lvdrfl.KeyDown
        'to select all item from content screen 
        Dim intII As Int16
        Try
            ' Enter on a file acts as OK. On a folder it opens the folder.
            If e.KeyCode = Keys.Enter AndAlso Me.lvdrfl.SelectedItems.Count > 0 Then
                If Me.lvdrfl.SelectedItems(0).Tag.ToString.StartsWith("FL") Then
                    btnOk_Click(sender, e)
                Else
                    OnEnterDrawerFolder()
                End If

            End If
            ' The comparison binds before And, so this tests Ctrl together with A. The Int16
            ' counter overflows beyond 32767 items.
            If e.Control And e.KeyCode = Keys.A Then
                For intII = 0 To Me.lvdrfl.Items.Count - 1
                    Me.lvdrfl.Items(intII).Selected = True
                Next
            End If
            ' Backspace goes up one level, but only when Up is enabled, which it is not at the
            ' root.
            If e.KeyCode = Keys.Back Then
                If Me.btnUp.Enabled = True Then
                    Me.btnUp.PerformClick()
                End If
            End If


        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MessageBox.Show(ex.ToString)
            End If
        End Try
    End Sub

End Class
