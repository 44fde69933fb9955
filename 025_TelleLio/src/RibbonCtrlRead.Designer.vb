Partial Class RibbonCtrlRead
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
        Me.BtnSaveMail = New Microsoft.Office.Tools.Ribbon.RibbonButton()
        Me.BtnSaveAttachment = New Microsoft.Office.Tools.Ribbon.RibbonButton()
        Me.Tab1.SuspendLayout()
        Me.DVDBGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'Tab1
        '
        Me.Tab1.ControlId.ControlIdType = Microsoft.Office.Tools.Ribbon.RibbonControlIdType.Office
        Me.Tab1.ControlId.OfficeId = "TabReadMessage"
        Me.Tab1.Groups.Add(Me.DVDBGroup)
        Me.Tab1.Label = "Message"
        Me.Tab1.Name = "Tab1"
        Me.Tab1.Tag = "ZenvaVan Outlook"
        '
        'DVDBGroup
        '
        Me.DVDBGroup.Items.Add(Me.BtnSaveMail)
        Me.DVDBGroup.Items.Add(Me.BtnSaveAttachment)
        Me.DVDBGroup.Label = "Docsvault"
        Me.DVDBGroup.Name = "DVDBGroup"
        Me.DVDBGroup.Position = Microsoft.Office.Tools.Ribbon.RibbonPosition.BeforeOfficeId("GroupMessageOptions")
        Me.DVDBGroup.Tag = "14954"
        '
        'BtnSaveMail
        '
        Me.BtnSaveMail.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BtnSaveMail.Image = My.Resources.Resources.Floppy_32
        Me.BtnSaveMail.Label = "&Save Email"
        Me.BtnSaveMail.Name = "BtnSaveMail"
        Me.BtnSaveMail.ShowImage = True
        Me.BtnSaveMail.SuperTip = "Save entire email to Docsvault along with attachments"
        Me.BtnSaveMail.Tag = "ZenvaVan Save Email"
        '
        'BtnSaveAttachment
        '
        Me.BtnSaveAttachment.ControlSize = Microsoft.Office.Core.RibbonControlSize.RibbonControlSizeLarge
        Me.BtnSaveAttachment.Image = My.Resources.Resources.attach
        Me.BtnSaveAttachment.Label = "Sa&ve Attachment"
        Me.BtnSaveAttachment.Name = "BtnSaveAttachment"
        Me.BtnSaveAttachment.ShowImage = True
        Me.BtnSaveAttachment.SuperTip = "Save attachments to Docsvault"
        Me.BtnSaveAttachment.Tag = "ZenvaVan Save Attachment"
        '
        'RibbonCtrlRead
        '
        Me.Name = "RibbonCtrlRead"
        Me.RibbonType = "Microsoft.Outlook.Mail.Read"
        Me.Tabs.Add(Me.Tab1)
        Me.Tag = "ZenvaVan Outlook"
        Me.Tab1.ResumeLayout(False)
        Me.Tab1.PerformLayout()
        Me.DVDBGroup.ResumeLayout(False)
        Me.DVDBGroup.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DVDBGroup As Microsoft.Office.Tools.Ribbon.RibbonGroup
    Friend WithEvents BtnSaveMail As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents BtnSaveAttachment As Microsoft.Office.Tools.Ribbon.RibbonButton
    Friend WithEvents Tab1 As Microsoft.Office.Tools.Ribbon.RibbonTab
End Class

<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
<System.Diagnostics.DebuggerNonUserCode()> _
Friend NotInheritable Class ThisRibbonCollection
    Inherits Microsoft.Office.Tools.Ribbon.RibbonReadOnlyCollection

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property Ribbon2() As RibbonCtrlRead
        Get
            Return Me.GetRibbon(Of RibbonCtrlRead)()
        End Get
    End Property

    <System.Diagnostics.DebuggerNonUserCode()> _
    Friend ReadOnly Property Ribbon1() As RibbonCtrl
        Get
            Return Me.GetRibbon(Of RibbonCtrl)()
        End Get
    End Property

    Friend Default ReadOnly Property Item(ByVal inspector As Microsoft.Office.Interop.Outlook.Inspector) As ThisRibbonCollection
        Get
            Return Me.GetRibbonContextCollection(Of ThisRibbonCollection)(inspector)
        End Get
    End Property

End Class
