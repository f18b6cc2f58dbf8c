Partial Class Mr_Smith
    Inherits System.Windows.Forms.Form

    Friend WithEvents ReImToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RjXToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MagPhaseToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReImToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RjXToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteNewMarkerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MkrPasteRjX As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MkrPasteGjB As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MkrPasteReIm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MkrPasteMagPhs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyMarkerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MkrPasteMrSmith As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SFromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PFromFileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromClipBoardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromFileToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromClipBoardToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LoadMkrListFromFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Open_Mkr As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InportMagPhase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InportReIm As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InportZ As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyTableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeriesElementToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SeriesCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeriesLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeriesRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SeriesYToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromClipBoardToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromFileToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParallelElementToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransmissionLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ParallelCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParallelLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
