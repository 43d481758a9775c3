Partial Friend Class MainFrm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Owned components are released only on an explicit Dispose. From the finalizer (Disposing
        ' False) they may already be finalized.
        If Disposing Then
            ' components stays Nothing unless a container was created, so this guard prevents a
            ' NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Base cleanup runs last, on both paths.
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    ''' <summary>
    ''' WithEvents lets Handles clauses bind here, and assigning a new item moves those handlers to
    ''' it.
    ''' </summary>
    Public WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuJobOpen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSave As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSeparator1a As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintBatch As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrintSavedJob As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPsychometricChart As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSeparator2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip

    Dim initialRun As Boolean = True
    Dim startupDone As Boolean = False
    Public showUpdateNotice As String = ""

End Class
