' Declares part of the MainFrm form, namely a status label and four label and text box pairs.
' WithEvents lets methods subscribe to these controls' events through Handles clauses.
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    Public WithEvents adv_lbStatus As System.Windows.Forms.Label
    Public WithEvents rec_lbFlowRate As System.Windows.Forms.Label
    Public WithEvents rec_lbTHR As System.Windows.Forms.Label
    Public WithEvents rec_lbCondLoad As System.Windows.Forms.Label
    ''' <summary>
    ''' Each rec_tx text box pairs with the rec_lb label that has the same suffix.
    ''' </summary>
    Public WithEvents rec_txFlowRate As System.Windows.Forms.TextBox
    Public WithEvents rec_txTHR As System.Windows.Forms.TextBox
    Public WithEvents rec_txCondLoad As System.Windows.Forms.TextBox
    Public WithEvents rec_txMaxRefPD As System.Windows.Forms.TextBox
    Public WithEvents rec_lbMaxRefPD As System.Windows.Forms.Label
End Class
