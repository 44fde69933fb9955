' Loads folder and drawer nodes into the batch location tree from the SELECTDRFL stored procedure,
' showing only entries the current user may list. Both methods send the same three parameter
' names, merge the returned security table into the shared dsSecurityRight cache before building
' nodes, then append one child per permitted row under the given parent node. Each node keeps its
' path, notes, security ID, owner and icon ID in its columns, so later expansions and rights
' checks can read them back from the node.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports GalbeRio.ModMain

Namespace ZenvaVan
Partial Public Class frmgdpict_scanner
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Fill Folder for Batch"
    ''' <summary>
    ''' Expands a folder or drawer node; it needs READ right on the parent node, otherwise it shows
    ''' message A49 and adds nothing.
    ''' </summary>
    Private Sub FillFolder_Batch(ByVal parNode As TreeListNode)
        Dim dsFL As DataSet, rSEC() As DataRow
        Dim objPL1 As ArrayList, objPL2, lstSEID As ArrayList
        lstSEID = New ArrayList
        Try
            If FileFolderRight(parNode.Item("SEID"), parNode.Item("OWNERID"), RIGHT.READ, Nothing, Nothing) = True Then
                objPL1 = New ArrayList
                objPL1.Add("INTID")
                objPL1.Add("FLID")
                objPL1.Add("UID")
                objPL2 = New ArrayList
                objPL2.Add(2)
                ' A tag starting with DR marks a drawer node, whose Path column is sent as the
                ' folder ID; other nodes send their tag instead.
                If Mid(parNode.Tag.ToString(), 1, 2) = "DR" Then
                    objPL2.Add(parNode.Item("Path"))   'FAOL324
                Else
                    objPL2.Add(parNode.Tag)
                End If
                objPL2.Add(strUserId)
                dsFL = objDB.storeProcedureDataset("SELECTDRFL", objPL1, objPL2, Nothing, Nothing, Nothing, Nothing)
                Dim dt As New DataTable
                dt = dsFL.Tables(1)
                dt.TableName = "Security"
                Dim dtSec As DataTable
                dtSec = dsFL.Tables("Security")
                If dsSecurityRight Is Nothing Then
                    dsSecurityRight = New DataSet
                    dsSecurityRight.Merge(dtSec)
                End If
                ' Cached rows for the same security ID and user are deleted and accepted before
                ' the merge, so rows from this call take their place instead of sitting beside
                ' them.
                For s As Int32 = 0 To dtSec.Rows.Count - 1
                    rSEC = dsSecurityRight.Tables(0).Select("SecurityID='" & dtSec.Rows(s).Item("SecurityID") & " ' and Userid='" & dtSec.Rows(s).Item("Userid") & "'")
                    If rSEC.Length > 0 Then rSEC(0).Delete()
                Next
                dsSecurityRight.Tables(0).AcceptChanges()
                dsSecurityRight.Merge(dtSec)

                ' Unbound load mode wraps all appends; the Finally ends it even when a row throws,
                ' so the tree is not left in load mode.
                trvBatLocation.BeginUnboundLoad()
                Try
                For I As Integer = 0 To dsFL.Tables(0).Rows.Count - 1
                    ' lstSEID remembers security IDs that passed the LIST check, so repeated IDs
                    ' skip it; rows with SEIDs 5, 5, 7 run the check for the first 5 and for 7
                    ' only. IDs that fail are not stored and are checked again on each row.
                    If lstSEID.Contains(dsFL.Tables(0).Rows(I).Item("SEID")) = False Then
                        rSEC = dtSec.Select("securityid='" & dsFL.Tables(0).Rows(I).Item("SEID") & "'") 'FAOL284
                        If FileFolderRight(dsFL.Tables(0).Rows(I).Item("SEID"), dsFL.Tables(0).Rows(I).Item("OWNERID"), RIGHT.LIST, Nothing, rSEC) = False Then   'FAOL284
                            Continue For
                        End If
                        lstSEID.Add(dsFL.Tables(0).Rows(I).Item("SEID"))
                    End If
                    ' The checkout state selects the icon variant: 0 when CKOUT is null, 1 when
                    ' the current user holds the checkout, 2 when another user holds it.
                    Dim Ckoutstate As Int16
                    'Not check out-default status
                    If dsFL.Tables(0).Rows(I).Item("CKOUT") Is DBNull.Value Then
                        Ckoutstate = 0
                    Else
                        'If User checkout,image changed to a different image
                        If strUserId = dsFL.Tables(0).Rows(I).Item("CKOUT") Then
                            Ckoutstate = 1
                            'Checkout by another User
                        Else
                            Ckoutstate = 2
                        End If
                    End If
                    Dim igicon As Int16
                    igicon = GetIconIDX("AUM" & dsFL.Tables(0).Rows(I).Item("ICONID"), Ckoutstate, False)
                    Dim tnode As TreeListNode
                    tnode = trvBatLocation.AppendNode(New Object() {dsFL.Tables(0).Rows(I).Item("DFNAME")}, parNode.Id, -1, -1, igicon)
                    tnode.Tag = dsFL.Tables(0).Rows(I).Item("FOLDERID")
                    tnode.HasChildren = dsFL.Tables(0).Rows(I).Item("HASCHILD")
                    ' Path extends the parent's path by this folder ID, so a parent Path of A\B
                    ' and a FOLDERID of 9 give A\B\9.
                    tnode.Item("Path") = parNode.Item("Path") & "\" & dsFL.Tables(0).Rows(I).Item("FOLDERID")  'FAOL324
                    tnode.Item("Notes") = dsFL.Tables(0).Rows(I).Item("NOTES")
                    tnode.Item("SEID") = dsFL.Tables(0).Rows(I).Item("SEID")
                    tnode.Item("OWNERID") = dsFL.Tables(0).Rows(I).Item("OWNERID")
                    tnode.Item("ICONID") = dsFL.Tables(0).Rows(I).Item("ICONID")
                Next
                Finally
                    trvBatLocation.EndUnboundLoad()
                End Try
            Else
                XtraMessageBox.Show(MainModule.Message("A49"), strDVTitleClient, MessageBoxButtons.OK, MessageBoxIcon.Exclamation) 'AAKS-735
            End If
        Catch ex As Exception
            ' Errors are logged and shown in a box only when show_error is set; nodes appended
            ' before the error stay in the tree.
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            objPL1 = Nothing
            objPL2 = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills the top level of drawers under parNode, sending 1 and 0 as the first two values and
    ''' naming the result table FolderST; unlike FillFolder_Batch it makes no READ check on the
    ''' parent.
    ''' </summary>
    Private Sub Filldrawer_Batch(ByVal parNode As TreeListNode)
        Dim dsFL As Object = New DataSet, objPL1, objPL2, lstSEID As ArrayList
        Dim rSec() As DataRow, tnode As TreeListNode
        lstSEID = New ArrayList
        Try
            objPL1 = New ArrayList
            objPL1.Add("INTID")
            objPL1.Add("FLID")
            objPL1.Add("UID")
            objPL2 = New ArrayList
            objPL2.Add(1)
            objPL2.Add(0)
            objPL2.Add(strUserId)
            dsFL = objDB.storeProcedureDataset("SELECTDRFL", objPL1, objPL2, "FolderST", Nothing, Nothing, Nothing)
            Dim dt As New DataTable
            dt = dsFL.Tables(1)
            dt.TableName = "Security"
            Dim dtSec As DataTable
            dtSec = dsFL.Tables("Security")
            If dsSecurityRight Is Nothing Then
                dsSecurityRight = New DataSet
                dsSecurityRight.Merge(dtSec)
            End If
            ' Same cache refresh as in FillFolder_Batch: matching security and user rows are
            ' removed and accepted before the new table is merged.
            For s As Int32 = 0 To dtSec.Rows.Count - 1
                rSec = dsSecurityRight.Tables(0).Select("SecurityID='" & dtSec.Rows(s).Item("SecurityID") & " ' and Userid='" & dtSec.Rows(s).Item("Userid") & "'")
                If rSec.Length > 0 Then rSec(0).Delete()
            Next
            dsSecurityRight.Tables(0).AcceptChanges()
            dsSecurityRight.Merge(dtSec)

            trvBatLocation.BeginUnboundLoad()
            Try
            For I As Integer = 0 To (dsFL.Tables("FolderST").rows.count - 1)
                If lstSEID.Contains(dsFL.Tables(0).Rows(I).Item("SEID")) = False Then
                    rSec = dtSec.Select("securityid='" & dsFL.Tables(0).Rows(I).Item("SEID") & "'")
                    If FileFolderRight(dsFL.Tables(0).Rows(I).Item("SEID"), dsFL.Tables(0).Rows(I).Item("OWNERID"), RIGHT.LIST, Nothing, rSec) = False Then
                        Continue For
                    End If
                    lstSEID.Add(dsFL.Tables(0).Rows(I).Item("SEID"))
                End If
                ' The icon index comes straight from IconArrayMain without any checkout state, and
                ' the tag holds DFID rather than FOLDERID.
                tnode = trvBatLocation.AppendNode(New Object() {dsFL.Tables("FolderST").rows(I).item("DFNAME")}, parNode.id, -1, -1, IconArrayMain.IndexOf("AUM" & dsFL.Tables("FolderST").rows(I).item("Iconid")))
                tnode.Tag = dsFL.Tables("FolderST").rows(I).item("DFID")
                tnode.HasChildren = dsFL.Tables("FolderST").rows(I).item("HASCHILD")
                ' A drawer's Path starts as its own Folderid, which FillFolder_Batch extends with
                ' each child folder ID.
                tnode.Item("Path") = dsFL.Tables("FolderST").rows(I).item("Folderid")
                tnode.Item("Notes") = dsFL.Tables("FolderST").rows(I).item("NOTES")
                tnode.Item("SEID") = dsFL.Tables(0).Rows(I).Item("SEID")
                tnode.Item("OWNERID") = dsFL.Tables(0).Rows(I).Item("OWNERID")
                tnode.Item("ICONID") = dsFL.Tables(0).Rows(I).Item("ICONID")
            Next
            Finally
                ' Ending the unbound load in the Finally keeps the tree usable even if appending a
                ' drawer row throws.
                trvBatLocation.EndUnboundLoad()
            End Try

        Catch ex As Exception
            WriteLog(ex.ToString())
            If show_error Then MessageBox.Show(ex.ToString())
        Finally
            objPL1 = Nothing
            objPL2 = Nothing
        End Try
    End Sub


#End Region
End Class
End Namespace
