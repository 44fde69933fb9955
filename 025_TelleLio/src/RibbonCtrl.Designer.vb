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
        MyBase.New()

        'This call is required by the Component Designer.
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
        Me.Tab1 = New Microsoft.Office.Tools.Ribbon.RibbonTab()
        Me.DVDBGroup = New Microsoft.Office.Tools.Ribbon.RibbonGroup()
        Me.btnAttachfile = New Microsoft.Office.Tools.Ribbon.RibbonButton()
        Me.Tab1.SuspendLayout()
        Me.DVDBGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.ControlId.OfficeId = "TabNewMailMessage"
        Me.Tab1.Groups.Add(Me.DVDBGroup)
        Me.Tab1.Label = "TabNewMailMessage"
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Tag = "ZenvaVan Outlook"
        '
        'DVDBGroup
        '
        Me.DVDBGroup.Items.Add(Me.btnAttachfile)
        Me.DVDBGroup.Label = "Docsvault"
        Me.DVDBGroup.Name = "DVDBGroup"
        Me.DVDBGroup.Position = Microsoft.Office.Tools.Ribbon.RibbonPosition.BeforeOfficeId("GroupMessageOptions")
        Me.DVDBGroup.Tag = "14954"
        '
        'btnAttachfile
        '
        Me.btnAttachfile.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.btnAttachfile.Image = My.Resources.Resources.attach
        Me.btnAttachfile.Label = "&Attach Documents"
        Me.btnAttachfile.Name = "btnAttachfile"
        Me.btnAttachfile.ShowImage = True
        Me.btnAttachfile.SuperTip = "Attach documents from the Docsvault repository to this email"
        Me.btnAttachfile.Tag = "ZenvaVan Attachment"
        '
        'RibbonCtrl
        '
        Me.Name = "RibbonCtrl"
        Me.RibbonType = "Microsoft.Outlook.Mail.Compose"
        Me.Tabs.Add(Me.Tab1)
        Me.Tag = "ZenvaVan Outlook"
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.DVDBGroup.ResumeLayout(False)
        Me.DVDBGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DVDBGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents btnAttachfile As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab

End Class
