Partial Class Mr_Smith
    Inherits System.Windows.Forms.Form

    Friend Shared MaskFrqLocusRedraw As Boolean = False

    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Timer3 As Timer
    Friend WithEvents MainWindowContextMenuStrip As ContextMenuStrip
    Friend WithEvents CopyChartToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MarkersContextMenuStrip As ContextMenuStrip
    Friend WithEvents CopyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AllMarkersToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ActiveMarkerToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OperationCodesToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents DeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ConnectToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ChangeChartToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImpedanceChartToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AdmittanceChartToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImmitanceChartToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ScaleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SWRScaleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SWRDrawToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SWREraseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents QScaleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents QDrawToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents QEraseToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportedScaleToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ImportedScaleDeleteToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MainMenu1 As MenuStrip
    Friend WithEvents M_program As ToolStripMenuItem
    Friend WithEvents All_Clear As ToolStripMenuItem
    Friend WithEvents SaveMkrForFile As ToolStripMenuItem
    Friend WithEvents SaveMkrForFileAsNewName As ToolStripMenuItem
    Friend WithEvents MenuItem12 As ToolStripSeparator
    Friend WithEvents PageSetup As ToolStripMenuItem
    Friend WithEvents PrintPreview As ToolStripMenuItem
    Friend WithEvents HardCopy As ToolStripMenuItem
    Friend WithEvents MenuItem13 As ToolStripSeparator
    Friend WithEvents All_End As ToolStripMenuItem
    Friend WithEvents M_marker As ToolStripMenuItem
    Friend WithEvents Pset_Z As ToolStripMenuItem
    Friend WithEvents Pset_Y As ToolStripMenuItem
    Friend WithEvents Pset_S11 As ToolStripMenuItem
    Friend WithEvents MenuItem8 As ToolStripSeparator
    Friend WithEvents EraseMarker As ToolStripMenuItem
    Friend WithEvents Edit_Marker As ToolStripMenuItem
    Friend WithEvents M_Rotate As ToolStripMenuItem
    Friend WithEvents SerialElement As ToolStripMenuItem
    Friend WithEvents Rotate_SX As ToolStripMenuItem
    Friend WithEvents MenuItem6 As ToolStripSeparator

End Class
