Partial Class SetSWR
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Friend WithEvents SWRValue As System.Windows.Forms.TextBox
    Friend WithEvents SWRValueTitle As System.Windows.Forms.Label
    ' メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    ' Windows フォーム デザイナーを使用して変更できます。  
    ' コード エディターを使って変更しないでください。
    Friend WithEvents SetButton As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SetSWR))
        Me.SWRValue = New System.Windows.Forms.TextBox()
        Me.SetButton = New System.Windows.Forms.Button()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.ExitButton = New System.Windows.Forms.Button()
        Me.SWRValueTitle = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SuspendLayout()
        '
        'SWRValue
        '
        Me.SWRValue.Location = New System.Drawing.Point(128, 16)
        Me.SWRValue.Name = "SWRValue"
        Me.SWRValue.Size = New System.Drawing.Size(64, 19)
        Me.SWRValue.TabIndex = 1
        Me.SWRValue.Text = "Text1"
        Me.SWRValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SetButton
        '
        Me.SetButton.Location = New System.Drawing.Point(48, 48)
        Me.SetButton.Name = "SetButton"
        Me.SetButton.Size = New System.Drawing.Size(75, 23)
        Me.SetButton.TabIndex = 2
        Me.SetButton.Text = "Set"
        Me.ToolTip1.SetToolTip(Me.SetButton, "カーソルを表示します")
        '
        'VScroll1
        '
        Me.VScroll1.Location = New System.Drawing.Point(192, 13)
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(16, 24)
        Me.VScroll1.TabIndex = 8
        '
        'ExitButton
        '
        Me.ExitButton.Location = New System.Drawing.Point(128, 48)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(75, 23)
        Me.ExitButton.TabIndex = 3
        Me.ExitButton.Text = "Exit"
        Me.ToolTip1.SetToolTip(Me.ExitButton, "ダイアログを終了します")
        '
        'SWRValueTitle
        '
        Me.SWRValueTitle.Location = New System.Drawing.Point(24, 16)
        Me.SWRValueTitle.Name = "SWRValueTitle"
        Me.SWRValueTitle.Size = New System.Drawing.Size(96, 23)
        Me.SWRValueTitle.TabIndex = 13
        Me.SWRValueTitle.Text = "SWR value"
        Me.SWRValueTitle.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SetSWR
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(256, 77)
        Me.ControlBox = False
        Me.Controls.Add(Me.SWRValueTitle)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.SetButton)
        Me.Controls.Add(Me.SWRValue)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SetSWR"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SWR"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
