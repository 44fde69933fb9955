''' <summary>
''' Keeps shared references to the add-in instance, which can be set only once, and to a ribbon
''' collection that is created when first read.
''' </summary>
<Global.System.Diagnostics.DebuggerNonUserCode(), _
 Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Tools.Office.ProgrammingModel.dll", "9.0.0.0")> _
Friend NotInheritable Class Globals

    Private Shared _ThisAddIn As ThisAddIn
    Private Shared _ThisRibbonCollection As ThisRibbonCollection

    ''' <summary>
    ''' The private constructor blocks instances, so all access goes through the shared members.
    ''' </summary>
    Private Sub New()
    End Sub

    Friend Shared Property ThisAddIn() As ThisAddIn
        Get
            Return _ThisAddIn
        End Get
        Set(ByVal value As ThisAddIn)
            ' A set succeeds only while the field is Nothing, so assigning Nothing leaves the
            ' field open for a later assignment; any set after a non-Nothing value throws
            ' NotSupportedException.
            If _ThisAddIn Is Nothing Then
                _ThisAddIn = value
            Else
                Throw New System.NotSupportedException()
            End If
        End Set
    End Property

    Friend Shared ReadOnly Property Ribbons() As ThisRibbonCollection
        Get
            ' The first read creates the collection, and later reads return that same instance.
            If _ThisRibbonCollection Is Nothing Then
                _ThisRibbonCollection = New ThisRibbonCollection
            End If
            Return _ThisRibbonCollection
        End Get
    End Property

End Class
