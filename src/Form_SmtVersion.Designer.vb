<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_SmtVersion
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_SmtVersion))
        Me.OKbutton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SmtVer3 = New System.Windows.Forms.RadioButton()
        Me.SmtVer4 = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'OKbutton
        '
        Me.OKbutton.Location = New System.Drawing.Point(106, 105)
        Me.OKbutton.Name = "OKbutton"
        Me.OKbutton.Size = New System.Drawing.Size(72, 23)
        Me.OKbutton.TabIndex = 8
        Me.OKbutton.Text = "OK"
        Me.OKbutton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(257, 25)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Do you want to save in the old version format?"
        '
        'SmtVer3
        '
        Me.SmtVer3.AutoSize = True
        Me.SmtVer3.Location = New System.Drawing.Point(37, 64)
        Me.SmtVer3.Name = "SmtVer3"
        Me.SmtVer3.Size = New System.Drawing.Size(211, 16)
        Me.SmtVer3.TabIndex = 6
        Me.SmtVer3.TabStop = True
        Me.SmtVer3.Text = "Continue saving with current version"
        Me.SmtVer3.UseVisualStyleBackColor = True
        '
        'SmtVer4
        '
        Me.SmtVer4.Location = New System.Drawing.Point(37, 33)
        Me.SmtVer4.Name = "SmtVer4"
        Me.SmtVer4.Size = New System.Drawing.Size(211, 34)
        Me.SmtVer4.TabIndex = 5
        Me.SmtVer4.TabStop = True
        Me.SmtVer4.Text = "Updete to Ver4 format" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(Mr.Smith Ver3.3 can't read it)"
        Me.SmtVer4.UseVisualStyleBackColor = True
        '
        'Form_SmtVersion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(281, 135)
        Me.ControlBox = False
        Me.Controls.Add(Me.OKbutton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.SmtVer3)
        Me.Controls.Add(Me.SmtVer4)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_SmtVersion"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Saving format"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OKbutton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SmtVer3 As System.Windows.Forms.RadioButton
    Friend WithEvents SmtVer4 As System.Windows.Forms.RadioButton
End Class
