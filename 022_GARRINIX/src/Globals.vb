''' <summary>
''' Provides access to Visual Studio Tools for Office objects
''' that extend the application object.
''' </summary>
<System.Diagnostics.DebuggerNonUserCode()> _
<System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
Friend NotInheritable Class Globals

    ''' <summary>
    ''' Provides access to the ThisAddIn object.
    ''' </summary>
    Private Shared _ThisAddIn As ThisAddIn

    ''' <summary>
    ''' Provides access to the Ribbon object.
    ''' </summary>
    Private Shared _ThisRibbonCollection As ThisRibbonCollection

    ''' <summary>
    ''' Private so the class is never instantiated; only its shared members are used.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Gets or sets the instance of the ThisAddIn object.
    ''' </summary>
    Friend Shared Property ThisAddIn() As ThisAddIn
        Get
            Return _ThisAddIn
        End Get
        Set(ByVal value As ThisAddIn)
            ' Assigning Nothing while unset keeps it unset, so a later assignment still succeeds.
            If _ThisAddIn Is Nothing Then
                _ThisAddIn = value
            Else
                ' Any later assignment throws, even with the same object or Nothing.
                Throw New NotSupportedException
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets an instance of the ThisRibbonCollection object.
    ''' </summary>
    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            ' Created on first read; every later read returns that same instance.
            If _ThisRibbonCollection Is Nothing Then
                _ThisRibbonCollection = New ThisRibbonCollection
            End If
            Return _ThisRibbonCollection
        End Get
    End Property

End Class
