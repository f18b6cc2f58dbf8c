Option Strict Off
Option Explicit On
Partial Class Mr_Smith
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Mr_Smith))
        Me.Condition = New System.Windows.Forms.GroupBox()
        Me.Zo = New System.Windows.Forms.Label()
        Me.StpFrq = New System.Windows.Forms.Label()
        Me.StaFrq = New System.Windows.Forms.Label()
        Me.frequency = New System.Windows.Forms.ComboBox()
        Me.ChangeCondition = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MouseMarkerFrame = New System.Windows.Forms.GroupBox()
        Me.MouseMarker = New System.Windows.Forms.Label()
        Me.Markers = New System.Windows.Forms.GroupBox()
        Me.MarkerType = New System.Windows.Forms.GroupBox()
        Me.SelectReIm = New System.Windows.Forms.CheckBox()
        Me.SelectSmarker = New System.Windows.Forms.RadioButton()
        Me.SelectNormarize = New System.Windows.Forms.CheckBox()
        Me.SelectGmarker = New System.Windows.Forms.RadioButton()
        Me.SelectYmarker = New System.Windows.Forms.RadioButton()
        Me.SelectZmarker = New System.Windows.Forms.RadioButton()
        Me.MarkerList = New System.Windows.Forms.ListBox()
        Me.MarkersContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConnectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeriseElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.YToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromClipBoardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParallelElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.CToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromClipBoardToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransmitionLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByPhysicalLengthmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByWaveLengthλToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByPhasedegToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllMarkersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiveMarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OperationCodesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Splitter2 = New System.Windows.Forms.Splitter()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer3 = New System.Windows.Forms.Timer(Me.components)
        Me.MainWindowContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConnectToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeriesElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.XToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SeriesCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeriesLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeriesRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SeriesYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromClipBoardToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFileToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParallelElementToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ParallelCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParallelLToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParallelRToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParallelZToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromClipBoardToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFileToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransmissionLineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByPhysicalLengthmToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByWaveLengthλToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ByPhasedegToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteNewMarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChangeChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpedanceChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdmittanceChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImmitanceChartToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SWRScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SWRDrawToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SWREraseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QDrawToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.QEraseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportedScaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MagPhaseToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReImToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RjXToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportedScaleDeleteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FullPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.M_program = New System.Windows.Forms.ToolStripMenuItem()
        Me.All_Clear = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadMkrListFromFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.Open_Mkr = New System.Windows.Forms.ToolStripMenuItem()
        Me.InportMagPhase = New System.Windows.Forms.ToolStripMenuItem()
        Me.InportReIm = New System.Windows.Forms.ToolStripMenuItem()
        Me.InportZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.FrequencyTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMkrForFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMkrForFileAsNewName = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem12 = New System.Windows.Forms.ToolStripSeparator()
        Me.PageSetup = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrintPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.HardCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem13 = New System.Windows.Forms.ToolStripSeparator()
        Me.All_End = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_marker = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pset_Z = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pset_Y = New System.Windows.Forms.ToolStripMenuItem()
        Me.Pset_S11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportMkrToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromFileToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FromClipBoadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MkrPasteRjX = New System.Windows.Forms.ToolStripMenuItem()
        Me.MkrPasteGjB = New System.Windows.Forms.ToolStripMenuItem()
        Me.MkrPasteReIm = New System.Windows.Forms.ToolStripMenuItem()
        Me.MkrPasteMagPhs = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem8 = New System.Windows.Forms.ToolStripSeparator()
        Me.CopyMarkerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MkrPasteMrSmith = New System.Windows.Forms.ToolStripMenuItem()
        Me.EraseMarker = New System.Windows.Forms.ToolStripMenuItem()
        Me.Edit_Marker = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Rotate = New System.Windows.Forms.ToolStripMenuItem()
        Me.SerialElement = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_SX = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem6 = New System.Windows.Forms.ToolStripSeparator()
        Me.Rotate_SC = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_SL = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_SR = New System.Windows.Forms.ToolStripMenuItem()
        Me.SYToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SFromClipBoardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SFromFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PararelElement = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_PX = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem7 = New System.Windows.Forms.ToolStripSeparator()
        Me.Rotare_PC = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_PL = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_PR = New System.Windows.Forms.ToolStripMenuItem()
        Me.PZToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PFromClipBoardToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PFromFileToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_Line = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_Line_M = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_Line_W = New System.Windows.Forms.ToolStripMenuItem()
        Me.Rotate_Line_P = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_Circle = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircleConstR = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircleConstG = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircleConstX = New System.Windows.Forms.ToolStripMenuItem()
        Me.CircleConstB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConjugatePoint = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CircleConstSWR = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.EraseCarsor = New System.Windows.Forms.ToolStripMenuItem()
        Me.EraseCircleR = New System.Windows.Forms.ToolStripMenuItem()
        Me.EraseCircleG = New System.Windows.Forms.ToolStripMenuItem()
        Me.EraseCircleX = New System.Windows.Forms.ToolStripMenuItem()
        Me.EraseCircleB = New System.Windows.Forms.ToolStripMenuItem()
        Me.EraseConj = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem3 = New System.Windows.Forms.ToolStripSeparator()
        Me.EraseCircleSWR = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_option = New System.Windows.Forms.ToolStripMenuItem()
        Me.Z_chart = New System.Windows.Forms.ToolStripMenuItem()
        Me.Y_chart = New System.Windows.Forms.ToolStripMenuItem()
        Me.I_chart = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem4 = New System.Windows.Forms.ToolStripSeparator()
        Me.SWRcursor = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrawSWRCircle = New System.Windows.Forms.ToolStripMenuItem()
        Me.EraseSWRCircle = New System.Windows.Forms.ToolStripMenuItem()
        Me.Qcursor = New System.Windows.Forms.ToolStripMenuItem()
        Me.DrawQcursor = New System.Windows.Forms.ToolStripMenuItem()
        Me.EraseQcursor = New System.Windows.Forms.ToolStripMenuItem()
        Me.S_Imported = New System.Windows.Forms.ToolStripMenuItem()
        Me.MagPhaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReImToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RjXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EraseImportCsr = New System.Windows.Forms.ToolStripMenuItem()
        Me.M_tool = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyChart = New System.Windows.Forms.ToolStripMenuItem()
        Me.Chart2ClipBoard = New System.Windows.Forms.ToolStripMenuItem()
        Me.MarkersTable2ClipBoard = New System.Windows.Forms.ToolStripMenuItem()
        Me.AllMarkers2ClipBoard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActiveMarker2Clipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.OperationCoads2ClipBoard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CalculatingConditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontAndColorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefoultSettingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.Help_Mr_Smith = New System.Windows.Forms.ToolStripMenuItem()
        Me.Info_Ver = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuthenticationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MainWindowPanel = New System.Windows.Forms.Panel()
        Me.MainWindow = New System.Windows.Forms.PictureBox()
        Me.Condition.SuspendLayout()
        Me.MouseMarkerFrame.SuspendLayout()
        Me.Markers.SuspendLayout()
        Me.MarkerType.SuspendLayout()
        Me.MarkersContextMenuStrip.SuspendLayout()
        Me.MainWindowContextMenuStrip.SuspendLayout()
        Me.MainMenu1.SuspendLayout()
        Me.MainWindowPanel.SuspendLayout()
        CType(Me.MainWindow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Condition
        '
        Me.Condition.Controls.Add(Me.Zo)
        Me.Condition.Controls.Add(Me.StpFrq)
        Me.Condition.Controls.Add(Me.StaFrq)
        Me.Condition.Controls.Add(Me.frequency)
        Me.Condition.Controls.Add(Me.ChangeCondition)
        Me.Condition.Controls.Add(Me.Label8)
        Me.Condition.Controls.Add(Me.Label9)
        Me.Condition.Controls.Add(Me.Label4)
        Me.Condition.Controls.Add(Me.Label7)
        Me.Condition.Controls.Add(Me.Label5)
        Me.Condition.Controls.Add(Me.Label3)
        Me.Condition.Controls.Add(Me.Label2)
        Me.Condition.Controls.Add(Me.Label1)
        Me.Condition.Location = New System.Drawing.Point(433, 32)
        Me.Condition.Name = "Condition"
        Me.Condition.Size = New System.Drawing.Size(203, 120)
        Me.Condition.TabIndex = 1
        Me.Condition.TabStop = False
        Me.Condition.Text = "Condition"
        '
        'Zo
        '
        Me.Zo.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Zo.Location = New System.Drawing.Point(32, 91)
        Me.Zo.Name = "Zo"
        Me.Zo.Size = New System.Drawing.Size(60, 16)
        Me.Zo.TabIndex = 18
        Me.Zo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StpFrq
        '
        Me.StpFrq.Location = New System.Drawing.Point(96, 64)
        Me.StpFrq.Name = "StpFrq"
        Me.StpFrq.Size = New System.Drawing.Size(64, 16)
        Me.StpFrq.TabIndex = 17
        Me.StpFrq.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'StaFrq
        '
        Me.StaFrq.Location = New System.Drawing.Point(96, 48)
        Me.StaFrq.Name = "StaFrq"
        Me.StaFrq.Size = New System.Drawing.Size(64, 16)
        Me.StaFrq.TabIndex = 16
        Me.StaFrq.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frequency
        '
        Me.frequency.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.frequency.Location = New System.Drawing.Point(80, 21)
        Me.frequency.Name = "frequency"
        Me.frequency.Size = New System.Drawing.Size(84, 26)
        Me.frequency.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.frequency, "軌跡の表示周波数を選択します")
        '
        'ChangeCondition
        '
        Me.ChangeCondition.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChangeCondition.Location = New System.Drawing.Point(123, 88)
        Me.ChangeCondition.Name = "ChangeCondition"
        Me.ChangeCondition.Size = New System.Drawing.Size(60, 24)
        Me.ChangeCondition.TabIndex = 14
        Me.ChangeCondition.Text = "Change"
        Me.ToolTip1.SetToolTip(Me.ChangeCondition, "計算周波数とZoを変更します")
        '
        'Label8
        '
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label8.Location = New System.Drawing.Point(164, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(24, 16)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Hz"
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.Location = New System.Drawing.Point(16, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 16)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "△ : Start frq"
        '
        'Label4
        '
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label4.Location = New System.Drawing.Point(164, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(24, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Hz"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 16)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "× : Stop frq"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Symbol", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label5.Location = New System.Drawing.Point(93, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(24, 16)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "W"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(8, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(24, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Z0"
        '
        'Label2
        '
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.Label2.Location = New System.Drawing.Point(164, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(24, 16)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Hz"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "display frq"
        '
        'MouseMarkerFrame
        '
        Me.MouseMarkerFrame.Controls.Add(Me.MouseMarker)
        Me.MouseMarkerFrame.Location = New System.Drawing.Point(433, 158)
        Me.MouseMarkerFrame.Name = "MouseMarkerFrame"
        Me.MouseMarkerFrame.Size = New System.Drawing.Size(203, 43)
        Me.MouseMarkerFrame.TabIndex = 2
        Me.MouseMarkerFrame.TabStop = False
        Me.MouseMarkerFrame.Text = "Mouse Position"
        '
        'MouseMarker
        '
        Me.MouseMarker.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MouseMarker.Location = New System.Drawing.Point(16, 20)
        Me.MouseMarker.Name = "MouseMarker"
        Me.MouseMarker.Size = New System.Drawing.Size(168, 21)
        Me.MouseMarker.TabIndex = 0
        Me.MouseMarker.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Markers
        '
        Me.Markers.Controls.Add(Me.MarkerType)
        Me.Markers.Controls.Add(Me.MarkerList)
        Me.Markers.Controls.Add(Me.Label6)
        Me.Markers.Location = New System.Drawing.Point(433, 207)
        Me.Markers.Name = "Markers"
        Me.Markers.Size = New System.Drawing.Size(203, 244)
        Me.Markers.TabIndex = 3
        Me.Markers.TabStop = False
        Me.Markers.Text = "Markers"
        '
        'MarkerType
        '
        Me.MarkerType.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MarkerType.Controls.Add(Me.SelectReIm)
        Me.MarkerType.Controls.Add(Me.SelectSmarker)
        Me.MarkerType.Controls.Add(Me.SelectNormarize)
        Me.MarkerType.Controls.Add(Me.SelectGmarker)
        Me.MarkerType.Controls.Add(Me.SelectYmarker)
        Me.MarkerType.Controls.Add(Me.SelectZmarker)
        Me.MarkerType.Location = New System.Drawing.Point(20, 117)
        Me.MarkerType.Name = "MarkerType"
        Me.MarkerType.Size = New System.Drawing.Size(175, 115)
        Me.MarkerType.TabIndex = 2
        Me.MarkerType.TabStop = False
        Me.MarkerType.Text = "Marker type"
        '
        'SelectReIm
        '
        Me.SelectReIm.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SelectReIm.Location = New System.Drawing.Point(96, 67)
        Me.SelectReIm.Name = "SelectReIm"
        Me.SelectReIm.Size = New System.Drawing.Size(75, 16)
        Me.SelectReIm.TabIndex = 5
        Me.SelectReIm.Text = "(Re+jIm)"
        Me.ToolTip1.SetToolTip(Me.SelectReIm, "反射係数表示をRe+jIm表示に切り替えます")
        '
        'SelectSmarker
        '
        Me.SelectSmarker.Location = New System.Drawing.Point(8, 85)
        Me.SelectSmarker.Name = "SelectSmarker"
        Me.SelectSmarker.Size = New System.Drawing.Size(103, 28)
        Me.SelectSmarker.TabIndex = 3
        Me.SelectSmarker.Text = "SWR / Phase"
        Me.ToolTip1.SetToolTip(Me.SelectSmarker, "選択されたマーカをVSWR∠θで表示します")
        '
        'SelectNormarize
        '
        Me.SelectNormarize.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SelectNormarize.Location = New System.Drawing.Point(96, 31)
        Me.SelectNormarize.Name = "SelectNormarize"
        Me.SelectNormarize.Size = New System.Drawing.Size(75, 16)
        Me.SelectNormarize.TabIndex = 4
        Me.SelectNormarize.Text = "(Normalize)"
        Me.ToolTip1.SetToolTip(Me.SelectNormarize, "Zo(Yo)で正規化表示に切り替えます")
        '
        'SelectGmarker
        '
        Me.SelectGmarker.Location = New System.Drawing.Point(8, 61)
        Me.SelectGmarker.Name = "SelectGmarker"
        Me.SelectGmarker.Size = New System.Drawing.Size(103, 28)
        Me.SelectGmarker.TabIndex = 2
        Me.SelectGmarker.Text = "Reflection coefficient"
        Me.ToolTip1.SetToolTip(Me.SelectGmarker, "選択されたマーカを反射係数（dB∠θ）で表示します")
        '
        'SelectYmarker
        '
        Me.SelectYmarker.Location = New System.Drawing.Point(8, 37)
        Me.SelectYmarker.Name = "SelectYmarker"
        Me.SelectYmarker.Size = New System.Drawing.Size(103, 28)
        Me.SelectYmarker.TabIndex = 1
        Me.SelectYmarker.Text = "Admittance"
        Me.ToolTip1.SetToolTip(Me.SelectYmarker, "選択されたマーカをG+jBで表示します。")
        '
        'SelectZmarker
        '
        Me.SelectZmarker.Location = New System.Drawing.Point(8, 13)
        Me.SelectZmarker.Name = "SelectZmarker"
        Me.SelectZmarker.Size = New System.Drawing.Size(103, 28)
        Me.SelectZmarker.TabIndex = 0
        Me.SelectZmarker.Text = "Impedance"
        Me.ToolTip1.SetToolTip(Me.SelectZmarker, "選択されたマーカをR+jXで表示します")
        '
        'MarkerList
        '
        Me.MarkerList.ContextMenuStrip = Me.MarkersContextMenuStrip
        Me.MarkerList.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MarkerList.HorizontalExtent = 25
        Me.MarkerList.ItemHeight = 12
        Me.MarkerList.Location = New System.Drawing.Point(20, 35)
        Me.MarkerList.Name = "MarkerList"
        Me.MarkerList.ScrollAlwaysVisible = True
        Me.MarkerList.Size = New System.Drawing.Size(175, 76)
        Me.MarkerList.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.MarkerList, "操作するマーカを選択します")
        '
        'MarkersContextMenuStrip
        '
        Me.MarkersContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToolStripMenuItem, Me.CopyToolStripMenuItem, Me.DeleteToolStripMenuItem, Me.EditToolStripMenuItem})
        Me.MarkersContextMenuStrip.Name = "MarkersContextMenuStrip"
        Me.MarkersContextMenuStrip.Size = New System.Drawing.Size(119, 92)
        '
        'ConnectToolStripMenuItem
        '
        Me.ConnectToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeriseElementToolStripMenuItem, Me.ParallelElementToolStripMenuItem, Me.TransmitionLineToolStripMenuItem})
        Me.ConnectToolStripMenuItem.Name = "ConnectToolStripMenuItem"
        Me.ConnectToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.ConnectToolStripMenuItem.Text = "Connect"
        '
        'SeriseElementToolStripMenuItem
        '
        Me.SeriseElementToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.XToolStripMenuItem, Me.ToolStripSeparator1, Me.CToolStripMenuItem, Me.LToolStripMenuItem, Me.RToolStripMenuItem, Me.YToolStripMenuItem, Me.FromFileToolStripMenuItem, Me.FromClipBoardToolStripMenuItem})
        Me.SeriseElementToolStripMenuItem.Name = "SeriseElementToolStripMenuItem"
        Me.SeriseElementToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.SeriseElementToolStripMenuItem.Text = "Serise element"
        '
        'XToolStripMenuItem
        '
        Me.XToolStripMenuItem.Name = "XToolStripMenuItem"
        Me.XToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.XToolStripMenuItem.Text = "X..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(186, 6)
        '
        'CToolStripMenuItem
        '
        Me.CToolStripMenuItem.Name = "CToolStripMenuItem"
        Me.CToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.CToolStripMenuItem.Text = "Series C..."
        '
        'LToolStripMenuItem
        '
        Me.LToolStripMenuItem.Name = "LToolStripMenuItem"
        Me.LToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.LToolStripMenuItem.Text = "Series L..."
        '
        'RToolStripMenuItem
        '
        Me.RToolStripMenuItem.Name = "RToolStripMenuItem"
        Me.RToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.RToolStripMenuItem.Text = "Series R..."
        '
        'YToolStripMenuItem
        '
        Me.YToolStripMenuItem.Name = "YToolStripMenuItem"
        Me.YToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.YToolStripMenuItem.Text = "Series Y…"
        '
        'FromFileToolStripMenuItem
        '
        Me.FromFileToolStripMenuItem.Name = "FromFileToolStripMenuItem"
        Me.FromFileToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.FromFileToolStripMenuItem.Text = "Series from file..."
        '
        'FromClipBoardToolStripMenuItem
        '
        Me.FromClipBoardToolStripMenuItem.Enabled = False
        Me.FromClipBoardToolStripMenuItem.Name = "FromClipBoardToolStripMenuItem"
        Me.FromClipBoardToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.FromClipBoardToolStripMenuItem.Text = "Series from Clip board"
        '
        'ParallelElementToolStripMenuItem
        '
        Me.ParallelElementToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BToolStripMenuItem, Me.ToolStripSeparator2, Me.CToolStripMenuItem1, Me.LToolStripMenuItem1, Me.RToolStripMenuItem1, Me.ZToolStripMenuItem, Me.FromFileToolStripMenuItem1, Me.FromClipBoardToolStripMenuItem1})
        Me.ParallelElementToolStripMenuItem.Name = "ParallelElementToolStripMenuItem"
        Me.ParallelElementToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ParallelElementToolStripMenuItem.Text = "Parallel element"
        '
        'BToolStripMenuItem
        '
        Me.BToolStripMenuItem.Name = "BToolStripMenuItem"
        Me.BToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.BToolStripMenuItem.Text = "B..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(194, 6)
        '
        'CToolStripMenuItem1
        '
        Me.CToolStripMenuItem1.Name = "CToolStripMenuItem1"
        Me.CToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.CToolStripMenuItem1.Text = "Parallel C..."
        '
        'LToolStripMenuItem1
        '
        Me.LToolStripMenuItem1.Name = "LToolStripMenuItem1"
        Me.LToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.LToolStripMenuItem1.Text = "Parallel L..."
        '
        'RToolStripMenuItem1
        '
        Me.RToolStripMenuItem1.Name = "RToolStripMenuItem1"
        Me.RToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.RToolStripMenuItem1.Text = "Parallel R..."
        '
        'ZToolStripMenuItem
        '
        Me.ZToolStripMenuItem.Name = "ZToolStripMenuItem"
        Me.ZToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ZToolStripMenuItem.Text = "Parallel Z…"
        '
        'FromFileToolStripMenuItem1
        '
        Me.FromFileToolStripMenuItem1.Name = "FromFileToolStripMenuItem1"
        Me.FromFileToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.FromFileToolStripMenuItem1.Text = "Parallel from file..."
        '
        'FromClipBoardToolStripMenuItem1
        '
        Me.FromClipBoardToolStripMenuItem1.Enabled = False
        Me.FromClipBoardToolStripMenuItem1.Name = "FromClipBoardToolStripMenuItem1"
        Me.FromClipBoardToolStripMenuItem1.Size = New System.Drawing.Size(197, 22)
        Me.FromClipBoardToolStripMenuItem1.Text = "Parallel from Clip board"
        '
        'TransmitionLineToolStripMenuItem
        '
        Me.TransmitionLineToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ByPhysicalLengthmToolStripMenuItem, Me.ByWaveLengthλToolStripMenuItem, Me.ByPhasedegToolStripMenuItem})
        Me.TransmitionLineToolStripMenuItem.Name = "TransmitionLineToolStripMenuItem"
        Me.TransmitionLineToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TransmitionLineToolStripMenuItem.Text = "Transmission line"
        '
        'ByPhysicalLengthmToolStripMenuItem
        '
        Me.ByPhysicalLengthmToolStripMenuItem.Name = "ByPhysicalLengthmToolStripMenuItem"
        Me.ByPhysicalLengthmToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ByPhysicalLengthmToolStripMenuItem.Text = "by physical length[m]..."
        '
        'ByWaveLengthλToolStripMenuItem
        '
        Me.ByWaveLengthλToolStripMenuItem.Name = "ByWaveLengthλToolStripMenuItem"
        Me.ByWaveLengthλToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ByWaveLengthλToolStripMenuItem.Text = "by wave length[λ]..."
        '
        'ByPhasedegToolStripMenuItem
        '
        Me.ByPhasedegToolStripMenuItem.Name = "ByPhasedegToolStripMenuItem"
        Me.ByPhasedegToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ByPhasedegToolStripMenuItem.Text = "by phase[deg]..."
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllMarkersToolStripMenuItem, Me.ActiveMarkerToolStripMenuItem, Me.OperationCodesToolStripMenuItem})
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.CopyToolStripMenuItem.Text = "Copy"
        '
        'AllMarkersToolStripMenuItem
        '
        Me.AllMarkersToolStripMenuItem.Name = "AllMarkersToolStripMenuItem"
        Me.AllMarkersToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.AllMarkersToolStripMenuItem.Text = "All markers"
        '
        'ActiveMarkerToolStripMenuItem
        '
        Me.ActiveMarkerToolStripMenuItem.Name = "ActiveMarkerToolStripMenuItem"
        Me.ActiveMarkerToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.ActiveMarkerToolStripMenuItem.Text = "Active marker"
        '
        'OperationCodesToolStripMenuItem
        '
        Me.OperationCodesToolStripMenuItem.Name = "OperationCodesToolStripMenuItem"
        Me.OperationCodesToolStripMenuItem.Size = New System.Drawing.Size(161, 22)
        Me.OperationCodesToolStripMenuItem.Text = "Operation codes"
        '
        'DeleteToolStripMenuItem
        '
        Me.DeleteToolStripMenuItem.Name = "DeleteToolStripMenuItem"
        Me.DeleteToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.DeleteToolStripMenuItem.Text = "Delete"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.EditToolStripMenuItem.Text = "Edit..."
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(20, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(105, 17)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Markers list"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(0, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 451)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
        '
        'Splitter2
        '
        Me.Splitter2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter2.Location = New System.Drawing.Point(3, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(642, 3)
        Me.Splitter2.TabIndex = 5
        Me.Splitter2.TabStop = False
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.FileName = "MrSmith"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 1
        '
        'MainWindowContextMenuStrip
        '
        Me.MainWindowContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToolStripMenuItem1, Me.ToolStripSeparator3, Me.CopyChartToolStripMenuItem, Me.PasteNewMarkerToolStripMenuItem, Me.ChangeChartToolStripMenuItem, Me.ScaleToolStripMenuItem, Me.ZoomToolStripMenuItem})
        Me.MainWindowContextMenuStrip.Name = "MainWindowContextMenuStrip"
        Me.MainWindowContextMenuStrip.Size = New System.Drawing.Size(181, 164)
        '
        'ConnectToolStripMenuItem1
        '
        Me.ConnectToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SeriesElementToolStripMenuItem, Me.ParallelElementToolStripMenuItem1, Me.TransmissionLineToolStripMenuItem})
        Me.ConnectToolStripMenuItem1.Name = "ConnectToolStripMenuItem1"
        Me.ConnectToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.ConnectToolStripMenuItem1.Text = "connect"
        '
        'SeriesElementToolStripMenuItem
        '
        Me.SeriesElementToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.XToolStripMenuItem1, Me.ToolStripSeparator4, Me.SeriesCToolStripMenuItem, Me.SeriesLToolStripMenuItem, Me.SeriesRToolStripMenuItem, Me.SeriesYToolStripMenuItem, Me.FromClipBoardToolStripMenuItem2, Me.FromFileToolStripMenuItem3})
        Me.SeriesElementToolStripMenuItem.Name = "SeriesElementToolStripMenuItem"
        Me.SeriesElementToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.SeriesElementToolStripMenuItem.Text = "Series element"
        '
        'XToolStripMenuItem1
        '
        Me.XToolStripMenuItem1.Name = "XToolStripMenuItem1"
        Me.XToolStripMenuItem1.Size = New System.Drawing.Size(165, 22)
        Me.XToolStripMenuItem1.Text = "X..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(162, 6)
        '
        'SeriesCToolStripMenuItem
        '
        Me.SeriesCToolStripMenuItem.Name = "SeriesCToolStripMenuItem"
        Me.SeriesCToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SeriesCToolStripMenuItem.Text = "Series C..."
        '
        'SeriesLToolStripMenuItem
        '
        Me.SeriesLToolStripMenuItem.Name = "SeriesLToolStripMenuItem"
        Me.SeriesLToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SeriesLToolStripMenuItem.Text = "Series L..."
        '
        'SeriesRToolStripMenuItem
        '
        Me.SeriesRToolStripMenuItem.Name = "SeriesRToolStripMenuItem"
        Me.SeriesRToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SeriesRToolStripMenuItem.Text = "Series R..."
        '
        'SeriesYToolStripMenuItem
        '
        Me.SeriesYToolStripMenuItem.Name = "SeriesYToolStripMenuItem"
        Me.SeriesYToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.SeriesYToolStripMenuItem.Text = "Series Y..."
        '
        'FromClipBoardToolStripMenuItem2
        '
        Me.FromClipBoardToolStripMenuItem2.Name = "FromClipBoardToolStripMenuItem2"
        Me.FromClipBoardToolStripMenuItem2.Size = New System.Drawing.Size(165, 22)
        Me.FromClipBoardToolStripMenuItem2.Text = "from Clip board..."
        '
        'FromFileToolStripMenuItem3
        '
        Me.FromFileToolStripMenuItem3.Name = "FromFileToolStripMenuItem3"
        Me.FromFileToolStripMenuItem3.Size = New System.Drawing.Size(165, 22)
        Me.FromFileToolStripMenuItem3.Text = "from file..."
        '
        'ParallelElementToolStripMenuItem1
        '
        Me.ParallelElementToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BToolStripMenuItem1, Me.ToolStripSeparator5, Me.ParallelCToolStripMenuItem, Me.ParallelLToolStripMenuItem, Me.ParallelRToolStripMenuItem, Me.ParallelZToolStripMenuItem, Me.FromClipBoardToolStripMenuItem3, Me.FromFileToolStripMenuItem4})
        Me.ParallelElementToolStripMenuItem1.Name = "ParallelElementToolStripMenuItem1"
        Me.ParallelElementToolStripMenuItem1.Size = New System.Drawing.Size(180, 22)
        Me.ParallelElementToolStripMenuItem1.Text = "Parallel element"
        '
        'BToolStripMenuItem1
        '
        Me.BToolStripMenuItem1.Name = "BToolStripMenuItem1"
        Me.BToolStripMenuItem1.Size = New System.Drawing.Size(155, 22)
        Me.BToolStripMenuItem1.Text = "B..."
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(152, 6)
        '
        'ParallelCToolStripMenuItem
        '
        Me.ParallelCToolStripMenuItem.Name = "ParallelCToolStripMenuItem"
        Me.ParallelCToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ParallelCToolStripMenuItem.Text = "Parallel C..."
        '
        'ParallelLToolStripMenuItem
        '
        Me.ParallelLToolStripMenuItem.Name = "ParallelLToolStripMenuItem"
        Me.ParallelLToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ParallelLToolStripMenuItem.Text = "Parallel L..."
        '
        'ParallelRToolStripMenuItem
        '
        Me.ParallelRToolStripMenuItem.Name = "ParallelRToolStripMenuItem"
        Me.ParallelRToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ParallelRToolStripMenuItem.Text = "Parallel R..."
        '
        'ParallelZToolStripMenuItem
        '
        Me.ParallelZToolStripMenuItem.Name = "ParallelZToolStripMenuItem"
        Me.ParallelZToolStripMenuItem.Size = New System.Drawing.Size(155, 22)
        Me.ParallelZToolStripMenuItem.Text = "Parallel Z..."
        '
        'FromClipBoardToolStripMenuItem3
        '
        Me.FromClipBoardToolStripMenuItem3.Name = "FromClipBoardToolStripMenuItem3"
        Me.FromClipBoardToolStripMenuItem3.Size = New System.Drawing.Size(155, 22)
        Me.FromClipBoardToolStripMenuItem3.Text = "from clip board"
        '
        'FromFileToolStripMenuItem4
        '
        Me.FromFileToolStripMenuItem4.Name = "FromFileToolStripMenuItem4"
        Me.FromFileToolStripMenuItem4.Size = New System.Drawing.Size(155, 22)
        Me.FromFileToolStripMenuItem4.Text = "from file"
        '
        'TransmissionLineToolStripMenuItem
        '
        Me.TransmissionLineToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ByPhysicalLengthmToolStripMenuItem1, Me.ByWaveLengthλToolStripMenuItem1, Me.ByPhasedegToolStripMenuItem1})
        Me.TransmissionLineToolStripMenuItem.Name = "TransmissionLineToolStripMenuItem"
        Me.TransmissionLineToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.TransmissionLineToolStripMenuItem.Text = "Transmission Line"
        '
        'ByPhysicalLengthmToolStripMenuItem1
        '
        Me.ByPhysicalLengthmToolStripMenuItem1.Name = "ByPhysicalLengthmToolStripMenuItem1"
        Me.ByPhysicalLengthmToolStripMenuItem1.Size = New System.Drawing.Size(200, 22)
        Me.ByPhysicalLengthmToolStripMenuItem1.Text = "by physical length [m]..."
        '
        'ByWaveLengthλToolStripMenuItem1
        '
        Me.ByWaveLengthλToolStripMenuItem1.Name = "ByWaveLengthλToolStripMenuItem1"
        Me.ByWaveLengthλToolStripMenuItem1.Size = New System.Drawing.Size(200, 22)
        Me.ByWaveLengthλToolStripMenuItem1.Text = "by wave length [λ]..."
        '
        'ByPhasedegToolStripMenuItem1
        '
        Me.ByPhasedegToolStripMenuItem1.Name = "ByPhasedegToolStripMenuItem1"
        Me.ByPhasedegToolStripMenuItem1.Size = New System.Drawing.Size(200, 22)
        Me.ByPhasedegToolStripMenuItem1.Text = "by phase [deg]"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(177, 6)
        '
        'CopyChartToolStripMenuItem
        '
        Me.CopyChartToolStripMenuItem.Name = "CopyChartToolStripMenuItem"
        Me.CopyChartToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.CopyChartToolStripMenuItem.Text = "Copy chart"
        '
        'PasteNewMarkerToolStripMenuItem
        '
        Me.PasteNewMarkerToolStripMenuItem.Name = "PasteNewMarkerToolStripMenuItem"
        Me.PasteNewMarkerToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.PasteNewMarkerToolStripMenuItem.Text = "Paste Marker"
        '
        'ChangeChartToolStripMenuItem
        '
        Me.ChangeChartToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImpedanceChartToolStripMenuItem, Me.AdmittanceChartToolStripMenuItem, Me.ImmitanceChartToolStripMenuItem})
        Me.ChangeChartToolStripMenuItem.Name = "ChangeChartToolStripMenuItem"
        Me.ChangeChartToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ChangeChartToolStripMenuItem.Text = "Change chart"
        '
        'ImpedanceChartToolStripMenuItem
        '
        Me.ImpedanceChartToolStripMenuItem.Name = "ImpedanceChartToolStripMenuItem"
        Me.ImpedanceChartToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ImpedanceChartToolStripMenuItem.Text = "Impedance chart"
        '
        'AdmittanceChartToolStripMenuItem
        '
        Me.AdmittanceChartToolStripMenuItem.Name = "AdmittanceChartToolStripMenuItem"
        Me.AdmittanceChartToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.AdmittanceChartToolStripMenuItem.Text = "Admittance chart"
        '
        'ImmitanceChartToolStripMenuItem
        '
        Me.ImmitanceChartToolStripMenuItem.Name = "ImmitanceChartToolStripMenuItem"
        Me.ImmitanceChartToolStripMenuItem.Size = New System.Drawing.Size(165, 22)
        Me.ImmitanceChartToolStripMenuItem.Text = "Immittance chart"
        '
        'ScaleToolStripMenuItem
        '
        Me.ScaleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SWRScaleToolStripMenuItem, Me.QScaleToolStripMenuItem, Me.ImportedScaleToolStripMenuItem})
        Me.ScaleToolStripMenuItem.Name = "ScaleToolStripMenuItem"
        Me.ScaleToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ScaleToolStripMenuItem.Text = "Scale"
        '
        'SWRScaleToolStripMenuItem
        '
        Me.SWRScaleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SWRDrawToolStripMenuItem, Me.SWREraseToolStripMenuItem})
        Me.SWRScaleToolStripMenuItem.Name = "SWRScaleToolStripMenuItem"
        Me.SWRScaleToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.SWRScaleToolStripMenuItem.Text = "SWR scale"
        '
        'SWRDrawToolStripMenuItem
        '
        Me.SWRDrawToolStripMenuItem.Name = "SWRDrawToolStripMenuItem"
        Me.SWRDrawToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.SWRDrawToolStripMenuItem.Text = "Draw"
        '
        'SWREraseToolStripMenuItem
        '
        Me.SWREraseToolStripMenuItem.Name = "SWREraseToolStripMenuItem"
        Me.SWREraseToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.SWREraseToolStripMenuItem.Text = "Erase"
        '
        'QScaleToolStripMenuItem
        '
        Me.QScaleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.QDrawToolStripMenuItem, Me.QEraseToolStripMenuItem})
        Me.QScaleToolStripMenuItem.Name = "QScaleToolStripMenuItem"
        Me.QScaleToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.QScaleToolStripMenuItem.Text = "Q scale"
        '
        'QDrawToolStripMenuItem
        '
        Me.QDrawToolStripMenuItem.Name = "QDrawToolStripMenuItem"
        Me.QDrawToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.QDrawToolStripMenuItem.Text = "Draw"
        '
        'QEraseToolStripMenuItem
        '
        Me.QEraseToolStripMenuItem.Name = "QEraseToolStripMenuItem"
        Me.QEraseToolStripMenuItem.Size = New System.Drawing.Size(101, 22)
        Me.QEraseToolStripMenuItem.Text = "Erase"
        '
        'ImportedScaleToolStripMenuItem
        '
        Me.ImportedScaleToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MagPhaseToolStripMenuItem1, Me.ReImToolStripMenuItem1, Me.RjXToolStripMenuItem1, Me.ImportedScaleDeleteToolStripMenuItem})
        Me.ImportedScaleToolStripMenuItem.Name = "ImportedScaleToolStripMenuItem"
        Me.ImportedScaleToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.ImportedScaleToolStripMenuItem.Text = "Imported scale"
        '
        'MagPhaseToolStripMenuItem1
        '
        Me.MagPhaseToolStripMenuItem1.Name = "MagPhaseToolStripMenuItem1"
        Me.MagPhaseToolStripMenuItem1.Size = New System.Drawing.Size(143, 22)
        Me.MagPhaseToolStripMenuItem1.Text = "Mag/Phase..."
        '
        'ReImToolStripMenuItem1
        '
        Me.ReImToolStripMenuItem1.Name = "ReImToolStripMenuItem1"
        Me.ReImToolStripMenuItem1.Size = New System.Drawing.Size(143, 22)
        Me.ReImToolStripMenuItem1.Text = "Re+Im..."
        '
        'RjXToolStripMenuItem1
        '
        Me.RjXToolStripMenuItem1.Name = "RjXToolStripMenuItem1"
        Me.RjXToolStripMenuItem1.Size = New System.Drawing.Size(143, 22)
        Me.RjXToolStripMenuItem1.Text = "R+jX..."
        '
        'ImportedScaleDeleteToolStripMenuItem
        '
        Me.ImportedScaleDeleteToolStripMenuItem.Name = "ImportedScaleDeleteToolStripMenuItem"
        Me.ImportedScaleDeleteToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ImportedScaleDeleteToolStripMenuItem.Text = "Delete"
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UpToolStripMenuItem, Me.DnToolStripMenuItem, Me.FullPictureToolStripMenuItem})
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(180, 22)
        Me.ZoomToolStripMenuItem.Text = "Zoom"
        '
        'UpToolStripMenuItem
        '
        Me.UpToolStripMenuItem.Name = "UpToolStripMenuItem"
        Me.UpToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.UpToolStripMenuItem.Text = "In"
        '
        'DnToolStripMenuItem
        '
        Me.DnToolStripMenuItem.Name = "DnToolStripMenuItem"
        Me.DnToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.DnToolStripMenuItem.Text = "Out"
        '
        'FullPictureToolStripMenuItem
        '
        Me.FullPictureToolStripMenuItem.Name = "FullPictureToolStripMenuItem"
        Me.FullPictureToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.FullPictureToolStripMenuItem.Text = "Fit Window"
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.M_program, Me.M_marker, Me.M_Rotate, Me.M_Circle, Me.M_option, Me.M_tool, Me.HelpMenu})
        Me.MainMenu1.Location = New System.Drawing.Point(3, 3)
        Me.MainMenu1.Margin = New System.Windows.Forms.Padding(1)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(642, 24)
        Me.MainMenu1.TabIndex = 6
        Me.MainMenu1.Text = "MenuStrip1"
        '
        'M_program
        '
        Me.M_program.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.All_Clear, Me.OpenToolStripMenuItem, Me.SaveMkrForFile, Me.SaveMkrForFileAsNewName, Me.MenuItem12, Me.PageSetup, Me.PrintPreview, Me.HardCopy, Me.MenuItem13, Me.All_End})
        Me.M_program.Name = "M_program"
        Me.M_program.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.M_program.Size = New System.Drawing.Size(37, 20)
        Me.M_program.Text = "&File"
        '
        'All_Clear
        '
        Me.All_Clear.Name = "All_Clear"
        Me.All_Clear.Size = New System.Drawing.Size(151, 22)
        Me.All_Clear.Text = "New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadMkrListFromFile, Me.Open_Mkr, Me.FrequencyTableToolStripMenuItem})
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(151, 22)
        Me.OpenToolStripMenuItem.Text = "Open"
        '
        'LoadMkrListFromFile
        '
        Me.LoadMkrListFromFile.Name = "LoadMkrListFromFile"
        Me.LoadMkrListFromFile.Size = New System.Drawing.Size(166, 22)
        Me.LoadMkrListFromFile.Text = "Calcutation file..."
        '
        'Open_Mkr
        '
        Me.Open_Mkr.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InportMagPhase, Me.InportReIm, Me.InportZ})
        Me.Open_Mkr.Name = "Open_Mkr"
        Me.Open_Mkr.Size = New System.Drawing.Size(166, 22)
        Me.Open_Mkr.Text = "Marker file..."
        '
        'InportMagPhase
        '
        Me.InportMagPhase.Name = "InportMagPhase"
        Me.InportMagPhase.Size = New System.Drawing.Size(143, 22)
        Me.InportMagPhase.Text = "Mag/Phase..."
        '
        'InportReIm
        '
        Me.InportReIm.Name = "InportReIm"
        Me.InportReIm.Size = New System.Drawing.Size(143, 22)
        Me.InportReIm.Text = "Re+Im..."
        '
        'InportZ
        '
        Me.InportZ.Name = "InportZ"
        Me.InportZ.Size = New System.Drawing.Size(143, 22)
        Me.InportZ.Text = "R+jX..."
        '
        'FrequencyTableToolStripMenuItem
        '
        Me.FrequencyTableToolStripMenuItem.Name = "FrequencyTableToolStripMenuItem"
        Me.FrequencyTableToolStripMenuItem.Size = New System.Drawing.Size(166, 22)
        Me.FrequencyTableToolStripMenuItem.Text = "Frequency table..."
        '
        'SaveMkrForFile
        '
        Me.SaveMkrForFile.Name = "SaveMkrForFile"
        Me.SaveMkrForFile.Size = New System.Drawing.Size(151, 22)
        Me.SaveMkrForFile.Text = "Save"
        '
        'SaveMkrForFileAsNewName
        '
        Me.SaveMkrForFileAsNewName.Name = "SaveMkrForFileAsNewName"
        Me.SaveMkrForFileAsNewName.Size = New System.Drawing.Size(151, 22)
        Me.SaveMkrForFileAsNewName.Text = "Save as..."
        '
        'MenuItem12
        '
        Me.MenuItem12.Name = "MenuItem12"
        Me.MenuItem12.Size = New System.Drawing.Size(148, 6)
        '
        'PageSetup
        '
        Me.PageSetup.Name = "PageSetup"
        Me.PageSetup.Size = New System.Drawing.Size(151, 22)
        Me.PageSetup.Text = "Page setup..."
        '
        'PrintPreview
        '
        Me.PrintPreview.Name = "PrintPreview"
        Me.PrintPreview.Size = New System.Drawing.Size(151, 22)
        Me.PrintPreview.Text = "Print preview..."
        '
        'HardCopy
        '
        Me.HardCopy.Name = "HardCopy"
        Me.HardCopy.Size = New System.Drawing.Size(151, 22)
        Me.HardCopy.Text = "Print..."
        '
        'MenuItem13
        '
        Me.MenuItem13.Name = "MenuItem13"
        Me.MenuItem13.Size = New System.Drawing.Size(148, 6)
        '
        'All_End
        '
        Me.All_End.Name = "All_End"
        Me.All_End.Size = New System.Drawing.Size(151, 22)
        Me.All_End.Text = "Exit Mr.Smith"
        '
        'M_marker
        '
        Me.M_marker.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Pset_Z, Me.Pset_Y, Me.Pset_S11, Me.ImportMkrToolStripMenuItem, Me.MenuItem8, Me.CopyMarkerToolStripMenuItem, Me.MkrPasteMrSmith, Me.EraseMarker, Me.Edit_Marker})
        Me.M_marker.Name = "M_marker"
        Me.M_marker.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.M_marker.Size = New System.Drawing.Size(56, 20)
        Me.M_marker.Text = "&Marker"
        '
        'Pset_Z
        '
        Me.Pset_Z.Name = "Pset_Z"
        Me.Pset_Z.Size = New System.Drawing.Size(197, 22)
        Me.Pset_Z.Text = "R+jX..."
        '
        'Pset_Y
        '
        Me.Pset_Y.Name = "Pset_Y"
        Me.Pset_Y.Size = New System.Drawing.Size(197, 22)
        Me.Pset_Y.Text = "G+jB..."
        '
        'Pset_S11
        '
        Me.Pset_S11.Name = "Pset_S11"
        Me.Pset_S11.Size = New System.Drawing.Size(197, 22)
        Me.Pset_S11.Text = "Refrection Coefficient..."
        '
        'ImportMkrToolStripMenuItem
        '
        Me.ImportMkrToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FromFileToolStripMenuItem2, Me.FromClipBoadToolStripMenuItem})
        Me.ImportMkrToolStripMenuItem.Enabled = False
        Me.ImportMkrToolStripMenuItem.Name = "ImportMkrToolStripMenuItem"
        Me.ImportMkrToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.ImportMkrToolStripMenuItem.Text = "Import"
        '
        'FromFileToolStripMenuItem2
        '
        Me.FromFileToolStripMenuItem2.Name = "FromFileToolStripMenuItem2"
        Me.FromFileToolStripMenuItem2.Size = New System.Drawing.Size(156, 22)
        Me.FromFileToolStripMenuItem2.Text = "from file..."
        '
        'FromClipBoadToolStripMenuItem
        '
        Me.FromClipBoadToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MkrPasteRjX, Me.MkrPasteGjB, Me.MkrPasteReIm, Me.MkrPasteMagPhs})
        Me.FromClipBoadToolStripMenuItem.Enabled = False
        Me.FromClipBoadToolStripMenuItem.Name = "FromClipBoadToolStripMenuItem"
        Me.FromClipBoadToolStripMenuItem.Size = New System.Drawing.Size(156, 22)
        Me.FromClipBoadToolStripMenuItem.Text = "from Clip board"
        '
        'MkrPasteRjX
        '
        Me.MkrPasteRjX.Name = "MkrPasteRjX"
        Me.MkrPasteRjX.Size = New System.Drawing.Size(134, 22)
        Me.MkrPasteRjX.Text = "R+jX"
        '
        'MkrPasteGjB
        '
        Me.MkrPasteGjB.Name = "MkrPasteGjB"
        Me.MkrPasteGjB.Size = New System.Drawing.Size(134, 22)
        Me.MkrPasteGjB.Text = "G+jB"
        '
        'MkrPasteReIm
        '
        Me.MkrPasteReIm.Name = "MkrPasteReIm"
        Me.MkrPasteReIm.Size = New System.Drawing.Size(134, 22)
        Me.MkrPasteReIm.Text = "Re+jIm"
        '
        'MkrPasteMagPhs
        '
        Me.MkrPasteMagPhs.Name = "MkrPasteMagPhs"
        Me.MkrPasteMagPhs.Size = New System.Drawing.Size(134, 22)
        Me.MkrPasteMagPhs.Text = "Mag/Phase"
        '
        'MenuItem8
        '
        Me.MenuItem8.Name = "MenuItem8"
        Me.MenuItem8.Size = New System.Drawing.Size(194, 6)
        '
        'CopyMarkerToolStripMenuItem
        '
        Me.CopyMarkerToolStripMenuItem.Name = "CopyMarkerToolStripMenuItem"
        Me.CopyMarkerToolStripMenuItem.Size = New System.Drawing.Size(197, 22)
        Me.CopyMarkerToolStripMenuItem.Text = "Copy Marker"
        '
        'MkrPasteMrSmith
        '
        Me.MkrPasteMrSmith.Name = "MkrPasteMrSmith"
        Me.MkrPasteMrSmith.Size = New System.Drawing.Size(197, 22)
        Me.MkrPasteMrSmith.Text = "Paste Marker"
        '
        'EraseMarker
        '
        Me.EraseMarker.Name = "EraseMarker"
        Me.EraseMarker.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.EraseMarker.Size = New System.Drawing.Size(197, 22)
        Me.EraseMarker.Text = "Delete Marker"
        '
        'Edit_Marker
        '
        Me.Edit_Marker.Name = "Edit_Marker"
        Me.Edit_Marker.Size = New System.Drawing.Size(197, 22)
        Me.Edit_Marker.Text = "Edit Marker..."
        '
        'M_Rotate
        '
        Me.M_Rotate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SerialElement, Me.PararelElement, Me.Rotate_Line})
        Me.M_Rotate.Name = "M_Rotate"
        Me.M_Rotate.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.M_Rotate.Size = New System.Drawing.Size(63, 20)
        Me.M_Rotate.Text = "&Connect"
        '
        'SerialElement
        '
        Me.SerialElement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Rotate_SX, Me.MenuItem6, Me.Rotate_SC, Me.Rotate_SL, Me.Rotate_SR, Me.SYToolStripMenuItem, Me.SFromClipBoardToolStripMenuItem, Me.SFromFileToolStripMenuItem})
        Me.SerialElement.Name = "SerialElement"
        Me.SerialElement.Size = New System.Drawing.Size(180, 22)
        Me.SerialElement.Text = "Series element"
        '
        'Rotate_SX
        '
        Me.Rotate_SX.Name = "Rotate_SX"
        Me.Rotate_SX.Size = New System.Drawing.Size(188, 22)
        Me.Rotate_SX.Text = "X..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Name = "MenuItem6"
        Me.MenuItem6.Size = New System.Drawing.Size(185, 6)
        '
        'Rotate_SC
        '
        Me.Rotate_SC.Name = "Rotate_SC"
        Me.Rotate_SC.Size = New System.Drawing.Size(188, 22)
        Me.Rotate_SC.Text = "Series C..."
        '
        'Rotate_SL
        '
        Me.Rotate_SL.Name = "Rotate_SL"
        Me.Rotate_SL.Size = New System.Drawing.Size(188, 22)
        Me.Rotate_SL.Text = "Series L..."
        '
        'Rotate_SR
        '
        Me.Rotate_SR.Name = "Rotate_SR"
        Me.Rotate_SR.Size = New System.Drawing.Size(188, 22)
        Me.Rotate_SR.Text = "Series R..."
        '
        'SYToolStripMenuItem
        '
        Me.SYToolStripMenuItem.Name = "SYToolStripMenuItem"
        Me.SYToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.SYToolStripMenuItem.Text = "Series Y..."
        '
        'SFromClipBoardToolStripMenuItem
        '
        Me.SFromClipBoardToolStripMenuItem.Name = "SFromClipBoardToolStripMenuItem"
        Me.SFromClipBoardToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.SFromClipBoardToolStripMenuItem.Text = "Series from clip board"
        '
        'SFromFileToolStripMenuItem
        '
        Me.SFromFileToolStripMenuItem.Name = "SFromFileToolStripMenuItem"
        Me.SFromFileToolStripMenuItem.Size = New System.Drawing.Size(188, 22)
        Me.SFromFileToolStripMenuItem.Text = "Series from file..."
        '
        'PararelElement
        '
        Me.PararelElement.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Rotate_PX, Me.MenuItem7, Me.Rotare_PC, Me.Rotate_PL, Me.Rotate_PR, Me.PZToolStripMenuItem1, Me.PFromClipBoardToolStripMenuItem1, Me.PFromFileToolStripMenuItem1})
        Me.PararelElement.Name = "PararelElement"
        Me.PararelElement.Size = New System.Drawing.Size(180, 22)
        Me.PararelElement.Text = "Parallel element"
        '
        'Rotate_PX
        '
        Me.Rotate_PX.Name = "Rotate_PX"
        Me.Rotate_PX.Size = New System.Drawing.Size(196, 22)
        Me.Rotate_PX.Text = "B..."
        '
        'MenuItem7
        '
        Me.MenuItem7.Name = "MenuItem7"
        Me.MenuItem7.Size = New System.Drawing.Size(193, 6)
        '
        'Rotare_PC
        '
        Me.Rotare_PC.Name = "Rotare_PC"
        Me.Rotare_PC.Size = New System.Drawing.Size(196, 22)
        Me.Rotare_PC.Text = "Parallel C..."
        '
        'Rotate_PL
        '
        Me.Rotate_PL.Name = "Rotate_PL"
        Me.Rotate_PL.Size = New System.Drawing.Size(196, 22)
        Me.Rotate_PL.Text = "Parallel L..."
        '
        'Rotate_PR
        '
        Me.Rotate_PR.Name = "Rotate_PR"
        Me.Rotate_PR.Size = New System.Drawing.Size(196, 22)
        Me.Rotate_PR.Text = "Parallel R..."
        '
        'PZToolStripMenuItem1
        '
        Me.PZToolStripMenuItem1.Name = "PZToolStripMenuItem1"
        Me.PZToolStripMenuItem1.Size = New System.Drawing.Size(196, 22)
        Me.PZToolStripMenuItem1.Text = "Parallel Z..."
        '
        'PFromClipBoardToolStripMenuItem1
        '
        Me.PFromClipBoardToolStripMenuItem1.Name = "PFromClipBoardToolStripMenuItem1"
        Me.PFromClipBoardToolStripMenuItem1.Size = New System.Drawing.Size(196, 22)
        Me.PFromClipBoardToolStripMenuItem1.Text = "Parallel from clip board"
        '
        'PFromFileToolStripMenuItem1
        '
        Me.PFromFileToolStripMenuItem1.Name = "PFromFileToolStripMenuItem1"
        Me.PFromFileToolStripMenuItem1.Size = New System.Drawing.Size(196, 22)
        Me.PFromFileToolStripMenuItem1.Text = "Parallel from file..."
        '
        'Rotate_Line
        '
        Me.Rotate_Line.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Rotate_Line_M, Me.Rotate_Line_W, Me.Rotate_Line_P})
        Me.Rotate_Line.Name = "Rotate_Line"
        Me.Rotate_Line.Size = New System.Drawing.Size(180, 22)
        Me.Rotate_Line.Text = "Transmission Line"
        '
        'Rotate_Line_M
        '
        Me.Rotate_Line_M.Name = "Rotate_Line_M"
        Me.Rotate_Line_M.Size = New System.Drawing.Size(200, 22)
        Me.Rotate_Line_M.Text = "by physical length [m]..."
        '
        'Rotate_Line_W
        '
        Me.Rotate_Line_W.Name = "Rotate_Line_W"
        Me.Rotate_Line_W.Size = New System.Drawing.Size(200, 22)
        Me.Rotate_Line_W.Text = "by wave length [λ]..."
        '
        'Rotate_Line_P
        '
        Me.Rotate_Line_P.Name = "Rotate_Line_P"
        Me.Rotate_Line_P.Size = New System.Drawing.Size(200, 22)
        Me.Rotate_Line_P.Text = "by phase [deg]..."
        '
        'M_Circle
        '
        Me.M_Circle.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CircleConstR, Me.CircleConstG, Me.CircleConstX, Me.CircleConstB, Me.ConjugatePoint, Me.MenuItem1, Me.CircleConstSWR, Me.MenuItem2, Me.EraseCarsor})
        Me.M_Circle.Name = "M_Circle"
        Me.M_Circle.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.M_Circle.Size = New System.Drawing.Size(99, 20)
        Me.M_Circle.Text = "Additional &Line"
        '
        'CircleConstR
        '
        Me.CircleConstR.Name = "CircleConstR"
        Me.CircleConstR.Size = New System.Drawing.Size(159, 22)
        Me.CircleConstR.Text = "Constant R"
        '
        'CircleConstG
        '
        Me.CircleConstG.Name = "CircleConstG"
        Me.CircleConstG.Size = New System.Drawing.Size(159, 22)
        Me.CircleConstG.Text = "Constant G"
        '
        'CircleConstX
        '
        Me.CircleConstX.Name = "CircleConstX"
        Me.CircleConstX.Size = New System.Drawing.Size(159, 22)
        Me.CircleConstX.Text = "Constant X"
        '
        'CircleConstB
        '
        Me.CircleConstB.Name = "CircleConstB"
        Me.CircleConstB.Size = New System.Drawing.Size(159, 22)
        Me.CircleConstB.Text = "Constant B"
        '
        'ConjugatePoint
        '
        Me.ConjugatePoint.Name = "ConjugatePoint"
        Me.ConjugatePoint.Size = New System.Drawing.Size(159, 22)
        Me.ConjugatePoint.Text = "Conjugate Point"
        '
        'MenuItem1
        '
        Me.MenuItem1.Name = "MenuItem1"
        Me.MenuItem1.Size = New System.Drawing.Size(156, 6)
        '
        'CircleConstSWR
        '
        Me.CircleConstSWR.Name = "CircleConstSWR"
        Me.CircleConstSWR.Size = New System.Drawing.Size(159, 22)
        Me.CircleConstSWR.Text = "Constant SWR"
        '
        'MenuItem2
        '
        Me.MenuItem2.Name = "MenuItem2"
        Me.MenuItem2.Size = New System.Drawing.Size(156, 6)
        '
        'EraseCarsor
        '
        Me.EraseCarsor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EraseCircleR, Me.EraseCircleG, Me.EraseCircleX, Me.EraseCircleB, Me.EraseConj, Me.MenuItem3, Me.EraseCircleSWR})
        Me.EraseCarsor.Name = "EraseCarsor"
        Me.EraseCarsor.Size = New System.Drawing.Size(159, 22)
        Me.EraseCarsor.Text = "Erase Line"
        '
        'EraseCircleR
        '
        Me.EraseCircleR.Name = "EraseCircleR"
        Me.EraseCircleR.Size = New System.Drawing.Size(159, 22)
        Me.EraseCircleR.Text = "Constant R"
        '
        'EraseCircleG
        '
        Me.EraseCircleG.Name = "EraseCircleG"
        Me.EraseCircleG.Size = New System.Drawing.Size(159, 22)
        Me.EraseCircleG.Text = "Constant G"
        '
        'EraseCircleX
        '
        Me.EraseCircleX.Name = "EraseCircleX"
        Me.EraseCircleX.Size = New System.Drawing.Size(159, 22)
        Me.EraseCircleX.Text = "Constant X"
        '
        'EraseCircleB
        '
        Me.EraseCircleB.Name = "EraseCircleB"
        Me.EraseCircleB.Size = New System.Drawing.Size(159, 22)
        Me.EraseCircleB.Text = "Constant B"
        '
        'EraseConj
        '
        Me.EraseConj.Name = "EraseConj"
        Me.EraseConj.Size = New System.Drawing.Size(159, 22)
        Me.EraseConj.Text = "Conjugate Point"
        '
        'MenuItem3
        '
        Me.MenuItem3.Name = "MenuItem3"
        Me.MenuItem3.Size = New System.Drawing.Size(156, 6)
        '
        'EraseCircleSWR
        '
        Me.EraseCircleSWR.Name = "EraseCircleSWR"
        Me.EraseCircleSWR.Size = New System.Drawing.Size(159, 22)
        Me.EraseCircleSWR.Text = "Constant SWR"
        '
        'M_option
        '
        Me.M_option.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Z_chart, Me.Y_chart, Me.I_chart, Me.MenuItem4, Me.SWRcursor, Me.Qcursor, Me.S_Imported})
        Me.M_option.Name = "M_option"
        Me.M_option.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.M_option.Size = New System.Drawing.Size(46, 20)
        Me.M_option.Text = "&Scale"
        '
        'Z_chart
        '
        Me.Z_chart.Name = "Z_chart"
        Me.Z_chart.Size = New System.Drawing.Size(163, 22)
        Me.Z_chart.Text = "Impedance chart"
        '
        'Y_chart
        '
        Me.Y_chart.Name = "Y_chart"
        Me.Y_chart.Size = New System.Drawing.Size(163, 22)
        Me.Y_chart.Text = "Admitance chart"
        '
        'I_chart
        '
        Me.I_chart.Name = "I_chart"
        Me.I_chart.Size = New System.Drawing.Size(163, 22)
        Me.I_chart.Text = "Immittance chart"
        '
        'MenuItem4
        '
        Me.MenuItem4.Name = "MenuItem4"
        Me.MenuItem4.Size = New System.Drawing.Size(160, 6)
        '
        'SWRcursor
        '
        Me.SWRcursor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DrawSWRCircle, Me.EraseSWRCircle})
        Me.SWRcursor.Name = "SWRcursor"
        Me.SWRcursor.Size = New System.Drawing.Size(163, 22)
        Me.SWRcursor.Text = "SWR scale"
        '
        'DrawSWRCircle
        '
        Me.DrawSWRCircle.Name = "DrawSWRCircle"
        Me.DrawSWRCircle.Size = New System.Drawing.Size(110, 22)
        Me.DrawSWRCircle.Text = "Draw..."
        '
        'EraseSWRCircle
        '
        Me.EraseSWRCircle.Name = "EraseSWRCircle"
        Me.EraseSWRCircle.Size = New System.Drawing.Size(110, 22)
        Me.EraseSWRCircle.Text = "Erase..."
        '
        'Qcursor
        '
        Me.Qcursor.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DrawQcursor, Me.EraseQcursor})
        Me.Qcursor.Name = "Qcursor"
        Me.Qcursor.Size = New System.Drawing.Size(163, 22)
        Me.Qcursor.Text = "Q scale"
        '
        'DrawQcursor
        '
        Me.DrawQcursor.Name = "DrawQcursor"
        Me.DrawQcursor.Size = New System.Drawing.Size(110, 22)
        Me.DrawQcursor.Text = "Draw..."
        '
        'EraseQcursor
        '
        Me.EraseQcursor.Name = "EraseQcursor"
        Me.EraseQcursor.Size = New System.Drawing.Size(110, 22)
        Me.EraseQcursor.Text = "Erase..."
        '
        'S_Imported
        '
        Me.S_Imported.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MagPhaseToolStripMenuItem, Me.ReImToolStripMenuItem, Me.RjXToolStripMenuItem, Me.EraseImportCsr})
        Me.S_Imported.Name = "S_Imported"
        Me.S_Imported.Size = New System.Drawing.Size(163, 22)
        Me.S_Imported.Text = "Import scale"
        '
        'MagPhaseToolStripMenuItem
        '
        Me.MagPhaseToolStripMenuItem.Name = "MagPhaseToolStripMenuItem"
        Me.MagPhaseToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.MagPhaseToolStripMenuItem.Text = "Mag/Phase..."
        '
        'ReImToolStripMenuItem
        '
        Me.ReImToolStripMenuItem.Name = "ReImToolStripMenuItem"
        Me.ReImToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.ReImToolStripMenuItem.Text = "Re+Im..."
        '
        'RjXToolStripMenuItem
        '
        Me.RjXToolStripMenuItem.Name = "RjXToolStripMenuItem"
        Me.RjXToolStripMenuItem.Size = New System.Drawing.Size(143, 22)
        Me.RjXToolStripMenuItem.Text = "R+jX..."
        '
        'EraseImportCsr
        '
        Me.EraseImportCsr.Name = "EraseImportCsr"
        Me.EraseImportCsr.Size = New System.Drawing.Size(143, 22)
        Me.EraseImportCsr.Text = "Erase..."
        '
        'M_tool
        '
        Me.M_tool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopyChart, Me.ToolStripMenuItem1, Me.CalculatingConditionToolStripMenuItem, Me.FontAndColorsToolStripMenuItem, Me.DefoultSettingToolStripMenuItem})
        Me.M_tool.Name = "M_tool"
        Me.M_tool.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.M_tool.Size = New System.Drawing.Size(46, 20)
        Me.M_tool.Text = "&Tools"
        '
        'CopyChart
        '
        Me.CopyChart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Chart2ClipBoard, Me.MarkersTable2ClipBoard, Me.OperationCoads2ClipBoard})
        Me.CopyChart.Name = "CopyChart"
        Me.CopyChart.Size = New System.Drawing.Size(196, 22)
        Me.CopyChart.Text = "Copy to clipboard"
        '
        'Chart2ClipBoard
        '
        Me.Chart2ClipBoard.Name = "Chart2ClipBoard"
        Me.Chart2ClipBoard.Size = New System.Drawing.Size(161, 22)
        Me.Chart2ClipBoard.Text = "Chart"
        '
        'MarkersTable2ClipBoard
        '
        Me.MarkersTable2ClipBoard.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AllMarkers2ClipBoard, Me.ActiveMarker2Clipboard})
        Me.MarkersTable2ClipBoard.Name = "MarkersTable2ClipBoard"
        Me.MarkersTable2ClipBoard.Size = New System.Drawing.Size(161, 22)
        Me.MarkersTable2ClipBoard.Text = "Markers"
        '
        'AllMarkers2ClipBoard
        '
        Me.AllMarkers2ClipBoard.Name = "AllMarkers2ClipBoard"
        Me.AllMarkers2ClipBoard.Size = New System.Drawing.Size(147, 22)
        Me.AllMarkers2ClipBoard.Text = "All markers"
        '
        'ActiveMarker2Clipboard
        '
        Me.ActiveMarker2Clipboard.Name = "ActiveMarker2Clipboard"
        Me.ActiveMarker2Clipboard.Size = New System.Drawing.Size(147, 22)
        Me.ActiveMarker2Clipboard.Text = "Active Marker"
        '
        'OperationCoads2ClipBoard
        '
        Me.OperationCoads2ClipBoard.Name = "OperationCoads2ClipBoard"
        Me.OperationCoads2ClipBoard.Size = New System.Drawing.Size(161, 22)
        Me.OperationCoads2ClipBoard.Text = "Operation coads"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(193, 6)
        '
        'CalculatingConditionToolStripMenuItem
        '
        Me.CalculatingConditionToolStripMenuItem.Name = "CalculatingConditionToolStripMenuItem"
        Me.CalculatingConditionToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.CalculatingConditionToolStripMenuItem.Text = "Calculating condition..."
        '
        'FontAndColorsToolStripMenuItem
        '
        Me.FontAndColorsToolStripMenuItem.Name = "FontAndColorsToolStripMenuItem"
        Me.FontAndColorsToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.FontAndColorsToolStripMenuItem.Text = "Font and Colors..."
        '
        'DefoultSettingToolStripMenuItem
        '
        Me.DefoultSettingToolStripMenuItem.Name = "DefoultSettingToolStripMenuItem"
        Me.DefoultSettingToolStripMenuItem.Size = New System.Drawing.Size(196, 22)
        Me.DefoultSettingToolStripMenuItem.Text = "Defoult setting"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Help_Mr_Smith, Me.Info_Ver, Me.AuthenticationToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.HelpMenu.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenu.Text = "&Help"
        '
        'Help_Mr_Smith
        '
        Me.Help_Mr_Smith.Name = "Help_Mr_Smith"
        Me.Help_Mr_Smith.Size = New System.Drawing.Size(162, 22)
        Me.Help_Mr_Smith.Text = "Contents..."
        '
        'Info_Ver
        '
        Me.Info_Ver.Name = "Info_Ver"
        Me.Info_Ver.Size = New System.Drawing.Size(162, 22)
        Me.Info_Ver.Text = "About..."
        '
        'AuthenticationToolStripMenuItem
        '
        Me.AuthenticationToolStripMenuItem.Name = "AuthenticationToolStripMenuItem"
        Me.AuthenticationToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.AuthenticationToolStripMenuItem.Text = "Authentication..."
        '
        'MainWindowPanel
        '
        Me.MainWindowPanel.AutoScroll = True
        Me.MainWindowPanel.Controls.Add(Me.MainWindow)
        Me.MainWindowPanel.Location = New System.Drawing.Point(3, 31)
        Me.MainWindowPanel.Name = "MainWindowPanel"
        Me.MainWindowPanel.Size = New System.Drawing.Size(414, 420)
        Me.MainWindowPanel.TabIndex = 7
        '
        'MainWindow
        '
        Me.MainWindow.BackColor = System.Drawing.SystemColors.Window
        Me.MainWindow.ContextMenuStrip = Me.MainWindowContextMenuStrip
        Me.MainWindow.Cursor = System.Windows.Forms.Cursors.Cross
        Me.MainWindow.Location = New System.Drawing.Point(0, 0)
        Me.MainWindow.Name = "MainWindow"
        Me.MainWindow.Size = New System.Drawing.Size(383, 379)
        Me.MainWindow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.MainWindow.TabIndex = 1
        Me.MainWindow.TabStop = False
        '
        'Mr_Smith
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(645, 451)
        Me.Controls.Add(Me.MainWindowPanel)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.Markers)
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.MouseMarkerFrame)
        Me.Controls.Add(Me.Condition)
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MainMenu1
        Me.MinimumSize = New System.Drawing.Size(350, 350)
        Me.Name = "Mr_Smith"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mr.Smith ver4"
        Me.Condition.ResumeLayout(False)
        Me.MouseMarkerFrame.ResumeLayout(False)
        Me.Markers.ResumeLayout(False)
        Me.MarkerType.ResumeLayout(False)
        Me.MarkersContextMenuStrip.ResumeLayout(False)
        Me.MainWindowContextMenuStrip.ResumeLayout(False)
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.MainWindowPanel.ResumeLayout(False)
        CType(Me.MainWindow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
#End Region 
End Class
