''' <summary>
''' Declares InfoFrm with no fields, methods or event handlers of its own.
''' </summary>
Public Class InfoFrm

End Class
