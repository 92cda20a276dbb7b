' Dialog listing the installed printers. The caller sets PrinterSelected beforehand to preselect
' that printer and reads it back after OK, and only a confirmed choice overwrites it.
Imports System.Drawing.Printing

Public Class FrmSelectPrinter
    Public PrinterSelected As String

    Private Sub FrmSelectPrinter_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Dim PrinterIndex As Integer = -1

        CmbSelectPrinter.Items.Clear()

        Dim n As Integer
        For Each strprinter As String In PrinterSettings.InstalledPrinters
            CmbSelectPrinter.Items.Add(strprinter)
            If strprinter = PrinterSelected Then
                ' n counts from zero in list order, so it matches the combo index. With no
                ' matching name, PrinterIndex stays -1 and nothing is selected.
                PrinterIndex = n
            End If
            n = n + 1
        Next
        CmbSelectPrinter.SelectedIndex = PrinterIndex
    End Sub

    Private Sub CmdOK_Click(sender As System.Object, e As System.EventArgs) Handles CmdOK.Click
        If CmbSelectPrinter.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือกเครื่องพิมพ์", MsgBoxStyle.Critical)
            CmbSelectPrinter.Focus()
            Exit Sub
        End If
        PrinterSelected = CmbSelectPrinter.Text
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
