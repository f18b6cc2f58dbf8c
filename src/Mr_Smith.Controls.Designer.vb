Partial Class Mr_Smith
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created when the form is built, before InitializeComponent, so its size is fixed from
    ''' Mr_Smith_common.SmithChartX and SmithChartY at that moment; later changes to those values do
    ''' not resize it.
    ''' </summary>
    Friend SmithChart As New Bitmap(Mr_Smith_common.SmithChartX, Mr_Smith_common.SmithChartY)
    ''' <summary>
    ''' Because these fields are WithEvents, assigning a new instance moves every Handles-bound
    ''' handler from the old object to the new one.
    ''' </summary>
    Friend WithEvents ParallelRToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ParallelZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromClipBoardToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FromFileToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByPhysicalLengthmToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByWaveLengthλToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ByPhasedegToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' 必要なデザイナー変数です。
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent assigns it, so no code may touch
    ''' a control before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 使用中のリソースをすべてクリーンアップします。
    ''' </summary>
    ''' <param name="disposing">マネージド リソースを破棄する場合は true を、破棄しない場合は false を指定します。</param>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' A False value means the call came from the finalizer, where other managed objects may
        ' already be gone, so the container is disposed only on an explicit Dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs last so the base form releases its handle and child controls after the designer
        ' components.
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Condition As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MouseMarkerFrame As System.Windows.Forms.GroupBox
    Friend WithEvents MouseMarker As System.Windows.Forms.Label
    Friend WithEvents Markers As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MarkerType As System.Windows.Forms.GroupBox
    Friend WithEvents SelectZmarker As System.Windows.Forms.RadioButton
    Friend WithEvents SelectYmarker As System.Windows.Forms.RadioButton
    Friend WithEvents SelectGmarker As System.Windows.Forms.RadioButton
    Friend WithEvents SelectSmarker As System.Windows.Forms.RadioButton
    Friend WithEvents SelectNormarize As System.Windows.Forms.CheckBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MarkerList As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ChangeCondition As System.Windows.Forms.Button
    Friend WithEvents frequency As System.Windows.Forms.ComboBox
    Friend WithEvents SelectReIm As System.Windows.Forms.CheckBox
    Friend WithEvents StaFrq As System.Windows.Forms.Label
    Friend WithEvents StpFrq As System.Windows.Forms.Label
    Friend WithEvents Zo As System.Windows.Forms.Label
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents PrintDialog1 As System.Windows.Forms.PrintDialog
    Friend WithEvents PageSetupDialog1 As System.Windows.Forms.PageSetupDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
End Class
