''' <summary>
''' Declares the class dodo_evolution, which has no members of its own.
''' </summary>
Public Class dodo_evolution
End Class
