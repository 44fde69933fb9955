Namespace ZenvaVan
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class XtraForm3
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(XtraForm3))
        Me.BarManager1 = New DevExpress.XtraBars.BarManager(Me.components)
        Me.Bar1 = New DevExpress.XtraBars.Bar
        Me.BarButtonItem1 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem3 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem4 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem5 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem6 = New DevExpress.XtraBars.BarButtonItem
        Me.PageMenu = New DevExpress.XtraBars.StandaloneBarDockControl
        Me.Bar2 = New DevExpress.XtraBars.Bar
        Me.Bar3 = New DevExpress.XtraBars.Bar
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl
        Me.BarButtonItem7 = New DevExpress.XtraBars.BarButtonItem
        Me.BarButtonItem8 = New DevExpress.XtraBars.BarButtonItem
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit
        Me.TextEdit2 = New DevExpress.XtraEditors.TextEdit
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton6 = New DevExpress.XtraEditors.SimpleButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.SimpleButton17 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton16 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton15 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton14 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton13 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton10 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton12 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton11 = New DevExpress.XtraEditors.SimpleButton
        Me.btnPaste = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton9 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton8 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton7 = New DevExpress.XtraEditors.SimpleButton
        Me.DvViewer1 = New CustomLayoutControl.DVViewer
        Me.PopupMenu1 = New DevExpress.XtraBars.PopupMenu(Me.components)
        Me.SimpleButton18 = New DevExpress.XtraEditors.SimpleButton
        Me.SimpleButton19 = New DevExpress.XtraEditors.SimpleButton
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BarManager1
        '
        Me.BarManager1.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.Bar1, Me.Bar2, Me.Bar3})
        Me.BarManager1.DockControls.Add(Me.barDockControlTop)
        Me.BarManager1.DockControls.Add(Me.barDockControlBottom)
        Me.BarManager1.DockControls.Add(Me.barDockControlLeft)
        Me.BarManager1.DockControls.Add(Me.barDockControlRight)
        Me.BarManager1.DockControls.Add(Me.PageMenu)
        Me.BarManager1.Form = Me
        Me.BarManager1.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.BarButtonItem1, Me.BarButtonItem2, Me.BarButtonItem3, Me.BarButtonItem4, Me.BarButtonItem5, Me.BarButtonItem6, Me.BarButtonItem7, Me.BarButtonItem8})
        Me.BarManager1.MainMenu = Me.Bar2
        Me.BarManager1.MaxItemId = 8
        Me.BarManager1.StatusBar = Me.Bar3
        '
        'Bar1
        '
        Me.Bar1.BarName = "Tools"
        Me.Bar1.DockCol = 0
        Me.Bar1.DockRow = 0
        Me.Bar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Standalone
        Me.Bar1.FloatLocation = New System.Drawing.Point(529, 192)
        Me.Bar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem4), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem5), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem6)})
        Me.Bar1.Offset = 12
        Me.Bar1.OptionsBar.AllowQuickCustomization = False
        Me.Bar1.OptionsBar.MultiLine = True
        Me.Bar1.StandaloneBarDockControl = Me.PageMenu
        Me.Bar1.Text = "Tools"
        '
        'BarButtonItem1
        '
        Me.BarButtonItem1.Caption = "BarButtonItem1"
        Me.BarButtonItem1.Glyph = CType(resources.GetObject("BarButtonItem1.Glyph"), System.Drawing.Image)
        Me.BarButtonItem1.Id = 0
        Me.BarButtonItem1.Name = "BarButtonItem1"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "BarButtonItem2"
        Me.BarButtonItem2.Glyph = CType(resources.GetObject("BarButtonItem2.Glyph"), System.Drawing.Image)
        Me.BarButtonItem2.Id = 1
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'BarButtonItem3
        '
        Me.BarButtonItem3.Caption = "BarButtonItem3"
        Me.BarButtonItem3.Glyph = CType(resources.GetObject("BarButtonItem3.Glyph"), System.Drawing.Image)
        Me.BarButtonItem3.Id = 2
        Me.BarButtonItem3.Name = "BarButtonItem3"
        '
        'BarButtonItem4
        '
        Me.BarButtonItem4.Caption = "BarButtonItem4"
        Me.BarButtonItem4.Glyph = CType(resources.GetObject("BarButtonItem4.Glyph"), System.Drawing.Image)
        Me.BarButtonItem4.Id = 3
        Me.BarButtonItem4.Name = "BarButtonItem4"
        '
        'BarButtonItem5
        '
        Me.BarButtonItem5.Caption = "BarButtonItem5"
        Me.BarButtonItem5.Glyph = CType(resources.GetObject("BarButtonItem5.Glyph"), System.Drawing.Image)
        Me.BarButtonItem5.Id = 4
        Me.BarButtonItem5.Name = "BarButtonItem5"
        '
        'BarButtonItem6
        '
        Me.BarButtonItem6.Caption = "BarButtonItem6"
        Me.BarButtonItem6.Glyph = CType(resources.GetObject("BarButtonItem6.Glyph"), System.Drawing.Image)
        Me.BarButtonItem6.Id = 5
        Me.BarButtonItem6.Name = "BarButtonItem6"
        '
        'PageMenu
        '
        Me.PageMenu.Location = New System.Drawing.Point(526, 185)
        Me.PageMenu.Name = "PageMenu"
        Me.PageMenu.Size = New System.Drawing.Size(117, 64)
        Me.PageMenu.Text = "StandaloneBarDockControl1"
        Me.PageMenu.Visible = False
        '
        'Bar2
        '
        Me.Bar2.BarName = "Main menu"
        Me.Bar2.DockCol = 0
        Me.Bar2.DockRow = 0
        Me.Bar2.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.Bar2.OptionsBar.MultiLine = True
        Me.Bar2.OptionsBar.UseWholeRow = True
        Me.Bar2.Text = "Main menu"
        '
        'Bar3
        '
        Me.Bar3.BarName = "Status bar"
        Me.Bar3.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.Bar3.DockCol = 0
        Me.Bar3.DockRow = 0
        Me.Bar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.Bar3.OptionsBar.AllowQuickCustomization = False
        Me.Bar3.OptionsBar.DrawDragBorder = False
        Me.Bar3.OptionsBar.UseWholeRow = True
        Me.Bar3.Text = "Status bar"
        '
        'BarButtonItem7
        '
        Me.BarButtonItem7.Caption = "test"
        Me.BarButtonItem7.Id = 6
        Me.BarButtonItem7.Name = "BarButtonItem7"
        '
        'BarButtonItem8
        '
        Me.BarButtonItem8.Caption = "test1"
        Me.BarButtonItem8.Id = 7
        Me.BarButtonItem8.Name = "BarButtonItem8"
        '
        'TextEdit1
        '
        Me.TextEdit1.Location = New System.Drawing.Point(73, 2)
        Me.TextEdit1.MenuManager = Me.BarManager1
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Size = New System.Drawing.Size(89, 20)
        Me.TextEdit1.TabIndex = 5
        '
        'TextEdit2
        '
        Me.TextEdit2.Location = New System.Drawing.Point(-22, 3)
        Me.TextEdit2.MenuManager = Me.BarManager1
        Me.TextEdit2.Name = "TextEdit2"
        Me.TextEdit2.Size = New System.Drawing.Size(89, 20)
        Me.TextEdit2.TabIndex = 6
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Location = New System.Drawing.Point(29, 24)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton1.TabIndex = 7
        Me.SimpleButton1.Text = "SetFocus"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Location = New System.Drawing.Point(114, 24)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton2.TabIndex = 9
        Me.SimpleButton2.Text = "Del Till End"
        '
        'SimpleButton3
        '
        Me.SimpleButton3.Location = New System.Drawing.Point(199, 27)
        Me.SimpleButton3.Name = "SimpleButton3"
        Me.SimpleButton3.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton3.TabIndex = 10
        Me.SimpleButton3.Text = "Merge N"
        '
        'SimpleButton4
        '
        Me.SimpleButton4.Location = New System.Drawing.Point(284, 27)
        Me.SimpleButton4.Name = "SimpleButton4"
        Me.SimpleButton4.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton4.TabIndex = 11
        Me.SimpleButton4.Text = "Del Page"
        '
        'SimpleButton5
        '
        Me.SimpleButton5.Location = New System.Drawing.Point(369, 24)
        Me.SimpleButton5.Name = "SimpleButton5"
        Me.SimpleButton5.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton5.TabIndex = 13
        Me.SimpleButton5.Text = "Del Doc"
        '
        'SimpleButton6
        '
        Me.SimpleButton6.Location = New System.Drawing.Point(454, 24)
        Me.SimpleButton6.Name = "SimpleButton6"
        Me.SimpleButton6.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton6.TabIndex = 15
        Me.SimpleButton6.Text = "split"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.SimpleButton19)
        Me.Panel1.Controls.Add(Me.SimpleButton18)
        Me.Panel1.Controls.Add(Me.SimpleButton17)
        Me.Panel1.Controls.Add(Me.SimpleButton16)
        Me.Panel1.Controls.Add(Me.SimpleButton15)
        Me.Panel1.Controls.Add(Me.SimpleButton14)
        Me.Panel1.Controls.Add(Me.SimpleButton13)
        Me.Panel1.Controls.Add(Me.SimpleButton10)
        Me.Panel1.Controls.Add(Me.SimpleButton12)
        Me.Panel1.Controls.Add(Me.SimpleButton11)
        Me.Panel1.Controls.Add(Me.btnPaste)
        Me.Panel1.Controls.Add(Me.SimpleButton9)
        Me.Panel1.Controls.Add(Me.SimpleButton8)
        Me.Panel1.Controls.Add(Me.SimpleButton7)
        Me.Panel1.Controls.Add(Me.SimpleButton6)
        Me.Panel1.Controls.Add(Me.TextEdit1)
        Me.Panel1.Controls.Add(Me.TextEdit2)
        Me.Panel1.Controls.Add(Me.SimpleButton1)
        Me.Panel1.Controls.Add(Me.SimpleButton2)
        Me.Panel1.Controls.Add(Me.SimpleButton3)
        Me.Panel1.Controls.Add(Me.SimpleButton4)
        Me.Panel1.Controls.Add(Me.SimpleButton5)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(976, 49)
        Me.Panel1.TabIndex = 17
        '
        'SimpleButton17
        '
        Me.SimpleButton17.Location = New System.Drawing.Point(360, -4)
        Me.SimpleButton17.Name = "SimpleButton17"
        Me.SimpleButton17.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton17.TabIndex = 27
        Me.SimpleButton17.Text = "Add"
        '
        'SimpleButton16
        '
        Me.SimpleButton16.Location = New System.Drawing.Point(838, 24)
        Me.SimpleButton16.Name = "SimpleButton16"
        Me.SimpleButton16.Size = New System.Drawing.Size(31, 22)
        Me.SimpleButton16.TabIndex = 26
        Me.SimpleButton16.Text = "L"
        '
        'SimpleButton15
        '
        Me.SimpleButton15.Location = New System.Drawing.Point(801, 27)
        Me.SimpleButton15.Name = "SimpleButton15"
        Me.SimpleButton15.Size = New System.Drawing.Size(31, 22)
        Me.SimpleButton15.TabIndex = 25
        Me.SimpleButton15.Text = "F"
        '
        'SimpleButton14
        '
        Me.SimpleButton14.Location = New System.Drawing.Point(875, 27)
        Me.SimpleButton14.Name = "SimpleButton14"
        Me.SimpleButton14.Size = New System.Drawing.Size(31, 22)
        Me.SimpleButton14.TabIndex = 24
        Me.SimpleButton14.Text = "P"
        '
        'SimpleButton13
        '
        Me.SimpleButton13.Location = New System.Drawing.Point(921, 27)
        Me.SimpleButton13.Name = "SimpleButton13"
        Me.SimpleButton13.Size = New System.Drawing.Size(31, 22)
        Me.SimpleButton13.TabIndex = 23
        Me.SimpleButton13.Text = "N"
        '
        'SimpleButton10
        '
        Me.SimpleButton10.Location = New System.Drawing.Point(709, 24)
        Me.SimpleButton10.Name = "SimpleButton10"
        Me.SimpleButton10.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton10.TabIndex = 22
        Me.SimpleButton10.Text = "newpage]"
        '
        'SimpleButton12
        '
        Me.SimpleButton12.Location = New System.Drawing.Point(624, 21)
        Me.SimpleButton12.Name = "SimpleButton12"
        Me.SimpleButton12.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton12.TabIndex = 21
        Me.SimpleButton12.Text = "InsertBlank"
        '
        'SimpleButton11
        '
        Me.SimpleButton11.Location = New System.Drawing.Point(811, 6)
        Me.SimpleButton11.Name = "SimpleButton11"
        Me.SimpleButton11.Size = New System.Drawing.Size(58, 22)
        Me.SimpleButton11.TabIndex = 20
        Me.SimpleButton11.Text = "Copy"
        '
        'btnPaste
        '
        Me.btnPaste.Location = New System.Drawing.Point(875, 6)
        Me.btnPaste.Name = "btnPaste"
        Me.btnPaste.Size = New System.Drawing.Size(58, 22)
        Me.btnPaste.TabIndex = 19
        Me.btnPaste.Text = "Paste"
        '
        'SimpleButton9
        '
        Me.SimpleButton9.Location = New System.Drawing.Point(747, 6)
        Me.SimpleButton9.Name = "SimpleButton9"
        Me.SimpleButton9.Size = New System.Drawing.Size(58, 22)
        Me.SimpleButton9.TabIndex = 18
        Me.SimpleButton9.Text = "Cut"
        '
        'SimpleButton8
        '
        Me.SimpleButton8.Location = New System.Drawing.Point(199, 1)
        Me.SimpleButton8.Name = "SimpleButton8"
        Me.SimpleButton8.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton8.TabIndex = 17
        Me.SimpleButton8.Text = "Merge P"
        '
        'SimpleButton7
        '
        Me.SimpleButton7.Location = New System.Drawing.Point(539, 21)
        Me.SimpleButton7.Name = "SimpleButton7"
        Me.SimpleButton7.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton7.TabIndex = 16
        Me.SimpleButton7.Text = "NewDoc"
        '
        'DvViewer1
        '
        Me.DvViewer1.AspectRatio = New System.Drawing.SizeF(1.7!, 2.2!)
        Me.DvViewer1.ChildTableName = Nothing
        Me.DvViewer1.ChildTablePKName = Nothing
        Me.DvViewer1.CurrentPagePosition = CType(-1, Short)
        Me.DvViewer1.DocFieldName = Nothing
        Me.DvViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DvViewer1.DocOrderFieldName = Nothing
        Me.DvViewer1.GetFocusedDocInfo = Nothing
        Me.DvViewer1.GetFocusedPageInfo = Nothing
        Me.DvViewer1.ImageFieldName = Nothing
        Me.DvViewer1.InfoFieldName = Nothing
        Me.DvViewer1.Location = New System.Drawing.Point(0, 73)
        Me.DvViewer1.LookandFeel = Nothing
        Me.DvViewer1.MasterRowVisibility = True
        Me.DvViewer1.MasterTableName = Nothing
        Me.DvViewer1.MasterTablePKName = Nothing
        Me.DvViewer1.MaxThumbnailSize = 200
        Me.DvViewer1.Name = "DvViewer1"
        Me.DvViewer1.PageOrderFieldName = Nothing
        Me.DvViewer1.ScanDocFolderName = "Scanner"
        Me.DvViewer1.SeparatorHeight = 100
        Me.DvViewer1.SetReadOnly = False
        Me.DvViewer1.Size = New System.Drawing.Size(976, 400)
        Me.DvViewer1.TabIndex = 19
        Me.DvViewer1.Transparancy = CType(150, Short)
        Me.DvViewer1.UserControlMode = CustomLayoutControl.DVViewer.ControlMode.View
        Me.DvViewer1.ZoomLevel = CType(50, Short)
        '
        'PopupMenu1
        '
        Me.PopupMenu1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem7), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem8)})
        Me.PopupMenu1.Manager = Me.BarManager1
        Me.PopupMenu1.Name = "PopupMenu1"
        '
        'SimpleButton18
        '
        Me.SimpleButton18.Location = New System.Drawing.Point(445, -4)
        Me.SimpleButton18.Name = "SimpleButton18"
        Me.SimpleButton18.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton18.TabIndex = 28
        Me.SimpleButton18.Text = "Add"
        '
        'SimpleButton19
        '
        Me.SimpleButton19.Location = New System.Drawing.Point(530, -4)
        Me.SimpleButton19.Name = "SimpleButton19"
        Me.SimpleButton19.Size = New System.Drawing.Size(79, 22)
        Me.SimpleButton19.TabIndex = 29
        Me.SimpleButton19.Text = "Add"
        '
        'XtraForm3
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.[Inherit]
        Me.ClientSize = New System.Drawing.Size(976, 495)
        Me.Controls.Add(Me.DvViewer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PageMenu)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.KeyPreview = True
        Me.Name = "XtraForm3"
        Me.Text = "XtraForm3"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.BarManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PopupMenu1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents Bar1 As DevExpress.XtraBars.Bar
    Friend WithEvents BarButtonItem1 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PageMenu As DevExpress.XtraBars.StandaloneBarDockControl
    Friend WithEvents Bar2 As DevExpress.XtraBars.Bar
    Friend WithEvents Bar3 As DevExpress.XtraBars.Bar
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BarButtonItem3 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem4 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem5 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem6 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextEdit2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SimpleButton7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton11 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents btnPaste As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton12 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DvViewer1 As CustomLayoutControl.DVViewer
    Friend WithEvents SimpleButton10 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BarButtonItem7 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents BarButtonItem8 As DevExpress.XtraBars.BarButtonItem
    Friend WithEvents PopupMenu1 As DevExpress.XtraBars.PopupMenu
    Friend WithEvents SimpleButton16 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton15 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton14 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton13 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton17 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton19 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton18 As DevExpress.XtraEditors.SimpleButton
End Class
End Namespace
