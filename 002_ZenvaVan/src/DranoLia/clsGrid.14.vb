Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraEditors.Repository

Namespace DranoLia
' The construction of clsGrid its members rest on: the grid
' (gdExplorer, gvExplorer) on the selected tab of the main window, its flag and picture editors,
' and the thumbnail panel (pnlThControl with the slider, page buttons and pnlWindow).
Partial Public Class clsGrid

    ''' <summary>
    ''' A grid for the selected tab of objMain.tcMain, docked to fill it, with the explorer settings
    ''' (GridSetting); FillGrid / FillSearch then bind it. The thumbnail panel is made here too and
    ''' placed on the tab by ThumbnailViewCreate.
    ''' </summary>
    Public Sub New()
        Try
            clsIcon = New clsGetIcon
            gdExplorer = New GridControl
            gvExplorer = New GridView
            gdExplorer.MainView = gvExplorer
            gdExplorer.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {Me.gvExplorer})
            gdExplorer.Dock = DockStyle.Fill
            gdExplorer.Name = "gdExplorer"

            ' FLAGICON holds the flag's image index in objMain.ImgFlag; -1 shows no flag.
            imgFlag = New RepositoryItemImageComboBox
            imgFlag.SmallImages = objMain.ImgFlag
            For intFlag As Integer = 0 To objMain.ImgFlag.Images.Count - 1
                imgFlag.Items.Add(New DevExpress.XtraEditors.Controls.ImageComboBoxItem("", intFlag, intFlag))
            Next
            pic = New RepositoryItemPictureEdit
            pic1 = New RepositoryItemPictureEdit

            GridSetting()
            If objMain.tcMain.SelectedTabPage IsNot Nothing Then
                objMain.tcMain.SelectedTabPage.Controls.Add(gdExplorer)
            End If
            CreateThumbnailPanel()
        Catch ex As Exception
            WriteLog(ex.ToString())
            If Show_Error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The thumbnail panel, found by name from other classes: pnlThControl (its Tag tells it from
    ''' the grid on the tab page) holding pnlTop (size slider TrackTh 0-100 with cmdPlus/CmdMinus,
    ''' and PnlRight with the page buttons, txtPage and lblTotPage) and pnlWindow with the tiles.
    ''' </summary>
    Private Sub CreateThumbnailPanel()
        pnlThControl = New Panel With {.Name = "pnlThControl", .Tag = "pnlThControl", .BackColor = Color.White}
        pnlTop = New Panel With {.Name = "pnlTop", .Height = 30}
        PnlRight = New Panel With {.Name = "PnlRight", .Dock = DockStyle.Right, .Width = 250}
        TrackTh = New TrackBar With {.Name = "TrackTh", .Minimum = 0, .Maximum = 100, .TickFrequency = 10, .SmallChange = 10, .LargeChange = 10, .AutoSize = False, .Height = 26, .Width = 150, .Location = New Point(30, 2)}
        CmdMinus = New DevExpress.XtraEditors.SimpleButton With {.Name = "CmdMinus", .Text = "-", .Size = New Size(24, 24), .Location = New Point(3, 3)}
        cmdPlus = New DevExpress.XtraEditors.SimpleButton With {.Name = "cmdPlus", .Text = "+", .Size = New Size(24, 24), .Location = New Point(183, 3)}
        CmdFirst = New DevExpress.XtraEditors.SimpleButton With {.Name = "CmdFirst", .Text = "|<", .Size = New Size(28, 24), .Location = New Point(2, 3)}
        CmdPrev = New DevExpress.XtraEditors.SimpleButton With {.Name = "CmdPrev", .Text = "<", .Size = New Size(28, 24), .Location = New Point(32, 3)}
        txtPage = New DevExpress.XtraEditors.TextEdit With {.Name = "txtPage", .Text = "1", .Size = New Size(40, 24), .Location = New Point(64, 4)}
        lblTotPage = New Label With {.Name = "lblTotPage", .AutoSize = False, .Size = New Size(60, 20), .Location = New Point(108, 7)}
        CmdNext = New DevExpress.XtraEditors.SimpleButton With {.Name = "CmdNext", .Text = ">", .Size = New Size(28, 24), .Location = New Point(172, 3)}
        CmdLast = New DevExpress.XtraEditors.SimpleButton With {.Name = "CmdLast", .Text = ">|", .Size = New Size(28, 24), .Location = New Point(202, 3)}
        PnlRight.Controls.AddRange(New Control() {CmdFirst, CmdPrev, txtPage, lblTotPage, CmdNext, CmdLast})
        pnlTop.Controls.AddRange(New Control() {CmdMinus, TrackTh, cmdPlus, PnlRight})
        pnlThControl.Controls.Add(pnlTop)
        CreatePanel()
        pnlTop.Dock = DockStyle.Top
    End Sub

End Class
End Namespace
