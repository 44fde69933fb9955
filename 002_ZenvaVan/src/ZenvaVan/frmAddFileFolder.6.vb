' Builds a tree of files and folders to be imported, lets the user rename entries, and attaches
' per-path profile data such as section, description and OCR mode to them. addNode creates folder
' nodes for each segment of a relative directory and adds a source-table row for each new node
' marked F, so tree nodes and table rows share Path and Dir values. Focus changes save the profile
' of the node being left, load the profile of the node being entered, and preview the file. A
' rename starts in CellValueChanging, which captures the old name in oldVal. It finishes in
' CellValueChanged, which validates the new name, rewrites Dir values below a renamed folder and
' clears oldVal.
Imports System.IO
Imports System.Runtime.InteropServices
Imports GdPicture
Imports GdPicture.gdPictureConstant
Imports GdPicture.PDF
Imports GdPicture.PDF.gdpictureDocumentScreen
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraLayout
Imports DevExpress.Skins
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraTreeList.ViewInfo
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Global variable declaration"
#End Region

#Region "Add Node to treelist"
    ''' <summary>
    ''' Places one path in trvAdd. With strTag "direct" the item becomes a root node marked DF.
    ''' Otherwise strDir is walked segment by segment, reusing nodes found by Path and creating
    ''' missing ones, and with strTag "file" the item is then appended as an FF node under the
    ''' deepest folder. The last folder segment is marked EF for strTag "folder" and F otherwise.
    ''' intFileCount and intFolderCount count the nodes created.
    ''' </summary>
    Public Sub addNode(ByVal strName As String, ByVal strPath As String, ByVal strDir As String, ByVal strTag As String)
        Try
            Dim newNode As TreeListNode
            Dim inode As TreeListNode
            Dim pathSplit() As String

            If strTag = "direct" Then
                trvAdd.BeginUnboundLoad()
                newNode = trvAdd.AppendNode(New Object() {strName}, -1, -1, -1, GetLocalIcon(strPath))
                newNode.Tag = strDir
                newNode.HasChildren = False
                newNode("Path") = strPath
                newNode("Dir") = strDir
                newNode("FileFolder") = "DF"
                trvAdd.EndUnboundLoad()
                intFileCount += 1
                Exit Sub
            End If

            Dim FindNode As TreeListNode
            Dim strCombined As String
            ' strCombined is the part of strPath before strDir, the root that Path values are
            ' built on. Example: a folder C:\Docs\Proj\Sub with strDir \Proj\Sub gives C:\Docs. A
            ' file C:\Docs\Proj\a.pdf with strDir \Proj has its directory C:\Docs\Proj cut at
            ' \Proj, also giving C:\Docs.
            If (File.GetAttributes(strPath) And FileAttributes.Directory) = FileAttributes.Directory Then
                strCombined = strPath.Substring(0, strPath.LastIndexOf(strDir))
            Else
                strCombined = strPath.Substring(0, System.IO.Path.GetDirectoryName(strPath).LastIndexOf(strDir))
            End If
            ' strDir is expected to start with a backslash, so pathSplit(0) is empty and skipped;
            ' \Proj\Sub splits into "", "Proj", "Sub".
            pathSplit = strDir.Split(New [Char]() {"\"c})
            Dim k As Integer
            Dim strcurrent As String = ""
            For k = 0 To pathSplit.Length - 1
                If Not pathSplit(k).ToString.Trim() = "" Then
                    ' For the first non-empty segment strcurrent is still empty, so the parent
                    ' path is strCombined and newNode is not read yet. Later segments build on the
                    ' Path of the node reached in the previous step.
                    Dim strParentPath As String = If(strcurrent = "", strCombined, CStr(newNode("Path")))
                    FindNode = trvAdd.FindNodeByFieldValue("Path", strParentPath & "\" & pathSplit(k))
                    If FindNode Is Nothing Then
                        trvAdd.BeginUnboundLoad()
                        ' Segment index 1 is the first real folder, so it goes at the root; deeper
                        ' segments are appended under newNode.
                        If k = 1 Then
                            inode = trvAdd.AppendNode(New Object() {pathSplit(k)}, -1, -1, -1, 0)
                        Else
                            inode = trvAdd.AppendNode(New Object() {pathSplit(k)}, newNode.Id, -1, -1, 0)
                        End If
                        If k = pathSplit.Length - 1 Then
                            inode.HasChildren = False

                            If strTag = "folder" Then
                                inode("FileFolder") = "EF"
                            Else
                                inode("FileFolder") = "F"
                            End If
                        Else
                            inode.HasChildren = True
                            inode("FileFolder") = "F"
                        End If

                        ' strcurrent accumulates the relative directory, for example \Proj and
                        ' then \Proj\Sub, and becomes the node's Tag and Dir.
                        strcurrent = strcurrent & "\" & pathSplit(k).ToString()
                        inode.Tag = strcurrent
                        inode("Path") = strParentPath & "\" & pathSplit(k)
                        inode("Dir") = strcurrent
                        trvAdd.EndUnboundLoad()
                        newNode = inode

                        ' Only nodes marked F get a row in the source table and a fresh profile
                        ' entry with no OCR import; their DirID starts equal to Dir.
                        If inode("FileFolder") = "F" Then
                            Dim dRow As DataRow
                            dRow = dsTree.Tables("source").NewRow
                            dRow("Name") = inode("Name")
                            dRow("Path") = inode("Path")
                            dRow("Dir") = inode("Dir")
                            dRow("DirID") = dRow("Dir")
                            dRow("FileFolder") = "F"
                            dsTree.Tables("source").Rows.Add(dRow)
                            PropProf.setFiledetailsprofiledata(CStr(inode("Path")), "", "", "", "", "", ProfileProperties.OCRProf.NotdoOCRImport)
                        End If
                        intFolderCount += 1
                    Else
                        ' An existing node is reused, and its Dir continues strcurrent so later
                        ' segments nest under it.
                        strcurrent = FindNode("Dir")
                        newNode = FindNode
                    End If
                End If
            Next
            ' Files hang under the deepest folder reached, and their Dir is the whole strDir
            ' without the file name.
            If strTag = "file" Then
                trvAdd.BeginUnboundLoad()
                newNode = trvAdd.AppendNode(New Object() {strName}, newNode.Id, -1, -1, GetLocalIcon(strPath))
                newNode.Tag = strDir
                newNode.HasChildren = False
                newNode("Path") = strPath
                newNode("Dir") = strDir
                newNode("FileFolder") = "FF"
                trvAdd.EndUnboundLoad()
                intFileCount += 1
            End If
        Catch ex As Exception
            ' Errors are logged, and shown in a message box only when show_error is set; every
            ' handler below follows the same pattern.
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Show back Color in ToolTips"
    Private Sub toolTipsAddTree_GetActiveObjectInfo(ByVal sender As System.Object, _
     ByVal e As DevExpress.Utils.ToolTipControllerGetActiveObjectInfoEventArgs) Handles toolTipsAddTree.GetActiveObjectInfo
        Try
            If TypeOf e.SelectedControl Is TreeList Then
                Dim tl As TreeList = e.SelectedControl
                ' The tooltip shows the node's full Path for any cell under the pointer; other hit
                ' areas leave e.Info unset.
                Dim hi As TreeListHitInfo = tl.CalcHitInfo(e.ControlMousePosition)
                If hi.HitInfoType = HitInfoType.Cell Then
                    Dim bvi As Object = New TreeListCellToolTipInfo(hi.Node, hi.Column, Nothing)
                    Dim s As String = hi.Node("Path").ToString
                    e.Info = New ToolTipControlInfo(bvi, s)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Disable editable on click focus change"
    Private Sub trvAdd_BeforeFocusNode(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.BeforeFocusNodeEventArgs) Handles trvAdd.BeforeFocusNode
        Try
            ' Editing is switched off each time focus is about to move to another node.
            trvAdd.OptionsBehavior.Editable = False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "To show profile Information and set selected node as oldvalue if there is a profile property then save to db and local collection"
    Private Sub trvAdd_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles trvAdd.FocusedNodeChanged
        Try
            If Not e.OldNode Is Nothing Then
                If Not e.OldNode("Path") Is Nothing Then
                    ' The old node's profile is saved when focus leaves it for no node at all, or
                    ' for a node with a different Path.
                    If e.Node Is Nothing OrElse (Not e.Node Is Nothing AndAlso Not e.Node("Path") Is Nothing AndAlso e.OldNode("Path") <> e.Node("Path")) Then
                        ' The PDF test is on the upper-cased end of the path, so it ignores case.
                        ' PDFs get Import when chkOCR is 1 or blnOCRFolder is set, and
                        ' NotdoOCRImport otherwise; other files get OtherThanPDF.
                        If e.OldNode("Path").ToString.ToUpper.EndsWith("PDF") Then
                            PropProf.setFiledetailsprofiledata(e.OldNode("Path").ToString, "", "", CType(lkupSection.EditValue, String), txtDesc.Text.Trim, "", IIf(chkOCR.EditValue = 1 Or blnOCRFolder, ProfileProperties.OCRProf.Import, ProfileProperties.OCRProf.NotdoOCRImport))
                        Else
                            PropProf.setFiledetailsprofiledata(e.OldNode("Path").ToString, "", "", CType(lkupSection.EditValue, String), txtDesc.Text.Trim, "", ProfileProperties.OCRProf.OtherThanPDF)
                        End If
                    End If
                End If
            End If
            If Not e.Node Is Nothing AndAlso Not e.Node("Path") Is Nothing Then
                If blnSection Then
                    ' When blnSection is set, the section lookup can be changed only on root-level
                    ' nodes.
                    If e.Node.Level = 0 Then
                        lkupSection.Enabled = True
                        lblSection.Enabled = True
                    Else
                        lkupSection.Enabled = False
                        lblSection.Enabled = False
                    End If
                End If
                PropProf.getFileDetailsprofiledata(CType(e.Node("Path"), String))
                txtDesc.Text = PropProf.Desc
                lkupSection.EditValue = PropProf.Sectionid
                ' chkOCR is reset from the extension alone, whatever OCR setting was stored: 1 and
                ' enabled for PDFs, 0 and disabled otherwise.
                chkOCR.EditValue = IIf(e.Node("Path").ToString.ToUpper.EndsWith("PDF"), 1, 0)
                If e.Node("Path").ToString.ToUpper.EndsWith("PDF") Then
                    chkOCR.Enabled = True
                Else
                    chkOCR.Enabled = False
                End If
                GDPImageFromFile(CType(e.Node("Path"), String))
                ' File nodes (FF and DF) have nothing below them, so applying to subfolders is
                ' disabled for them and enabled for folder nodes.
                If e.Node("FileFolder") = "FF" OrElse e.Node("FileFolder") = "DF" Then
                    btnApplytoSubFolders.Enabled = False
                    Exit Sub
                End If
                btnApplytoSubFolders.Enabled = True
            Else
                ' A node without a Path cannot stay focused, so focus is sent back to the previous
                ' node.
                If Not e.OldNode Is Nothing Then
                    trvAdd.SetFocusedNode(e.OldNode)
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Changes the old value to new value for multiple folder and file"
    Private Sub trvAdd_CellValueChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvAdd.CellValueChanged
        Try
            Try
                Dim strName As String = e.Node("Name").ToString
                Dim strdir As String
                ' The new name is rejected and the old one restored if it contains any of / \ : *
                ' ? < > | or a double quote, or if it starts with a dot.
                If Checkstring(strName, "/\:*?<>|""") OrElse strName.StartsWith(".") Then
                    XtraMessageBox.Show(Message("A62") + vbCrLf + "\/:*?<>| ", strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    e.Node("Name") = oldVal
                    Exit Sub
                End If
                ' Names must be unique among siblings; a clash restores the old name.
                If DuplicateName(e.Node.ParentNode, e.Node) Then
                    XtraMessageBox.Show(Message("Imp1"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    e.Node("Name") = oldVal
                    Exit Sub
                End If
                ' The old extension is kept. Renaming a.pdf to b gives b.pdf, while b.txt becomes
                ' b.txt.pdf because its extension differs.
                If Not System.IO.Path.GetExtension(strName) = System.IO.Path.GetExtension(oldVal) Then
                    e.Node("Name") = strName & System.IO.Path.GetExtension(oldVal)
                    strName = e.Node("Name")
                End If
                Select Case e.Node("FileFolder").ToString
                    Case "F"
                        Dim strpath As String = String.Empty
                        ' Rows.Find looks the row up by the table's primary key, here the node's
                        ' Path value. A rename changes Name and Dir but leaves Path as it is.
                        Dim rowFind As DataRow = dsTree.Tables("source").Rows.Find(e.Node("Path"))
                        If rowFind IsNot Nothing Then
                            Dim pathIndex As Integer
                            pathIndex = dsTree.Tables("source").Rows.IndexOf(rowFind)
                            Dim oldDir As String = e.Node("Dir").ToString
                            ' The old name is cut from the end of Dir and the new one appended:
                            ' Dir \Proj\Sub with oldVal Sub and new name New becomes \Proj\New.
                            Dim newDir As String = oldDir.Substring(0, oldDir.Length - oldVal.Length) & strName
                            rowFind("Name") = strName
                            e.Node("Dir") = newDir

                            ' Descendant nodes in the tree get the old Dir prefix swapped for the
                            ' new one before the table rows are updated.
                            RenameNode(e.Node, oldDir & "\", newDir & "\")
                            ' This walks forward from the renamed folder's row and stops at the
                            ' first row whose Dir is not the old folder Dir or below it. It assumes the
                            ' folder's descendants sit in consecutive rows right after it.
                            Do
                                Dim rowDir As String = dsTree.Tables("source").Rows(pathIndex).Item("Dir").ToString
                                If rowDir = oldDir OrElse rowDir.StartsWith(oldDir & "\") Then
                                    dsTree.Tables("source").Rows(pathIndex).Item("Dir") = newDir & rowDir.Substring(oldDir.Length)
                                    pathIndex += 1
                                Else
                                    Exit Do
                                End If
                            Loop Until pathIndex > dsTree.Tables("source").Rows.Count - 1
                        End If
                    ' For an EF node only its own row and node receive the new Dir.
                    Case "EF"
                        Dim rowFind As DataRow = dsTree.Tables("source").Rows.Find(e.Node("Path"))
                        rowFind("Name") = strName
                        strdir = rowFind("Dir").ToString.Substring(0, rowFind("Dir").ToString.Length - oldVal.Length) & strName
                        rowFind("Dir") = strdir
                        e.Node("Dir") = strdir
                    Case Else
                        ' Any other marker only updates Name in the row found by Path.
                        Dim rowFind As DataRow = dsTree.Tables("source").Rows.Find(e.Node("Path"))
                        rowFind("Name") = strName
                End Select
            Catch ex As Exception
                WriteLog(ex.ToString)
                If show_error Then
                    MsgBox(ex.ToString)
                End If
            End Try
        Finally
            ' Clearing oldVal lets CellValueChanging capture the name at the start of the next
            ' edit, including after a rejected name.
            oldVal = String.Empty
        End Try
    End Sub
#End Region

#Region "Check duplicate name"
    ''' <summary>
    ''' Compares curNode's Name with every other node at the same level, which means the roots when
    ''' parentNode is Nothing. After an exception the function returns False.
    ''' </summary>
    Public Function DuplicateName(ByVal parentNode As TreeListNode, ByVal curNode As TreeListNode) As Boolean
        Try
            Dim nodeTo As TreeListNodes
            If parentNode Is Nothing Then
                nodeTo = trvAdd.Nodes
            Else
                nodeTo = parentNode.Nodes
            End If
            For Each node As TreeListNode In nodeTo
                If Not node Is curNode AndAlso node("Name") = curNode("Name") Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region

#Region "Recursive rename othe nodes of the folder"
    ''' <summary>
    ''' Replaces only the first match: \Proj\Sub\X with \Proj\Sub\ replaced by \Proj\New\ gives
    ''' \Proj\New\X. If oldVal is absent, IndexOf returns -1 and Remove throws; the exception is
    ''' caught and the function returns Nothing.
    ''' </summary>
    Public Function ReplaceFirstOccurrence(ByVal str As String, ByRef oldVal As String, ByRef newVal As String) As String
        Try
            Dim i As Integer
            i = str.IndexOf(oldVal)
            Return str.Remove(i, oldVal.Length).Insert(i, newVal)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Works depth first: folder children marked F are renamed below first, then each direct
    ''' child's Dir is rewritten. oldVal and newVal are passed unchanged down the recursion.
    ''' </summary>
    Public Sub RenameNode(ByVal node As TreeListNode, ByRef oldVal As String, ByRef newVal As String)
        Try
            For Each child As TreeListNode In node.Nodes
                If child("FileFolder").ToString = "F" Then
                    RenameNode(child, oldVal, newVal)
                End If
                child("Dir") = ReplaceFirstOccurrence(child("Dir").ToString, oldVal, newVal)
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "recursive path"
    ''' <summary>
    ''' Follows the first child at each level until that child is marked EF or FF, and returns its
    ''' Path. For a folder whose first child is folder Sub, whose first child is a.pdf, the result
    ''' is a.pdf's Path. A node without children gives an empty string, and later siblings are never
    ''' examined.
    ''' </summary>
    Public Function TogetPath(ByVal node As TreeListNode) As String
        Dim path As String = String.Empty
        Try
            For Each child As TreeListNode In node.Nodes
                If child("FileFolder") = "EF" OrElse child("FileFolder") = "FF" Then
                    path = child("Path")
                    Exit Function
                End If
                path = TogetPath(child)
                Exit Function
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        Finally
            ' Assigning the function name in Finally makes path the result even after Exit
            ' Function or an exception.
            TogetPath = path
        End Try
    End Function
