' Declares part of the main Windows Forms window: designer-tracked labels, text boxes, a group
' box, a tab page and two menu strip entries, plus form-level fields for starting numeric and text
' values, loop counters and a message-box result. The WithEvents declarations let other parts of
' this partial class attach handlers with Handles clauses. Friend access lets other code in the
' assembly read and write the boxes directly. An import of the ANSI SetDefaultPrinter entry point
' from winspool.drv changes the user's default printer by name.
Imports CoilEngine.Business_Layer
Imports CoilEngine.Conversions
Imports CoilEngine
Imports CoilEngine.AHRI410
Imports CoilEngine.AHRI210_240
Imports CoilEngine.AHRI460
Imports NortaTec.TubePrintHeader
Imports JalleLor.Memory
Imports System.Runtime.CompilerServices
Imports JalleLor
Imports System.Xml.Serialization
Imports System.Deployment.Application


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MainFrm
    Inherits System.Windows.Forms.Form

	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' Declared Public without WithEvents, so code outside the form can reach it, but no Handles
	''' clause can bind to its events.
	''' </summary>
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents Label59 As System.Windows.Forms.Label
	Friend WithEvents sel_txRPD As System.Windows.Forms.TextBox
	Friend WithEvents Label60 As System.Windows.Forms.Label
	Friend WithEvents sel_txAPD As System.Windows.Forms.TextBox
	Friend WithEvents Label68 As System.Windows.Forms.Label
	Friend WithEvents sel_txHeatRejection As System.Windows.Forms.TextBox
	Friend WithEvents Label73 As System.Windows.Forms.Label
	Friend WithEvents sel_txLDB As System.Windows.Forms.TextBox
	Friend WithEvents Label74 As System.Windows.Forms.Label
	Friend WithEvents sel_txStandardCFM As System.Windows.Forms.TextBox
	Friend WithEvents Label75 As System.Windows.Forms.Label
	Friend WithEvents sel_txNumCircuits As System.Windows.Forms.TextBox
	Friend WithEvents Label76 As System.Windows.Forms.Label
	Friend WithEvents sel_txFpi As System.Windows.Forms.TextBox
	Friend WithEvents Label77 As System.Windows.Forms.Label
	Friend WithEvents sel_txRows As System.Windows.Forms.TextBox
	Friend WithEvents Label78 As System.Windows.Forms.Label
	Friend WithEvents sel_txLiqTempSc2 As System.Windows.Forms.TextBox
	Friend WithEvents sel_txLiqTempSc As System.Windows.Forms.TextBox
	Friend WithEvents Label79 As System.Windows.Forms.Label
	Friend WithEvents rec_grpParameters As System.Windows.Forms.GroupBox
	Friend WithEvents TabReclaim As System.Windows.Forms.TabPage
	Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Most rec_ boxes come in pairs whose second member has a 2 suffix, such as rec_txConnLL and
	''' rec_txConnLL2, so renaming one side of a pair breaks that naming pattern.
	''' </summary>
	Friend WithEvents rec_txTargetCondLoad2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txTargetCondLoad As System.Windows.Forms.TextBox
	Friend WithEvents Label80 As System.Windows.Forms.Label
	Friend WithEvents rec_txFloodCharge2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txFloodCharge As System.Windows.Forms.TextBox
	Friend WithEvents rec_txTotalCharge2 As System.Windows.Forms.TextBox
	Friend WithEvents Label81 As System.Windows.Forms.Label
	Friend WithEvents rec_txCoilCharge2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txTotalCharge As System.Windows.Forms.TextBox
	Friend WithEvents rec_txConnHG2 As System.Windows.Forms.TextBox
	Friend WithEvents Label82 As System.Windows.Forms.Label
	Friend WithEvents rec_txConnLL2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txCoilCharge As System.Windows.Forms.TextBox
	Friend WithEvents Label83 As System.Windows.Forms.Label
	Friend WithEvents rec_txTargetQual2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txConnHG As System.Windows.Forms.TextBox
	Friend WithEvents rec_txTargetFlowRate2 As System.Windows.Forms.TextBox
	Friend WithEvents Label84 As System.Windows.Forms.Label
	Friend WithEvents rec_txTargetTHR2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txConnLL As System.Windows.Forms.TextBox
	Friend WithEvents rec_txGlide2 As System.Windows.Forms.TextBox
	Friend WithEvents Label85 As System.Windows.Forms.Label
	Friend WithEvents rec_txRefTempLvg2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txRPD2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txAPD2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txTargetQual As System.Windows.Forms.TextBox
	Friend WithEvents rec_txHeatRejection2 As System.Windows.Forms.TextBox
	Friend WithEvents Label87 As System.Windows.Forms.Label
	Friend WithEvents rec_txLDB2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txTargetFlowRate As System.Windows.Forms.TextBox
	Friend WithEvents rec_txStandardCFM2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txNumCircuits2 As System.Windows.Forms.TextBox
	Friend WithEvents Label88 As System.Windows.Forms.Label
	Friend WithEvents rec_txFpi2 As System.Windows.Forms.TextBox
	Friend WithEvents rec_txTargetTHR As System.Windows.Forms.TextBox
	Friend WithEvents rec_txRows2 As System.Windows.Forms.TextBox
	Friend WithEvents Label89 As System.Windows.Forms.Label
	Friend WithEvents rec_txGlide As System.Windows.Forms.TextBox
	Friend WithEvents Label90 As System.Windows.Forms.Label
	Friend WithEvents rec_txRefTempLvg As System.Windows.Forms.TextBox
	Friend WithEvents Label91 As System.Windows.Forms.Label
	Friend WithEvents rec_txRPD As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ReportInSIUnitsToolStripMenuItem As ToolStripMenuItem

