Imports System.Configuration.Install
Imports System.ComponentModel

'####################################
'This module is used to install, uninstall
'and start the application and setup the
'services of the indexing server

<RunInstaller(True)> Public Class ProjectInstaller
    Inherits System.Configuration.Install.Installer

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Account settings apply to every service in this assembly; LocalSystem needs no Username or
    ''' Password.
    ''' </summary>
    Friend WithEvents DocsIndexer As System.ServiceProcess.ServiceProcessInstaller
    ''' <summary>
    ''' ServiceName is the key Windows registers the service under; changing it installs a separate
    ''' service.
    ''' </summary>
    Friend WithEvents DocsIndex As System.ServiceProcess.ServiceInstaller

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()
    End Sub

    'Installer overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DocsIndexer = New System.ServiceProcess.ServiceProcessInstaller()
        Me.DocsIndex = New System.ServiceProcess.ServiceInstaller()
        '
        'DocsIndexer
        '
        Me.DocsIndexer.Account = System.ServiceProcess.ServiceAccount.LocalSystem
        Me.DocsIndexer.Password = Nothing
        Me.DocsIndexer.Username = Nothing
        '
        'DocsIndex
        '
        Me.DocsIndex.DisplayName = "ValreZa Pro"
        Me.DocsIndex.ServiceName = "MelranexOCRPro"
        Me.DocsIndex.Description = "Indexes contents and other attributes of files and folders stored in Melranex r" & _
            "epository. Stopping or disabling this service will stop the indexing of new file" & _
            "s imported into Melranex and will adversely affect the search results."
        Me.DocsIndex.StartType = System.ServiceProcess.ServiceStartMode.Automatic
        '
        'ProjectInstaller
        '
        Me.Installers.AddRange(New System.Configuration.Install.Installer() {Me.DocsIndexer, Me.DocsIndex})

    End Sub

End Class
