' Custom-paints the Thumbnail field of each card in the lvexplorer view: a border whose colour
' shows selection, the thumbnail scaled to the field, an optional flag icon and a check-out badge.
' The same paint pass also places and shows the headerEdit rename box under the selected card
' while blnRename is set, so renaming depends on the grid repainting. A thumbnail cell may hold a
' Bitmap or a byte array; byte arrays are decoded on every paint. Pens and any decoded images are
' disposed in the Finally block, and errors are logged rather than rethrown.
Imports System.Data.SqlClient
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Views.Base
Imports DVProIPC
Imports System.Security.Permissions
Imports GalbeRio.ModMain
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraGrid.Views.Layout
Imports DevExpress.XtraGrid.Views.Layout.ViewInfo

Namespace ZenvaVan
    Partial Public Class clsGrid

#Region "Variables"
#End Region

#Region "Events"

        Private Sub lvexplorer_CustomDrawCardFieldValue(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles lvexplorer.CustomDrawCardFieldValue
            Dim myFrom As Image
            Dim myImg As Image

            ' Border pen for selected cards; a new pen is made for every field painted and
            ' disposed in Finally.
            Dim mypen As New Pen(System.Drawing.Color.FromArgb(200, 255, 150, 35), 1)

            Dim clr As Color = GetSkinBorderColor(objMain.tcmain.LookAndFeel)
            Dim mypenu As Pen
            ' Rebuilding both colours from their ARGB parts makes the test compare values only,
            ' not named-colour identity. A skin that reports fully transparent black gets a gray
            ' border instead of an invisible one.
            If System.Drawing.Color.FromArgb(clr.A, clr.R, clr.G, clr.B) = System.Drawing.Color.FromArgb(0, 0, 0, 0) Then
                mypenu = New Pen(System.Drawing.Color.Gray, 1)
            Else
                mypenu = New Pen(clr, 1)
            End If

            Try
                'Thumbnail border
                If e.Column Is lvexplorer.Columns("Thumbnail") Then

                    If lvexplorer.IsRowSelected(e.RowHandle) Then
                        ' The border is drawn 2 px outside the field on each side, so it frames
                        ' the image rather than covering it.
                        e.Graphics.DrawRectangle(mypen, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))

                        ' The Visible check stops the editor from being moved, reloaded and
                        ' refocused on every repaint while the user types. With Bounds.Y = 10 and
                        ' Height = 100, it goes at Y 114 when PageNo is empty and at Y 132
                        ' otherwise, leaving room for the page-number line.
                        If blnRename Then
                            If Not headerEdit.Visible Then

                                If lvexplorer.GetRowCellValue(e.RowHandle, "PageNo") = "" Then
                                    headerEdit.SetBounds(e.Bounds.X, e.Bounds.Y + 4 + e.Bounds.Height, e.Bounds.Width, 20)
                                Else
                                    headerEdit.SetBounds(e.Bounds.X, e.Bounds.Y + 18 + 4 + e.Bounds.Height, e.Bounds.Width, 20)
                                End If
                                headerEdit.EditValue = lvexplorer.GetRowCellValue(e.RowHandle, "Name")

                                headerEdit.Show()
                                headerEdit.Focus()
                            End If
                        Else
                            ' Any repaint of a selected card outside rename mode hides the editor.
                            headerEdit.Hide()
                        End If
                    Else
                        e.Graphics.DrawRectangle(mypenu, New Rectangle(e.Bounds.X - 2, e.Bounds.Y - 2, e.Bounds.Width + 4, e.Bounds.Height + 4))
                    End If

                    ' Records whether the flag branch already drew the thumbnail, so the check-out
                    ' branch does not decode and draw it again.
                    Dim bdrew As Boolean = False
                    'Thumbnail
                    If Not IsDBNull(lvexplorer.GetRowCellValue(e.RowHandle, "FLAGICON")) Then
                        If Not lvexplorer.GetRowCellValue(e.RowHandle, "FLAGICON") Is Nothing Then
                            If lvexplorer.GetRowCellValue(e.RowHandle, "FLAGICON") <> -1 Then
                                If TypeOf lvexplorer.GetRowCellValue(e.RowHandle, "Thumbnail") Is System.Drawing.Bitmap Then
                                    myFrom = lvexplorer.GetRowCellValue(e.RowHandle, "Thumbnail")
                                Else
                                    myFrom = ByteImageConverter.FromByteArray(lvexplorer.GetRowCellValue(e.RowHandle, "Thumbnail"))
                                End If

                                If Not (myFrom Is Nothing) Then
                                    ' Images shorter than the field are not drawn here and
                                    ' e.Handled stays False, so the grid's default drawing handles
                                    ' them. Taller images are scaled to the field size by the
                                    ' Bitmap constructor.
                                    If myFrom.Height >= e.Bounds.Height Then
                                        Using newBitmap As New System.Drawing.Bitmap(myFrom, e.Bounds.Width, e.Bounds.Height)
                                            e.Graphics.DrawImageUnscaled(newBitmap, e.Bounds)
                                        End Using
                                        e.Handled = True
                                        bdrew = True
                                    End If
                                End If

                                ' The flag is a 16×16 icon inset 2 px from the card's top-left
                                ' corner.
                                e.Graphics.DrawImage(objMain.ImgFlag.Images.Item(lvexplorer.GetRowCellValue(e.RowHandle, "FLAGICON")), New Rectangle(e.Bounds.X + 2, e.Bounds.Y + 2, 16, 16))
                            End If
                        End If
                    End If

                    ' A non-empty Check Out value marks the item as checked out and is compared
                    ' with strUserId below.
                    If Not IsDBNull(lvexplorer.GetRowCellValue(e.RowHandle, "Check Out")) Then
                        If lvexplorer.GetRowCellValue(e.RowHandle, "Check Out").ToString() <> "" Then
                            'Checkout
                            If bdrew = False Then
                                If TypeOf lvexplorer.GetRowCellValue(e.RowHandle, "Thumbnail") Is System.Drawing.Bitmap Then
                                    myImg = lvexplorer.GetRowCellValue(e.RowHandle, "Thumbnail")
                                Else
                                    myImg = ByteImageConverter.FromByteArray(lvexplorer.GetRowCellValue(e.RowHandle, "Thumbnail"))
                                End If

                                If Not (myImg Is Nothing) Then
                                    If myImg.Height >= e.Bounds.Height Then
                                        Using newBitmap As New System.Drawing.Bitmap(myImg, e.Bounds.Width, e.Bounds.Height)
                                            e.Graphics.DrawImageUnscaled(newBitmap, e.Bounds)
                                        End Using
                                        e.Handled = True

                                    End If
                                End If

                            End If

                            ' Badge image 0 is used when the current user holds the check-out, and
                            ' image 1 when someone else does. It is placed 11 px in from the right
                            ' edge.
                            If strUserId = lvexplorer.GetRowCellValue(e.RowHandle, "Check Out").ToString() Then

                                e.Graphics.DrawImageUnscaled(objMain.imgThumbnailCheckout.Images(0), New Rectangle(e.Bounds.X + e.Bounds.Width - 11, e.Bounds.Y + 3, 10, e.Bounds.Y + 10))
                            Else

                                e.Graphics.DrawImageUnscaled(objMain.imgThumbnailCheckout.Images(1), New Rectangle(e.Bounds.X + e.Bounds.Width - 11, e.Bounds.Y + 3, 10, e.Bounds.Y + 10))

                            End If
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Paint errors are always logged; the message box appears only when show_error is
                ' set.
                WriteLog(ex.ToString())
                If show_error Then
                    MsgBox(ex.ToString)
                End If
            Finally
                ' mypenu is assigned before Try, so both pens exist here even if drawing threw.
                mypen.Dispose()
                mypenu.Dispose()
                ' An image decoded from the cell's bytes is this paint's own; the cell's Bitmap is kept.
                If myFrom IsNot Nothing AndAlso myFrom IsNot lvexplorer.GetRowCellValue(e.RowHandle, "Thumbnail") Then myFrom.Dispose()
                If myImg IsNot Nothing AndAlso myImg IsNot lvexplorer.GetRowCellValue(e.RowHandle, "Thumbnail") Then myImg.Dispose()
            End Try
        End Sub


#End Region
    End Class
End Namespace
