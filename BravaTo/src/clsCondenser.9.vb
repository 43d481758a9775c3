' Adds a write-only Boolean property to clsCondenser that stores its value in bShowDebugMsg.
#Region "Option Statemetnts"
Option Strict On
Option Explicit On
#End Region

#Region "Classes"


Partial Public Class clsCondenser
    Public WriteOnly Property ShowDebugMsg() As Boolean
        Set(value As Boolean)
            ' Without a getter, callers cannot read this flag back through the property.
            bShowDebugMsg = value
        End Set
    End Property

End Class


#End Region 'Classes
