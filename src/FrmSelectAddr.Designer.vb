<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectAddr
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TxtPostCode = New System.Windows.Forms.TextBox()
        Me.LstProvince = New System.Windows.Forms.ListBox()
        Me.LstAmphur = New System.Windows.Forms.ListBox()
        Me.LstDistrict = New System.Windows.Forms.ListBox()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label24.Location = New System.Drawing.Point(12, 9)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(69, 16)
        Me.Label24.TabIndex = 186
        Me.Label24.Text = "รหัสไปรษณีย์"
        '
        'TxtPostCode
        '
        Me.TxtPostCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtPostCode.Location = New System.Drawing.Point(12, 28)
        Me.TxtPostCode.MaxLength = 25
        Me.TxtPostCode.Name = "TxtPostCode"
        Me.TxtPostCode.Size = New System.Drawing.Size(69, 22)
        Me.TxtPostCode.TabIndex = 185
        '
        'LstProvince
        '
        Me.LstProvince.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LstProvince.FormattingEnabled = True
        Me.LstProvince.ItemHeight = 16
        Me.LstProvince.Location = New System.Drawing.Point(13, 62)
        Me.LstProvince.Name = "LstProvince"
        Me.LstProvince.Size = New System.Drawing.Size(149, 196)
        Me.LstProvince.TabIndex = 187
        '
        'LstAmphur
        '
        Me.LstAmphur.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LstAmphur.FormattingEnabled = True
        Me.LstAmphur.ItemHeight = 16
        Me.LstAmphur.Location = New System.Drawing.Point(168, 62)
        Me.LstAmphur.Name = "LstAmphur"
        Me.LstAmphur.Size = New System.Drawing.Size(149, 196)
        Me.LstAmphur.TabIndex = 188
        '
        'LstDistrict
        '
        Me.LstDistrict.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LstDistrict.FormattingEnabled = True
        Me.LstDistrict.ItemHeight = 16
        Me.LstDistrict.Location = New System.Drawing.Point(323, 62)
        Me.LstDistrict.Name = "LstDistrict"
        Me.LstDistrict.Size = New System.Drawing.Size(149, 196)
        Me.LstDistrict.TabIndex = 189
        '
        'CmdOK
        '
        Me.CmdOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdOK.Location = New System.Drawing.Point(380, 33)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(92, 23)
        Me.CmdOK.TabIndex = 226
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'FrmSelectAddr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(487, 267)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.LstDistrict)
        Me.Controls.Add(Me.LstAmphur)
        Me.Controls.Add(Me.LstProvince)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.TxtPostCode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelectAddr"
        Me.Text = "เลือกที่อยู่"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TxtPostCode As System.Windows.Forms.TextBox
    Friend WithEvents LstProvince As System.Windows.Forms.ListBox
    Friend WithEvents LstAmphur As System.Windows.Forms.ListBox
    Friend WithEvents LstDistrict As System.Windows.Forms.ListBox
    Friend WithEvents CmdOK As System.Windows.Forms.Button
End Class