#End Region

#Region "Handle old value of cell which is changing"
    Private Sub trvAdd_CellValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.CellValueChangedEventArgs) Handles trvAdd.CellValueChanging
        Try
            ' oldVal is filled only when empty, so repeated Changing events during one edit keep
            ' the name from before the edit.
            If oldVal Is String.Empty Then
                oldVal = CType(e.Node("Name"), String)
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region

#Region "Apply the profile information to the all subfolder of the folder"
    Private Sub btnApplytoSubFolders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplytoSubFolders.Click
        Try
            ' This selects the focused Path's row and every row below it. Single quotes are
            ' doubled so the filter string stays valid for paths that contain them.
            Dim drs() As DataRow = dsTree.Tables("source").Select("Path = '" & Replace(trvAdd.FocusedNode("Path").ToString, "'", "''") & "' OR Path like '" & Replace(trvAdd.FocusedNode("Path").ToString & "\%", "'", "''") & "'")
            Dim dr As DataRow

            ' Each selected row gets strSecID and the current description, with the same OCR rule
            ' used on focus change.
            For Each dr In drs
                If dr("Path").ToString.ToUpper.EndsWith("PDF") Then
                    PropProf.setFiledetailsprofiledata(dr("Path").ToString, "", "", strSecID, txtDesc.Text.Trim, "", IIf(chkOCR.EditValue = 1 Or blnOCRFolder, ProfileProperties.OCRProf.Import, ProfileProperties.OCRProf.NotdoOCRImport))
                Else
                    PropProf.setFiledetailsprofiledata(dr("Path").ToString, "", "", strSecID, txtDesc.Text.Trim, "", ProfileProperties.OCRProf.OtherThanPDF)
                End If
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub

