<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_ColorSet
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cansel_Button As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_ColorSet))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cansel_Button = New System.Windows.Forms.Button()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CHG_FreqMkr = New System.Windows.Forms.Button()
        Me.CHG_ImpCsr = New System.Windows.Forms.Button()
        Me.CHG_FrqLocus = New System.Windows.Forms.Button()
        Me.CHG_QCsr = New System.Windows.Forms.Button()
        Me.CHG_SWRCsr = New System.Windows.Forms.Button()
        Me.CHG_Conj = New System.Windows.Forms.Button()
        Me.GHG_RXGB = New System.Windows.Forms.Button()
        Me.CHG_Ychart = New System.Windows.Forms.Button()
        Me.CHG_Zchart = New System.Windows.Forms.Button()
        Me.CHG_nZchart = New System.Windows.Forms.Button()
        Me.Chg_nYchart = New System.Windows.Forms.Button()
        Me.CHG_MkrFont = New System.Windows.Forms.Button()
        Me.ColorsSelection = New System.Windows.Forms.GroupBox()
        Me.Panel_nYchart = New System.Windows.Forms.Panel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Panel_nZchart = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Panel_FrqMarker = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Panel_ImpCsr = New System.Windows.Forms.Panel()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Panel_FrqLocus = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Panel_Qcsr = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel_SWRCsr = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Panel_ConjCsr = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Panel_RXGBcsr = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Panel_Ychart = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel_Zchart = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.FontsSelection = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.SelectedSize = New System.Windows.Forms.Label()
        Me.FontSizeLabel = New System.Windows.Forms.Label()
        Me.SelectedFont = New System.Windows.Forms.Label()
        Me.LanguageSelection = New System.Windows.Forms.GroupBox()
        Me.SelectedEnglish = New System.Windows.Forms.RadioButton()
        Me.SelectedJapanese = New System.Windows.Forms.RadioButton()
        Me.ChartSize = New System.Windows.Forms.GroupBox()
        Me.CheckDrawNegArea = New System.Windows.Forms.CheckBox()
        Me.VScrollRadius = New System.Windows.Forms.VScrollBar()
        Me.RadiusOfSmith = New System.Windows.Forms.TextBox()
        Me.XSCREEN = New System.Windows.Forms.Label()
        Me.ColorsSelection.SuspendLayout()
        Me.FontsSelection.SuspendLayout()
        Me.LanguageSelection.SuspendLayout()
        Me.ChartSize.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(44, 302)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(64, 24)
        Me.OK_Button.TabIndex = 24
        Me.OK_Button.Text = "OK"
        Me.ToolTip1.SetToolTip(Me.OK_Button, "変更を反映して戻ります")
        '
        'Cansel_Button
        '
        Me.Cansel_Button.Location = New System.Drawing.Point(124, 302)
        Me.Cansel_Button.Name = "Cansel_Button"
        Me.Cansel_Button.Size = New System.Drawing.Size(64, 24)
        Me.Cansel_Button.TabIndex = 25
        Me.Cansel_Button.Text = "Cancel"
        Me.ToolTip1.SetToolTip(Me.Cansel_Button, "変更をキャンセルして戻ります")
        '
        'CHG_FreqMkr
        '
        Me.CHG_FreqMkr.Location = New System.Drawing.Point(228, 288)
        Me.CHG_FreqMkr.Name = "CHG_FreqMkr"
        Me.CHG_FreqMkr.Size = New System.Drawing.Size(56, 24)
        Me.CHG_FreqMkr.TabIndex = 55
        Me.CHG_FreqMkr.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.CHG_FreqMkr, "周波数トレースのマーカ（代表周波数以外）の表示色を変更します")
        '
        'CHG_ImpCsr
        '
        Me.CHG_ImpCsr.Location = New System.Drawing.Point(228, 234)
        Me.CHG_ImpCsr.Name = "CHG_ImpCsr"
        Me.CHG_ImpCsr.Size = New System.Drawing.Size(56, 24)
        Me.CHG_ImpCsr.TabIndex = 52
        Me.CHG_ImpCsr.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.CHG_ImpCsr, "ファイルからインポートしたカーソルの表示色を変更します")
        '
        'CHG_FrqLocus
        '
        Me.CHG_FrqLocus.Location = New System.Drawing.Point(228, 261)
        Me.CHG_FrqLocus.Name = "CHG_FrqLocus"
        Me.CHG_FrqLocus.Size = New System.Drawing.Size(56, 24)
        Me.CHG_FrqLocus.TabIndex = 49
        Me.CHG_FrqLocus.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.CHG_FrqLocus, "周波数トレース軌跡の表示色を変更します")
        '
        'CHG_QCsr
        '
        Me.CHG_QCsr.Location = New System.Drawing.Point(228, 207)
        Me.CHG_QCsr.Name = "CHG_QCsr"
        Me.CHG_QCsr.Size = New System.Drawing.Size(56, 24)
        Me.CHG_QCsr.TabIndex = 46
        Me.CHG_QCsr.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.CHG_QCsr, "定Qカーソルの表示色を変更します")
        '
        'CHG_SWRCsr
        '
        Me.CHG_SWRCsr.Location = New System.Drawing.Point(228, 180)
        Me.CHG_SWRCsr.Name = "CHG_SWRCsr"
        Me.CHG_SWRCsr.Size = New System.Drawing.Size(56, 24)
        Me.CHG_SWRCsr.TabIndex = 43
        Me.CHG_SWRCsr.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.CHG_SWRCsr, "SWRカーソルの表示色を変更する")
        '
        'CHG_Conj
        '
        Me.CHG_Conj.Location = New System.Drawing.Point(228, 153)
        Me.CHG_Conj.Name = "CHG_Conj"
        Me.CHG_Conj.Size = New System.Drawing.Size(56, 24)
        Me.CHG_Conj.TabIndex = 40
        Me.CHG_Conj.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.CHG_Conj, "複素共役マーカ（周波数軌跡）の表示色を変更します")
        '
        'GHG_RXGB
        '
        Me.GHG_RXGB.Location = New System.Drawing.Point(228, 126)
        Me.GHG_RXGB.Name = "GHG_RXGB"
        Me.GHG_RXGB.Size = New System.Drawing.Size(56, 24)
        Me.GHG_RXGB.TabIndex = 37
        Me.GHG_RXGB.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.GHG_RXGB, "Constant R,Constant X,Constant G, Constant Bの各カーソル表示色を変更します")
        '
        'CHG_Ychart
        '
        Me.CHG_Ychart.Location = New System.Drawing.Point(228, 72)
        Me.CHG_Ychart.Name = "CHG_Ychart"
        Me.CHG_Ychart.Size = New System.Drawing.Size(56, 24)
        Me.CHG_Ychart.TabIndex = 34
        Me.CHG_Ychart.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.CHG_Ychart, "アドミッタンスチャートの表示色を変更します")
        '
        'CHG_Zchart
        '
        Me.CHG_Zchart.Location = New System.Drawing.Point(228, 16)
        Me.CHG_Zchart.Name = "CHG_Zchart"
        Me.CHG_Zchart.Size = New System.Drawing.Size(56, 24)
        Me.CHG_Zchart.TabIndex = 31
        Me.CHG_Zchart.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.CHG_Zchart, "インピーダンスチャートの表示色を変更します")
        '
        'CHG_nZchart
        '
        Me.CHG_nZchart.Location = New System.Drawing.Point(228, 44)
        Me.CHG_nZchart.Name = "CHG_nZchart"
        Me.CHG_nZchart.Size = New System.Drawing.Size(56, 24)
        Me.CHG_nZchart.TabIndex = 58
        Me.CHG_nZchart.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.CHG_nZchart, "インピーダンスチャートの表示色を変更します")
        '
        'Chg_nYchart
        '
        Me.Chg_nYchart.Location = New System.Drawing.Point(228, 99)
        Me.Chg_nYchart.Name = "Chg_nYchart"
        Me.Chg_nYchart.Size = New System.Drawing.Size(56, 24)
        Me.Chg_nYchart.TabIndex = 61
        Me.Chg_nYchart.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.Chg_nYchart, "アドミッタンスチャートの表示色を変更します")
        '
        'CHG_MkrFont
        '
        Me.CHG_MkrFont.Location = New System.Drawing.Point(157, 45)
        Me.CHG_MkrFont.Name = "CHG_MkrFont"
        Me.CHG_MkrFont.Size = New System.Drawing.Size(56, 24)
        Me.CHG_MkrFont.TabIndex = 56
        Me.CHG_MkrFont.Text = "Set"
        '
        'ColorsSelection
        '
        Me.ColorsSelection.Controls.Add(Me.Chg_nYchart)
        Me.ColorsSelection.Controls.Add(Me.Panel_nYchart)
        Me.ColorsSelection.Controls.Add(Me.Label12)
        Me.ColorsSelection.Controls.Add(Me.CHG_nZchart)
        Me.ColorsSelection.Controls.Add(Me.Panel_nZchart)
        Me.ColorsSelection.Controls.Add(Me.Label11)
        Me.ColorsSelection.Controls.Add(Me.CHG_FreqMkr)
        Me.ColorsSelection.Controls.Add(Me.Panel_FrqMarker)
        Me.ColorsSelection.Controls.Add(Me.Label9)
        Me.ColorsSelection.Controls.Add(Me.CHG_ImpCsr)
        Me.ColorsSelection.Controls.Add(Me.Panel_ImpCsr)
        Me.ColorsSelection.Controls.Add(Me.Label8)
        Me.ColorsSelection.Controls.Add(Me.CHG_FrqLocus)
        Me.ColorsSelection.Controls.Add(Me.Panel_FrqLocus)
        Me.ColorsSelection.Controls.Add(Me.Label7)
        Me.ColorsSelection.Controls.Add(Me.CHG_QCsr)
        Me.ColorsSelection.Controls.Add(Me.Panel_Qcsr)
        Me.ColorsSelection.Controls.Add(Me.Label6)
        Me.ColorsSelection.Controls.Add(Me.CHG_SWRCsr)
        Me.ColorsSelection.Controls.Add(Me.Panel_SWRCsr)
        Me.ColorsSelection.Controls.Add(Me.Label5)
        Me.ColorsSelection.Controls.Add(Me.CHG_Conj)
        Me.ColorsSelection.Controls.Add(Me.Panel_ConjCsr)
        Me.ColorsSelection.Controls.Add(Me.Label4)
        Me.ColorsSelection.Controls.Add(Me.GHG_RXGB)
        Me.ColorsSelection.Controls.Add(Me.Panel_RXGBcsr)
        Me.ColorsSelection.Controls.Add(Me.Label3)
        Me.ColorsSelection.Controls.Add(Me.CHG_Ychart)
        Me.ColorsSelection.Controls.Add(Me.Panel_Ychart)
        Me.ColorsSelection.Controls.Add(Me.Label2)
        Me.ColorsSelection.Controls.Add(Me.CHG_Zchart)
        Me.ColorsSelection.Controls.Add(Me.Panel_Zchart)
        Me.ColorsSelection.Controls.Add(Me.Label1)
        Me.ColorsSelection.Location = New System.Drawing.Point(234, 8)
        Me.ColorsSelection.Name = "ColorsSelection"
        Me.ColorsSelection.Size = New System.Drawing.Size(298, 319)
        Me.ColorsSelection.TabIndex = 29
        Me.ColorsSelection.TabStop = False
        Me.ColorsSelection.Text = "Colors"
        '
        'Panel_nYchart
        '
        Me.Panel_nYchart.BackColor = System.Drawing.Color.Tan
        Me.Panel_nYchart.Location = New System.Drawing.Point(187, 99)
        Me.Panel_nYchart.Name = "Panel_nYchart"
        Me.Panel_nYchart.Size = New System.Drawing.Size(33, 24)
        Me.Panel_nYchart.TabIndex = 60
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 99)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(173, 24)
        Me.Label12.TabIndex = 59
        Me.Label12.Text = "Admitance chart"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_nZchart
        '
        Me.Panel_nZchart.BackColor = System.Drawing.Color.MediumAquamarine
        Me.Panel_nZchart.Location = New System.Drawing.Point(187, 44)
        Me.Panel_nZchart.Name = "Panel_nZchart"
        Me.Panel_nZchart.Size = New System.Drawing.Size(33, 24)
        Me.Panel_nZchart.TabIndex = 57
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(173, 24)
        Me.Label11.TabIndex = 56
        Me.Label11.Text = "Impedance chart"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_FrqMarker
        '
        Me.Panel_FrqMarker.BackColor = System.Drawing.Color.Green
        Me.Panel_FrqMarker.Location = New System.Drawing.Point(187, 288)
        Me.Panel_FrqMarker.Name = "Panel_FrqMarker"
        Me.Panel_FrqMarker.Size = New System.Drawing.Size(33, 24)
        Me.Panel_FrqMarker.TabIndex = 54
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 288)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(173, 24)
        Me.Label9.TabIndex = 53
        Me.Label9.Text = "unselected marker"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_ImpCsr
        '
        Me.Panel_ImpCsr.BackColor = System.Drawing.Color.Green
        Me.Panel_ImpCsr.Location = New System.Drawing.Point(187, 234)
        Me.Panel_ImpCsr.Name = "Panel_ImpCsr"
        Me.Panel_ImpCsr.Size = New System.Drawing.Size(33, 24)
        Me.Panel_ImpCsr.TabIndex = 51
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 234)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(173, 24)
        Me.Label8.TabIndex = 50
        Me.Label8.Text = "Imported scale"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_FrqLocus
        '
        Me.Panel_FrqLocus.BackColor = System.Drawing.Color.Green
        Me.Panel_FrqLocus.Location = New System.Drawing.Point(187, 261)
        Me.Panel_FrqLocus.Name = "Panel_FrqLocus"
        Me.Panel_FrqLocus.Size = New System.Drawing.Size(33, 24)
        Me.Panel_FrqLocus.TabIndex = 48
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 261)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(173, 24)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "Frequency locus"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_Qcsr
        '
        Me.Panel_Qcsr.BackColor = System.Drawing.Color.Green
        Me.Panel_Qcsr.Location = New System.Drawing.Point(187, 207)
        Me.Panel_Qcsr.Name = "Panel_Qcsr"
        Me.Panel_Qcsr.Size = New System.Drawing.Size(33, 24)
        Me.Panel_Qcsr.TabIndex = 45
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 207)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(173, 24)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "Q scale"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_SWRCsr
        '
        Me.Panel_SWRCsr.BackColor = System.Drawing.Color.Green
        Me.Panel_SWRCsr.Location = New System.Drawing.Point(187, 180)
        Me.Panel_SWRCsr.Name = "Panel_SWRCsr"
        Me.Panel_SWRCsr.Size = New System.Drawing.Size(33, 24)
        Me.Panel_SWRCsr.TabIndex = 42
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(173, 24)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "SWR scale"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_ConjCsr
        '
        Me.Panel_ConjCsr.BackColor = System.Drawing.Color.Green
        Me.Panel_ConjCsr.Location = New System.Drawing.Point(187, 153)
        Me.Panel_ConjCsr.Name = "Panel_ConjCsr"
        Me.Panel_ConjCsr.Size = New System.Drawing.Size(33, 24)
        Me.Panel_ConjCsr.TabIndex = 39
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 153)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(173, 24)
        Me.Label4.TabIndex = 38
        Me.Label4.Text = "Conjugate point"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_RXGBcsr
        '
        Me.Panel_RXGBcsr.BackColor = System.Drawing.Color.Green
        Me.Panel_RXGBcsr.Location = New System.Drawing.Point(187, 126)
        Me.Panel_RXGBcsr.Name = "Panel_RXGBcsr"
        Me.Panel_RXGBcsr.Size = New System.Drawing.Size(33, 24)
        Me.Panel_RXGBcsr.TabIndex = 36
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 126)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(173, 24)
        Me.Label3.TabIndex = 35
        Me.Label3.Text = "Additional lines"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_Ychart
        '
        Me.Panel_Ychart.BackColor = System.Drawing.Color.Green
        Me.Panel_Ychart.Location = New System.Drawing.Point(187, 72)
        Me.Panel_Ychart.Name = "Panel_Ychart"
        Me.Panel_Ychart.Size = New System.Drawing.Size(33, 24)
        Me.Panel_Ychart.TabIndex = 33
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(173, 24)
        Me.Label2.TabIndex = 32
        Me.Label2.Text = "Admitance chart"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel_Zchart
        '
        Me.Panel_Zchart.BackColor = System.Drawing.Color.Green
        Me.Panel_Zchart.Location = New System.Drawing.Point(187, 16)
        Me.Panel_Zchart.Name = "Panel_Zchart"
        Me.Panel_Zchart.Size = New System.Drawing.Size(33, 24)
        Me.Panel_Zchart.TabIndex = 30
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(175, 24)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "Impedance chart(positive zone)"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FontsSelection
        '
        Me.FontsSelection.Controls.Add(Me.Label10)
        Me.FontsSelection.Controls.Add(Me.SelectedSize)
        Me.FontsSelection.Controls.Add(Me.FontSizeLabel)
        Me.FontsSelection.Controls.Add(Me.CHG_MkrFont)
        Me.FontsSelection.Controls.Add(Me.SelectedFont)
        Me.FontsSelection.Location = New System.Drawing.Point(8, 88)
        Me.FontsSelection.Name = "FontsSelection"
        Me.FontsSelection.Size = New System.Drawing.Size(220, 76)
        Me.FontsSelection.TabIndex = 30
        Me.FontsSelection.TabStop = False
        Me.FontsSelection.Text = "Font of Marker's number"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(80, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(15, 12)
        Me.Label10.TabIndex = 59
        Me.Label10.Text = "pt"
        '
        'SelectedSize
        '
        Me.SelectedSize.Location = New System.Drawing.Point(47, 51)
        Me.SelectedSize.Name = "SelectedSize"
        Me.SelectedSize.Size = New System.Drawing.Size(27, 12)
        Me.SelectedSize.TabIndex = 58
        Me.SelectedSize.Text = "6"
        Me.SelectedSize.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FontSizeLabel
        '
        Me.FontSizeLabel.AutoSize = True
        Me.FontSizeLabel.Location = New System.Drawing.Point(15, 51)
        Me.FontSizeLabel.Name = "FontSizeLabel"
        Me.FontSizeLabel.Size = New System.Drawing.Size(26, 12)
        Me.FontSizeLabel.TabIndex = 57
        Me.FontSizeLabel.Text = "Size"
        '
        'SelectedFont
        '
        Me.SelectedFont.AutoSize = True
        Me.SelectedFont.Location = New System.Drawing.Point(15, 24)
        Me.SelectedFont.Name = "SelectedFont"
        Me.SelectedFont.Size = New System.Drawing.Size(93, 12)
        Me.SelectedFont.TabIndex = 0
        Me.SelectedFont.Text = "TimesNewRoman"
        '
        'LanguageSelection
        '
        Me.LanguageSelection.Controls.Add(Me.SelectedEnglish)
        Me.LanguageSelection.Controls.Add(Me.SelectedJapanese)
        Me.LanguageSelection.Location = New System.Drawing.Point(8, 14)
        Me.LanguageSelection.Name = "LanguageSelection"
        Me.LanguageSelection.Size = New System.Drawing.Size(219, 66)
        Me.LanguageSelection.TabIndex = 31
        Me.LanguageSelection.TabStop = False
        Me.LanguageSelection.Text = "Language"
        '
        'SelectedEnglish
        '
        Me.SelectedEnglish.AutoSize = True
        Me.SelectedEnglish.Location = New System.Drawing.Point(23, 42)
        Me.SelectedEnglish.Name = "SelectedEnglish"
        Me.SelectedEnglish.Size = New System.Drawing.Size(60, 16)
        Me.SelectedEnglish.TabIndex = 1
        Me.SelectedEnglish.TabStop = True
        Me.SelectedEnglish.Text = "English"
        Me.SelectedEnglish.UseVisualStyleBackColor = True
        '
        'SelectedJapanese
        '
        Me.SelectedJapanese.AutoSize = True
        Me.SelectedJapanese.Location = New System.Drawing.Point(23, 23)
        Me.SelectedJapanese.Name = "SelectedJapanese"
        Me.SelectedJapanese.Size = New System.Drawing.Size(72, 16)
        Me.SelectedJapanese.TabIndex = 0
        Me.SelectedJapanese.TabStop = True
        Me.SelectedJapanese.Text = "Japanese"
        Me.SelectedJapanese.UseVisualStyleBackColor = True
        '
        'ChartSize
        '
        Me.ChartSize.Controls.Add(Me.CheckDrawNegArea)
        Me.ChartSize.Controls.Add(Me.VScrollRadius)
        Me.ChartSize.Controls.Add(Me.RadiusOfSmith)
        Me.ChartSize.Controls.Add(Me.XSCREEN)
        Me.ChartSize.Location = New System.Drawing.Point(9, 171)
        Me.ChartSize.Name = "ChartSize"
        Me.ChartSize.Size = New System.Drawing.Size(219, 95)
        Me.ChartSize.TabIndex = 32
        Me.ChartSize.TabStop = False
        Me.ChartSize.Text = "Radius of Smith chart"
        '
        'CheckDrawNegArea
        '
        Me.CheckDrawNegArea.AutoSize = True
        Me.CheckDrawNegArea.Location = New System.Drawing.Point(36, 62)
        Me.CheckDrawNegArea.Name = "CheckDrawNegArea"
        Me.CheckDrawNegArea.Size = New System.Drawing.Size(146, 16)
        Me.CheckDrawNegArea.TabIndex = 4
        Me.CheckDrawNegArea.Text = "Show scales of -Z zone"
        Me.CheckDrawNegArea.UseVisualStyleBackColor = True
        '
        'VScrollRadius
        '
        Me.VScrollRadius.LargeChange = 1
        Me.VScrollRadius.Location = New System.Drawing.Point(74, 26)
        Me.VScrollRadius.Maximum = 20
        Me.VScrollRadius.Name = "VScrollRadius"
        Me.VScrollRadius.Size = New System.Drawing.Size(16, 18)
        Me.VScrollRadius.TabIndex = 3
        '
        'RadiusOfSmith
        '
        Me.RadiusOfSmith.Location = New System.Drawing.Point(36, 26)
        Me.RadiusOfSmith.Name = "RadiusOfSmith"
        Me.RadiusOfSmith.Size = New System.Drawing.Size(37, 19)
        Me.RadiusOfSmith.TabIndex = 2
        Me.RadiusOfSmith.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'XSCREEN
        '
        Me.XSCREEN.AutoSize = True
        Me.XSCREEN.Location = New System.Drawing.Point(89, 28)
        Me.XSCREEN.Name = "XSCREEN"
        Me.XSCREEN.Size = New System.Drawing.Size(79, 12)
        Me.XSCREEN.TabIndex = 1
        Me.XSCREEN.Text = "x plotting area"
        '
        'Form_ColorSet
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(539, 336)
        Me.Controls.Add(Me.ChartSize)
        Me.Controls.Add(Me.LanguageSelection)
        Me.Controls.Add(Me.FontsSelection)
        Me.Controls.Add(Me.ColorsSelection)
        Me.Controls.Add(Me.Cansel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_ColorSet"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Font and Colors"
        Me.ColorsSelection.ResumeLayout(False)
        Me.FontsSelection.ResumeLayout(False)
        Me.FontsSelection.PerformLayout()
        Me.LanguageSelection.ResumeLayout(False)
        Me.LanguageSelection.PerformLayout()
        Me.ChartSize.ResumeLayout(False)
        Me.ChartSize.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ColorsSelection As System.Windows.Forms.GroupBox
    Friend WithEvents CHG_FreqMkr As System.Windows.Forms.Button
    Friend WithEvents Panel_FrqMarker As System.Windows.Forms.Panel
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CHG_ImpCsr As System.Windows.Forms.Button
    Friend WithEvents Panel_ImpCsr As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CHG_FrqLocus As System.Windows.Forms.Button
    Friend WithEvents Panel_FrqLocus As System.Windows.Forms.Panel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CHG_QCsr As System.Windows.Forms.Button
    Friend WithEvents Panel_Qcsr As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CHG_SWRCsr As System.Windows.Forms.Button
    Friend WithEvents Panel_SWRCsr As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CHG_Conj As System.Windows.Forms.Button
    Friend WithEvents Panel_ConjCsr As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GHG_RXGB As System.Windows.Forms.Button
    Friend WithEvents Panel_RXGBcsr As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CHG_Ychart As System.Windows.Forms.Button
    Friend WithEvents Panel_Ychart As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CHG_Zchart As System.Windows.Forms.Button
    Friend WithEvents Panel_Zchart As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FontsSelection As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SelectedSize As System.Windows.Forms.Label
    Friend WithEvents FontSizeLabel As System.Windows.Forms.Label
    Friend WithEvents CHG_MkrFont As System.Windows.Forms.Button
    Friend WithEvents SelectedFont As System.Windows.Forms.Label
    Friend WithEvents LanguageSelection As System.Windows.Forms.GroupBox
    Friend WithEvents SelectedEnglish As System.Windows.Forms.RadioButton
    Friend WithEvents SelectedJapanese As System.Windows.Forms.RadioButton
    Friend WithEvents ChartSize As System.Windows.Forms.GroupBox
    Friend WithEvents XSCREEN As System.Windows.Forms.Label
    Friend WithEvents VScrollRadius As System.Windows.Forms.VScrollBar
    Friend WithEvents RadiusOfSmith As System.Windows.Forms.TextBox
    Friend WithEvents Chg_nYchart As System.Windows.Forms.Button
    Friend WithEvents Panel_nYchart As System.Windows.Forms.Panel
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents CHG_nZchart As System.Windows.Forms.Button
    Friend WithEvents Panel_nZchart As System.Windows.Forms.Panel
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CheckDrawNegArea As System.Windows.Forms.CheckBox

End Class
