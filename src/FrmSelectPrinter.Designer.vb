<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectPrinter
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
        Me.CmdOK = New System.Windows.Forms.Button
        Me.LblSelectPrinter = New System.Windows.Forms.Label
        Me.CmbSelectPrinter = New System.Windows.Forms.ComboBox
        Me.SuspendLayout()
        '
        'CmdOK
        '
        Me.CmdOK.Location = New System.Drawing.Point(413, 24)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(75, 23)
        Me.CmdOK.TabIndex = 34
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'LblSelectPrinter
        '
        Me.LblSelectPrinter.AutoSize = True
        Me.LblSelectPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSelectPrinter.Location = New System.Drawing.Point(3, 5)
        Me.LblSelectPrinter.Name = "LblSelectPrinter"
        Me.LblSelectPrinter.Size = New System.Drawing.Size(80, 16)
        Me.LblSelectPrinter.TabIndex = 33
        Me.LblSelectPrinter.Text = "เลือกเครื่องพิมพ์"
        '
        'CmbSelectPrinter
        '
        Me.CmbSelectPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbSelectPrinter.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbSelectPrinter.FormattingEnabled = True
        Me.CmbSelectPrinter.Location = New System.Drawing.Point(3, 24)
        Me.CmbSelectPrinter.Name = "CmbSelectPrinter"
        Me.CmbSelectPrinter.Size = New System.Drawing.Size(404, 24)
        Me.CmbSelectPrinter.TabIndex = 32
        '
        'FrmSelectPrinter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(495, 57)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.LblSelectPrinter)
        Me.Controls.Add(Me.CmbSelectPrinter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmSelectPrinter"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "เลือกเครื่องพิมพ์"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents LblSelectPrinter As System.Windows.Forms.Label
    Friend WithEvents CmbSelectPrinter As System.Windows.Forms.ComboBox
End Class