#End Region

#Region "Apply the profile information to the all files on trvadd"
    Public Sub btnApply_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApply.Click
        Try
            ' Works like applying to subfolders, but over every row of the source table.
            For Each dr As DataRow In dsTree.Tables("source").Rows
                If dr("Path").ToString.ToUpper.EndsWith("PDF") Then
                    PropProf.setFiledetailsprofiledata(dr("Path").ToString, "", "", strSecID, txtDesc.Text.Trim, "", IIf(chkOCR.EditValue = 1 Or blnOCRFolder, ProfileProperties.OCRProf.Import, ProfileProperties.OCRProf.NotdoOCRImport))
                Else
                    PropProf.setFiledetailsprofiledata(dr("Path").ToString, "", "", strSecID, txtDesc.Text.Trim, "", ProfileProperties.OCRProf.OtherThanPDF)
                End If
            Next

        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
#End Region


#Region "GdpictureImageFromFile"
    ''' <summary>
    ''' Shows strFileName in gdThumpnailViewer and keeps the image handle in m_main_Img; the
    ''' previous image goes through ReleaseGDPImage first. Callers here use it only for this effect
    ''' on the viewer.
    ''' </summary>
    Public Function GDPImageFromFile(ByVal strFileName As String) As Bitmap
        Try
            ReleaseGDPImage()
            ' Password prompts and the viewer's own error messages are turned off before loading.
            gdThumpnailViewer.PDFShowDialogForPassword = False
            gdThumpnailViewer.SilentMode = True
            m_main_Img = oGdPictureImaging.CreateGdPictureImageFromFile(strFileName)
            ' A zero handle means the file could not be loaded as an image.
            If m_main_Img <> 0 Then

                gdThumpnailViewer.DisplayFromGdPictureImage(m_main_Img)
                ViwerMode()
            Else
                ' A PDF is then opened in the viewer and page 1 is rendered at 200 DPI into
                ' m_main_Img; any other file clears the viewer.
                If strFileName.ToUpper.EndsWith("PDF") Then
                    gdThumpnailViewer.DisplayFromFile(strFileName)
                    m_main_Img = gdThumpnailViewer.PdfRenderPageToGdPictureImage(200, 1)
                    ViwerMode()
                Else
                    gdThumpnailViewer.Clear()
                End If
            End If
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function
#End Region

End Class

End Namespace
