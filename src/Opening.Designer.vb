<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Opening
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Opening))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.VersionNo = New System.Windows.Forms.Label()
        Me.Date_Time = New System.Windows.Forms.Label()
        Me.OpeningWait = New System.Windows.Forms.Timer(Me.components)
        Me.Date_TimeTop = New System.Windows.Forms.Label()
        Me.VersionNotop = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft YaHei", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(109, 106)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 23)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Version"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'VersionNo
        '
        Me.VersionNo.BackColor = System.Drawing.Color.Transparent
        Me.VersionNo.Font = New System.Drawing.Font("Microsoft YaHei", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VersionNo.Location = New System.Drawing.Point(173, 106)
        Me.VersionNo.Name = "VersionNo"
        Me.VersionNo.Size = New System.Drawing.Size(121, 23)
        Me.VersionNo.TabIndex = 4
        Me.VersionNo.Text = "Label4"
        Me.VersionNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Date_Time
        '
        Me.Date_Time.BackColor = System.Drawing.Color.Transparent
        Me.Date_Time.Font = New System.Drawing.Font("Microsoft YaHei", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date_Time.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Date_Time.Location = New System.Drawing.Point(109, 127)
        Me.Date_Time.Name = "Date_Time"
        Me.Date_Time.Size = New System.Drawing.Size(185, 25)
        Me.Date_Time.TabIndex = 5
        Me.Date_Time.Text = "Label4"
        Me.Date_Time.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'OpeningWait
        '
        Me.OpeningWait.Interval = 5000
        '
        'Date_TimeTop
        '
        Me.Date_TimeTop.BackColor = System.Drawing.Color.Transparent
        Me.Date_TimeTop.Font = New System.Drawing.Font("Microsoft YaHei", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Date_TimeTop.ForeColor = System.Drawing.Color.Yellow
        Me.Date_TimeTop.Location = New System.Drawing.Point(109, 131)
        Me.Date_TimeTop.Name = "Date_TimeTop"
        Me.Date_TimeTop.Size = New System.Drawing.Size(185, 25)
        Me.Date_TimeTop.TabIndex = 12
        Me.Date_TimeTop.Text = "Label4"
        Me.Date_TimeTop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VersionNotop
        '
        Me.VersionNotop.BackColor = System.Drawing.Color.Transparent
        Me.VersionNotop.Font = New System.Drawing.Font("Microsoft YaHei", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionNotop.ForeColor = System.Drawing.Color.Yellow
        Me.VersionNotop.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.VersionNotop.Location = New System.Drawing.Point(193, 106)
        Me.VersionNotop.Name = "VersionNotop"
        Me.VersionNotop.Size = New System.Drawing.Size(101, 23)
        Me.VersionNotop.TabIndex = 11
        Me.VersionNotop.Text = "Label4"
        Me.VersionNotop.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Microsoft YaHei", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Yellow
        Me.Label5.Location = New System.Drawing.Point(109, 106)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(78, 23)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Version"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Opening
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.BackgroundImage = My.Resources.Icon4_3
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(400, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.Date_TimeTop)
        Me.Controls.Add(Me.VersionNotop)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Date_Time)
        Me.Controls.Add(Me.VersionNo)
        Me.Controls.Add(Me.Label3)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimizeBox = False
        Me.Name = "Opening"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mr.Smith"
        Me.TransparencyKey = System.Drawing.Color.White
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents VersionNo As System.Windows.Forms.Label
    Friend WithEvents Date_Time As System.Windows.Forms.Label
    Private WithEvents OpeningWait As System.Windows.Forms.Timer
    Friend WithEvents Date_TimeTop As System.Windows.Forms.Label
    Friend WithEvents VersionNotop As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
