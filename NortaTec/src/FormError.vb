''' <summary>
''' Declares the class with an empty body, so it adds no behaviour.
''' </summary>
Public Class FormError

End Class
