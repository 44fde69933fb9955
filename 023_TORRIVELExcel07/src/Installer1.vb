Imports System.ComponentModel
Imports System.Configuration.Install
Imports System.Security
Imports System.Security.Policy
Imports System.Windows.Forms
<RunInstaller(True)> Public Class Installer1
    Inherits System.Configuration.Install.Installer


    Public Sub New()
        MyBase.New()

        'This call is required by the Designer.
        InitializeComponent()

    End Sub

    'Installer overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If (disposing) Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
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
        Me.components = New System.ComponentModel.Container()
    End Sub

    Public Overrides Sub Install(ByVal stateSaver As System.Collections.IDictionary)

        MyBase.Install(stateSaver)
        Try
            ' Create a new CodeGroup
            Dim pLevel As PolicyLevel = Nothing
            Dim appName As String = ""

            'Find the Machine Policy Level
            Dim enumerator As IEnumerator = SecurityManager.PolicyHierarchy()
            While enumerator.MoveNext()
                Dim level As PolicyLevel = CType(enumerator.Current, PolicyLevel)
                If level.Label = "Machine" Then
                    pLevel = level
                    Exit While
                End If
            End While

            'Make sure there is a PolicyLevel
            If pLevel Is Nothing Then
                Throw New ApplicationException("Could not find Machine Policy level. Code Access Security is not configured for this application.")
            End If

            ' Create a CodeGroup to Grant FullTrust permissions to our Add-In
            ' to allow registration of the add-in dll

            ' get the permission set named FullTrust
            Dim permSet As New NamedPermissionSet("FullTrust")

            ' Get dll path
            appName = Context.Parameters("assemblypath")

            Dim url As String = ""
            Dim temp As String = appName

            Dim index As Integer = temp.LastIndexOf("\")
            url = temp.Substring(0, index)
            If Not url.EndsWith("\") Then
                url = url & "\"
            End If

            url = url & ""

            url = url & "*"


            '        '// create the code group with a url membership condition and the FullTrust named permission set
            Dim urlCond As New UrlMembershipCondition(url)

            Dim policyStatement As New PolicyStatement(permSet)
            Dim codeGroup As New UnionCodeGroup(urlCond, policyStatement)

            ' this is the description that is displayed in the .Net Configuration tool
            codeGroup.Description = "VSTO Permissions for Sample Vendor Plugins"
            codeGroup.Name = "Sample Vendor"

            'Add the CodeGroup to the machine level
            pLevel.RootCodeGroup.AddChild(codeGroup)

            'Save the grant
            SecurityManager.SavePolicy()

        Catch exx As Exception
            MessageBox.Show("Ex1:" + exx.ToString(), "Installer error")
            If Not TypeOf exx Is NotSupportedException Then Throw

        End Try

    End Sub


End Class