#Region "Declares Const, Variable, API"

    ''' <summary>
    ''' As an Int16 constant, the value must stay between -32768 and 32767, and the compiler
    ''' substitutes it wherever it is used.
    ''' </summary>
    Private Const cstCircuitWidth As Int16 = 7260

    ''' <summary>
    ''' A Byte holds only 0 through 255, so with default integer checks, assigning 256 raises an
    ''' OverflowException.
    ''' </summary>
    Dim iniQty As Byte
    ''' <summary>
    ''' One As clause applies to every name in the list, so all four are Int16, including the
    ''' counters i and j; counting past 32767 overflows them.
    ''' </summary>
    Dim iniFPI, j, i, intMsgRtn As Int16 'Integers
    ''' <summary>
    ''' Every name in this list is Single, which keeps about seven significant digits.
    ''' </summary>
    Dim iniFinH, iniFinL, iniRows, iniCFM, iniTubeWall As Single 'Singles
    Dim iniElevation, iniSuctTemp, iniEWB, iniEDB, iniEnteringLWTGPM As Single
    Dim iniEWT, iniSHSCTemp As Single
    ''' <summary>
    ''' Class-level Single fields start at 0 until code assigns them.
    ''' </summary>
    Dim minARIVal, minVal, maxVal, maxARIVal As Single
    ''' <summary>
    ''' Class-level strings start as Nothing, not as an empty string, until assigned.
    ''' </summary>
    Dim strMsgTitle, strMsgtxt As String 'Strings
    Dim iniFinMaterial, iniFinThickness, iniFluid As String
    Dim iniTubeType, iniTubeDia, iniFinType, strTubeSurface As String

    ''' <summary>
    ''' Typed as the base Control class, so it can refer to any kind of control on the form.
    ''' </summary>
    Dim CoilControl As Control 'Control

    ''' <summary>
    ''' Both fields are Public and stay Nothing until code elsewhere assigns them.
    ''' </summary>
    Public xmlSettings As XMLSetting
    Public updater As Updater

    ''' <summary>
    ''' Declare Ansi marshals pszPrinter as an ANSI string to match the A entry point. The call
    ''' returns False when it fails, for example when Windows does not recognize the printer name.
    ''' </summary>
    Public Declare Ansi Function SetDefaultPrinter Lib "winspool.drv" Alias "SetDefaultPrinterA" (ByVal pszPrinter As String) As Boolean

#End Region

End Class
