<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_FileTypeDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_FileTypeDialog))
        Me.MarkerTypeReIm = New System.Windows.Forms.RadioButton()
        Me.MarkerTypeRjX = New System.Windows.Forms.RadioButton()
        Me.MarkerTypeMagPhs = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OKbutton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'MarkerTypeReIm
        '
        Me.MarkerTypeReIm.AutoSize = True
        Me.MarkerTypeReIm.Location = New System.Drawing.Point(71, 31)
        Me.MarkerTypeReIm.Name = "MarkerTypeReIm"
        Me.MarkerTypeReIm.Size = New System.Drawing.Size(58, 16)
        Me.MarkerTypeReIm.TabIndex = 0
        Me.MarkerTypeReIm.TabStop = True
        Me.MarkerTypeReIm.Text = "Re+jIm"
        Me.MarkerTypeReIm.UseVisualStyleBackColor = True
        '
        'MarkerTypeRjX
        '
        Me.MarkerTypeRjX.AutoSize = True
        Me.MarkerTypeRjX.Location = New System.Drawing.Point(71, 53)
        Me.MarkerTypeRjX.Name = "MarkerTypeRjX"
        Me.MarkerTypeRjX.Size = New System.Drawing.Size(47, 16)
        Me.MarkerTypeRjX.TabIndex = 1
        Me.MarkerTypeRjX.TabStop = True
        Me.MarkerTypeRjX.Text = "R+jX"
        Me.MarkerTypeRjX.UseVisualStyleBackColor = True
        '
        'MarkerTypeMagPhs
        '
        Me.MarkerTypeMagPhs.AutoSize = True
        Me.MarkerTypeMagPhs.Location = New System.Drawing.Point(71, 75)
        Me.MarkerTypeMagPhs.Name = "MarkerTypeMagPhs"
        Me.MarkerTypeMagPhs.Size = New System.Drawing.Size(87, 16)
        Me.MarkerTypeMagPhs.TabIndex = 2
        Me.MarkerTypeMagPhs.TabStop = True
        Me.MarkerTypeMagPhs.Text = "Mag∠Phase"
        Me.MarkerTypeMagPhs.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(194, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Please select the file format to input"
        '
        'OKbutton
        '
        Me.OKbutton.Location = New System.Drawing.Point(78, 100)
        Me.OKbutton.Name = "OKbutton"
        Me.OKbutton.Size = New System.Drawing.Size(72, 23)
        Me.OKbutton.TabIndex = 4
        Me.OKbutton.Text = "OK"
        Me.OKbutton.UseVisualStyleBackColor = True
        '
        'Form_FileTypeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(227, 135)
        Me.ControlBox = False
        Me.Controls.Add(Me.OKbutton)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MarkerTypeMagPhs)
        Me.Controls.Add(Me.MarkerTypeRjX)
        Me.Controls.Add(Me.MarkerTypeReIm)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_FileTypeDialog"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Importing Marker"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents MarkerTypeReIm As RadioButton
    Friend WithEvents MarkerTypeRjX As RadioButton
    Friend WithEvents MarkerTypeMagPhs As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents OKbutton As Button
End Class
