''' <summary>
''' Empty class with no members, no declared base type and no behavior.
''' </summary>
Public Class form

End Class
