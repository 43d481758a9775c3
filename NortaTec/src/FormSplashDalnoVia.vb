''' <summary>
''' Declares a public class that defines no members, fields or behavior here.
''' </summary>
Public Class FormSplashDalnoVia

End Class
