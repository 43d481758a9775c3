' Lets callers set, but never read, the flag kept in bShowDebugMsg.
Option Explicit On
Option Strict On

Partial Public Class clsFluid

    Public WriteOnly Property ShowDebugMsg() As Boolean
        Set(ByVal Value As Boolean)
            bShowDebugMsg = Value
        End Set
    End Property

End Class
