Partial Class MainFrm
    Inherits System.Windows.Forms.Form

    Public WithEvents cbRows As System.Windows.Forms.ComboBox
    Public WithEvents txQuantity As System.Windows.Forms.TextBox
    Public WithEvents cbFinThickness As System.Windows.Forms.ComboBox
    Public WithEvents cbFinMaterial As System.Windows.Forms.ComboBox
    Public WithEvents cbFpi As System.Windows.Forms.ComboBox
    Public WithEvents cbTubeWall As System.Windows.Forms.ComboBox
    Public WithEvents cbTubeSurface As System.Windows.Forms.ComboBox
    Public WithEvents cbTubeDia As System.Windows.Forms.ComboBox
    Public WithEvents cbDuty As System.Windows.Forms.ComboBox
    Public WithEvents cbFinType As System.Windows.Forms.ComboBox
    Public WithEvents cbTubeType As System.Windows.Forms.ComboBox
    Public WithEvents lbCircuiting As System.Windows.Forms.Label
    Public WithEvents lbFinUnits As System.Windows.Forms.Label
    Public WithEvents lbFLUnits As System.Windows.Forms.Label
    Public WithEvents lbFHUnits As System.Windows.Forms.Label
    Public WithEvents lbCasing As System.Windows.Forms.Label
    Public WithEvents lbHand As System.Windows.Forms.Label
    Public WithEvents lbConnection As System.Windows.Forms.Label
    Public WithEvents lbRow As System.Windows.Forms.Label
    Public WithEvents lbFinL As System.Windows.Forms.Label
    Public WithEvents lbFinH As System.Windows.Forms.Label
    Public WithEvents lbQuantity As System.Windows.Forms.Label
    Public WithEvents lbFinThickness As System.Windows.Forms.Label
    Public WithEvents lbMaterial As System.Windows.Forms.Label
    Public WithEvents lbFpi As System.Windows.Forms.Label
    Public WithEvents lbTubeType As System.Windows.Forms.Label
    Public WithEvents lbTubeDia As System.Windows.Forms.Label
    Public WithEvents lbPrgmMode As System.Windows.Forms.Label
    Public WithEvents lbCoilDuty As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents lbTubeWall As System.Windows.Forms.Label
    Public WithEvents lbTubeSurface As System.Windows.Forms.Label
    Public WithEvents lbFinType As System.Windows.Forms.Label
    Public WithEvents frEntering As System.Windows.Forms.GroupBox
    Public WithEvents FluidFoulingInterior As System.Windows.Forms.TextBox
    Public WithEvents FluidFoulingLable As System.Windows.Forms.Label
    Public WithEvents txSHVapTemp As System.Windows.Forms.TextBox
    Public WithEvents optSCFM As System.Windows.Forms.RadioButton
    Public WithEvents optACFM As System.Windows.Forms.RadioButton
    Public WithEvents cbFluid As System.Windows.Forms.ComboBox
    Public WithEvents txEnteringLWTGPM As System.Windows.Forms.TextBox
    Public WithEvents txEWT As System.Windows.Forms.TextBox
    Public WithEvents txFluidWeight As System.Windows.Forms.TextBox
    Public WithEvents txEWB As System.Windows.Forms.TextBox
End Class
