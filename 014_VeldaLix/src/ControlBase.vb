''' <summary>
''' Empty class with no members, state or behavior of its own.
''' </summary>
Public Class ControlBase

End Class
