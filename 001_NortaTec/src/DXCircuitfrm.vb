''' <summary>
''' Circuit loading, face split, TXV and hot gas bypass of a DX coil ("SELECT CIRCUIT").
''' </summary>
Friend Class DXCircuitfrm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.Text = "DX Circuiting"
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

End Class
