<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInvIssue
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
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.CmdSelectAddr = New System.Windows.Forms.Button()
        Me.TxtAddr = New System.Windows.Forms.TextBox()
        Me.CmdSelectPrinter = New System.Windows.Forms.Button()
        Me.LblPrinter = New System.Windows.Forms.Label()
        Me.LblETaxInvNo = New System.Windows.Forms.Label()
        Me.TxtETaxInvNo = New System.Windows.Forms.TextBox()
        Me.CmdInquiry = New System.Windows.Forms.Button()
        Me.TxtPayload = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'LblStatus
        '
        Me.LblStatus.AutoSize = True
        Me.LblStatus.Location = New System.Drawing.Point(12, 9)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.TabIndex = 0
        '
        'CmdSelectAddr
        '
        Me.CmdSelectAddr.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdSelectAddr.Location = New System.Drawing.Point(12, 36)
        Me.CmdSelectAddr.Name = "CmdSelectAddr"
        Me.CmdSelectAddr.Size = New System.Drawing.Size(130, 25)
        Me.CmdSelectAddr.TabIndex = 1
        Me.CmdSelectAddr.Text = "เลือกที่อยู่"
        '
        'TxtAddr
        '
        Me.TxtAddr.Location = New System.Drawing.Point(148, 37)
        Me.TxtAddr.Name = "TxtAddr"
        Me.TxtAddr.ReadOnly = True
        Me.TxtAddr.Size = New System.Drawing.Size(424, 22)
        Me.TxtAddr.TabIndex = 2
        '
        'CmdSelectPrinter
        '
        Me.CmdSelectPrinter.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdSelectPrinter.Location = New System.Drawing.Point(12, 67)
        Me.CmdSelectPrinter.Name = "CmdSelectPrinter"
        Me.CmdSelectPrinter.Size = New System.Drawing.Size(130, 25)
        Me.CmdSelectPrinter.TabIndex = 3
        Me.CmdSelectPrinter.Text = "เลือกเครื่องพิมพ์"
        '
        'LblPrinter
        '
        Me.LblPrinter.AutoSize = True
        Me.LblPrinter.Location = New System.Drawing.Point(148, 71)
        Me.LblPrinter.Name = "LblPrinter"
        Me.LblPrinter.TabIndex = 4
        '
        'LblETaxInvNo
        '
        Me.LblETaxInvNo.AutoSize = True
        Me.LblETaxInvNo.Location = New System.Drawing.Point(12, 103)
        Me.LblETaxInvNo.Name = "LblETaxInvNo"
        Me.LblETaxInvNo.TabIndex = 5
        Me.LblETaxInvNo.Text = "เลขที่ใบกำกับภาษี"
        '
        'TxtETaxInvNo
        '
        Me.TxtETaxInvNo.Location = New System.Drawing.Point(148, 100)
        Me.TxtETaxInvNo.Name = "TxtETaxInvNo"
        Me.TxtETaxInvNo.Size = New System.Drawing.Size(200, 22)
        Me.TxtETaxInvNo.TabIndex = 6
        '
        'CmdInquiry
        '
        Me.CmdInquiry.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CmdInquiry.Location = New System.Drawing.Point(354, 98)
        Me.CmdInquiry.Name = "CmdInquiry"
        Me.CmdInquiry.Size = New System.Drawing.Size(130, 25)
        Me.CmdInquiry.TabIndex = 7
        Me.CmdInquiry.Text = "สอบถาม e-Tax"
        '
        'TxtPayload
        '
        Me.TxtPayload.Location = New System.Drawing.Point(12, 129)
        Me.TxtPayload.Multiline = True
        Me.TxtPayload.Name = "TxtPayload"
        Me.TxtPayload.ReadOnly = True
        Me.TxtPayload.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TxtPayload.Size = New System.Drawing.Size(560, 120)
        Me.TxtPayload.TabIndex = 8
        '
        'FrmInvIssue
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(584, 261)
        Me.Controls.Add(Me.TxtPayload)
        Me.Controls.Add(Me.CmdInquiry)
        Me.Controls.Add(Me.TxtETaxInvNo)
        Me.Controls.Add(Me.LblETaxInvNo)
        Me.Controls.Add(Me.LblPrinter)
        Me.Controls.Add(Me.CmdSelectPrinter)
        Me.Controls.Add(Me.TxtAddr)
        Me.Controls.Add(Me.CmdSelectAddr)
        Me.Controls.Add(Me.LblStatus)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FrmInvIssue"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ออกใบกำกับภาษี"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents CmdSelectAddr As System.Windows.Forms.Button
    Friend WithEvents TxtAddr As System.Windows.Forms.TextBox
    Friend WithEvents CmdSelectPrinter As System.Windows.Forms.Button
    Friend WithEvents LblPrinter As System.Windows.Forms.Label
    Friend WithEvents LblETaxInvNo As System.Windows.Forms.Label
    Friend WithEvents TxtETaxInvNo As System.Windows.Forms.TextBox
    Friend WithEvents CmdInquiry As System.Windows.Forms.Button
    Friend WithEvents TxtPayload As System.Windows.Forms.TextBox
End Class
