Partial Class MainFrm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabStandard As System.Windows.Forms.TabPage
    Friend WithEvents TabCXAdv As System.Windows.Forms.TabPage
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents adv_txFinL As System.Windows.Forms.TextBox
    Public WithEvents adv_txFinH As System.Windows.Forms.TextBox
    Public WithEvents adv_cbMode As System.Windows.Forms.ComboBox
    Public WithEvents adv_cbConnType As System.Windows.Forms.ComboBox
    Public WithEvents adv_cbRows As System.Windows.Forms.ComboBox
    Public WithEvents adv_cbFinThickness As System.Windows.Forms.ComboBox
    Public WithEvents adv_cbFinMatl As System.Windows.Forms.ComboBox
    Public WithEvents adv_cbFpi As System.Windows.Forms.ComboBox
    Public WithEvents adv_cbTubeWall As System.Windows.Forms.ComboBox
    Public WithEvents adv_cbTubeDia As System.Windows.Forms.ComboBox
    Public WithEvents adv_cbFlowType As System.Windows.Forms.ComboBox
    Public WithEvents adv_cbFinType As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents adv_lbNumCircuits As System.Windows.Forms.Label
    Public WithEvents adv_lbRows As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents adv_lbFpi As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents adv_lbFlowType As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents adv_txTotalBTU As System.Windows.Forms.TextBox
    Public WithEvents adv_txFluidPD As System.Windows.Forms.TextBox
    Public WithEvents adv_txLDB As System.Windows.Forms.TextBox
    Public WithEvents adv_txFaceVel As System.Windows.Forms.TextBox
    Public WithEvents adv_txAPD As System.Windows.Forms.TextBox
    Public WithEvents adv_txNumCircuits As System.Windows.Forms.TextBox
    Public WithEvents adv_txLeavingLWTGPM As System.Windows.Forms.TextBox
    Public WithEvents Label47 As System.Windows.Forms.Label
    Public WithEvents Label53 As System.Windows.Forms.Label
    Public WithEvents adv_lbLWTUnits As System.Windows.Forms.Label
    Public WithEvents adv_lbFluidPDUnits As System.Windows.Forms.Label
    Public WithEvents adv_lbLeavingLWTGPM As System.Windows.Forms.Label
    Public WithEvents adv_lbFaceVel2 As System.Windows.Forms.Label
    Public WithEvents adv_lbTotalBTU As System.Windows.Forms.Label
    Public WithEvents adv_lbLDB As System.Windows.Forms.Label
    Public WithEvents adv_lbLDBUnits As System.Windows.Forms.Label
    Public WithEvents adv_lbFaceVel As System.Windows.Forms.Label
    Public WithEvents Label65 As System.Windows.Forms.Label
    Public WithEvents Label66 As System.Windows.Forms.Label
    Public WithEvents Label67 As System.Windows.Forms.Label
    Public WithEvents Label69 As System.Windows.Forms.Label
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnAdvRun As System.Windows.Forms.Button
    Public WithEvents adv_txVaporTemp As System.Windows.Forms.TextBox
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents adv_optSCFM As System.Windows.Forms.RadioButton

#End Region

End Class
