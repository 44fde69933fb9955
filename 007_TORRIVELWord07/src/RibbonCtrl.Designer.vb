Partial Class RibbonCtrl
    Inherits Microsoft.Office.Tools.Ribbon.OfficeRibbon

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()

        'Required for Windows.Forms Class Composition Designer support
        If (container IsNot Nothing) Then
            container.Add(Me)
        End If

    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()

    End Sub

    'Component overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tabZenvaVan = New Microsoft.Office.Tools.Ribbon.RibbonTab
        Me.grpCurrentFile = New Microsoft.Office.Tools.Ribbon.RibbonGroup
        Me.btnSave = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.btnCheckin = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.btnUndochkout = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.grpNewFile = New Microsoft.Office.Tools.Ribbon.RibbonGroup
        Me.btnSaveasNew = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.btnCheckout = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.btnView = New Microsoft.Office.Tools.Ribbon.RibbonButton
        Me.tabZenvaVan.SuspendLayout()
        Me.grpCurrentFile.SuspendLayout()
        Me.grpNewFile.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabZenvaVan
        '
        Me.tabZenvaVan.Groups.Add(Me.grpCurrentFile)
        Me.tabZenvaVan.Groups.Add(Me.grpNewFile)
        Me.tabZenvaVan.Label = "Melranex"
        Me.tabZenvaVan.Name = "tabZenvaVan"
        Me.tabZenvaVan.Tag = "Melranex PRO Word"
        '
        'grpCurrentFile
        '
        Me.grpCurrentFile.Items.Add(Me.btnSave)
        Me.grpCurrentFile.Items.Add(Me.btnCheckin)
        Me.grpCurrentFile.Items.Add(Me.btnUndochkout)
        Me.grpCurrentFile.Label = "Current File Options"
        Me.grpCurrentFile.Name = "grpCurrentFile"
        '
        'btnSave
        '
        Me.btnSave.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSave.Label = "Save To Melranex"
        Me.btnSave.Name = "btnSave"
        Me.btnSave.ShowImage = True
        '
        'btnCheckin
        '
        Me.btnCheckin.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnCheckin.Enabled = False
        Me.btnCheckin.Label = "Check in"
        Me.btnCheckin.Name = "btnCheckin"
        Me.btnCheckin.ShowImage = True
        '
        'btnUndochkout
        '
        Me.btnUndochkout.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnUndochkout.Enabled = False
        Me.btnUndochkout.Label = "Undo Check Out"
        Me.btnUndochkout.Name = "btnUndochkout"
        Me.btnUndochkout.ShowImage = True
        '
        'grpNewFile
        '
        Me.grpNewFile.Items.Add(Me.btnSaveasNew)
        Me.grpNewFile.Items.Add(Me.btnCheckout)
        Me.grpNewFile.Items.Add(Me.btnView)
        Me.grpNewFile.Label = "New File Options"
        Me.grpNewFile.Name = "grpNewFile"
        '
        'btnSaveasNew
        '
        Me.btnSaveasNew.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnSaveasNew.Enabled = False
        Me.btnSaveasNew.Label = "Save As New File"
        Me.btnSaveasNew.Name = "btnSaveasNew"
        Me.btnSaveasNew.ShowImage = True
        '
        'btnCheckout
        '
        Me.btnCheckout.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnCheckout.Label = "Check out to Edit"
        Me.btnCheckout.Name = "btnCheckout"
        Me.btnCheckout.ShowImage = True
        '
        'btnView
        '
        Me.btnView.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnView.Label = "Open to View"
        Me.btnView.Name = "btnView"
        Me.btnView.ShowImage = True
        '
        'RibbonCtrl
        '
        Me.Name = "RibbonCtrl"
        Me.RibbonType = "Microsoft.Word.Document"
        Me.Tabs.Add(Me.tabZenvaVan)
        Me.Tag = "Melranex PRO Word"
        Me.tabZenvaVan.ResumeLayout(False)
        Me.tabZenvaVan.PerformLayout()
        Me.grpCurrentFile.ResumeLayout(False)
        Me.grpCurrentFile.PerformLayout()
        Me.grpNewFile.ResumeLayout(False)
        Me.grpNewFile.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabZenvaVan As Microsoft.Office.Tools.Ribbon.RibbonTab
    Friend WithEvents grpCurrentFile As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnSave As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnCheckin As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnUndochkout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents grpNewFile As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnSaveasNew As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnCheckout As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents btnView As Microsoft.Office.Tools.Ribbon.RibbonButton
End Class

<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
<System.Diagnostics.DebuggerNonUserCode()> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonReadOnlyCollection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property RibbonCtrl() As RibbonCtrl
        Get
            Return Me.GetRibbon(Of RibbonCtrl)()
        End Get
    End Property

End Class
