' Decides which local-content menu state to apply after the user clicks the active grid view. It
' uses two inputs: the Tag and level of the explorer tree's focused node, and the Tag cell of the
' first selected grid row. ClickOnLocalGrid maps these to one of three LCMenuEnableDisable
' argument sets, with row tags "b" and "z" sharing one set. Nothing happens when no row is
' selected. Any exception is written to the log and, when show_error is True, also shown in a
' message box.
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports GalbeRio.ModMain
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports System.Threading.Thread
Imports DevExpress.Utils.Menu
Imports ZenvaVan.ModMain
Imports ZenvaVan.frmDeletionInProgress
Imports DevExpress.XtraGrid.Views.Tile
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList.Nodes
Imports GalbeRio

Namespace ZenvaVan
Partial Public Class frmMain
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Reads the current grid and tree state and calls LCMenuEnableDisable at most once, so the
    ''' grid selection should already reflect the click.
    ''' </summary>
    Public Sub ClickOnLocalGrid()

        Dim sType As String
        Try
            ' With no selected row the method does nothing, which guarantees GetSelectedRows(0)
            ' below has an element.
            If gvActiveView.SelectedRowsCount > 0 Then

                ' Only the first selected row counts: with rows 3 and 7 selected, row 3's Tag
                ' decides the menu state.
                sType = gvActiveView.GetRowCellValue(gvActiveView.GetSelectedRows(0), "Tag")


                ' A focused node tag not listed here leads to no call. If no node is focused,
                ' reading Tag throws and the Catch logs it.
                Select Case trvExplorer.FocusedNode.Tag
                    Case "LC", "MWN"
                        LCMenuEnableDisable(2, "E", "S")

                    Case "MC"
                        ' An MC node at level 1 always uses the E set whatever the row holds;
                        ' deeper levels go by the row's Tag.
                        If trvExplorer.FocusedNode.Level = 1 Then

                            LCMenuEnableDisable(2, "E", "S")

                        Else
                            ' Row tags other than a, b, z and c leave the menu untouched.
                            Select Case sType
                                Case "a"
                                    LCMenuEnableDisable(2, "E", "S")
                                Case "b"
                                    LCMenuEnableDisable(5, "FD", "S")
                                Case "z"
                                    LCMenuEnableDisable(5, "FD", "S")
                                Case "c"
                                    LCMenuEnableDisable("5", "FL", "S")
                            End Select

                        End If
                    Case "MN"
                        If trvExplorer.FocusedNode.Level = 1 Then
                            LCMenuEnableDisable(2, "E", "S")
                        ElseIf trvExplorer.FocusedNode.Level = 2 Then
                            ' Compares the node's first column text, so this named level-2 node
                            ' behaves like a level-1 node.
                            If trvExplorer.FocusedNode(0) = "Computers Near Me" Then
                                LCMenuEnableDisable(2, "E", "S")
                            Else
                                Select Case sType
                                    Case "a"
                                        LCMenuEnableDisable(2, "E", "S")
                                    Case "b"
                                        LCMenuEnableDisable(5, "FD", "S")
                                    Case "z"
                                        LCMenuEnableDisable(5, "FD", "S")
                                    Case "c"
                                        LCMenuEnableDisable("5", "FL", "S")
                                End Select
                            End If
                        Else
                            ' Any level other than 1 or 2 uses the row-tag mapping directly.
                            Select Case sType
                                Case "a"
                                    LCMenuEnableDisable(2, "E", "S")
                                Case "b"
                                    LCMenuEnableDisable(5, "FD", "S")
                                Case "z"
                                    LCMenuEnableDisable(5, "FD", "S")
                                Case "c"
                                    LCMenuEnableDisable("5", "FL", "S")
                            End Select
                        End If

                    ' DT and MD ignore the node level and go straight to the row-tag mapping.
                    Case "DT", "MD"
                        Select Case sType
                            Case "a"
                                LCMenuEnableDisable(2, "E", "S")
                            Case "b"
                                LCMenuEnableDisable(5, "FD", "S")
                            Case "z"
                                LCMenuEnableDisable(5, "FD", "S")
                            Case "c"
                                LCMenuEnableDisable("5", "FL", "S")
                        End Select
                End Select

            End If
        Catch ex As Exception
            ' The full exception text is logged every time; the dialog appears only when
            ' show_error is True.
            WriteLog(ex.ToString)
            If show_error = True Then MessageBox.Show(ex.ToString)
        End Try

    End Sub

End Class
End Namespace
