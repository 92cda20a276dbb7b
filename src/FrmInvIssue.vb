''' <summary>
''' Main form. Load reads four connection settings from the application config into shared fields
''' and opens Conn, then shows the computer name, weekday, server date-time and a second ERP time in
''' the status label. Its buttons open address and printer pickers as modal dialogs and copy back
''' their result, or build an inquiry payload for the typed invoice number.
''' </summary>
Public Class FrmInvIssue

    Private Sub FrmInvIssue_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        dbServer = ConfigurationManager.AppSettings("dbServer")
        dbName = ConfigurationManager.AppSettings("dbName")
        dbUser = ConfigurationManager.AppSettings("dbUser")
        dbPass = ConfigurationManager.AppSettings("dbPass")
        Conn = ConnectSqlServer(dbServer, dbName, dbUser, dbPass)

        Dim ServerTime As Date = GetServerTime()
        LblStatus.Text = GetComputerName() & "   " & WeekDayName(ServerTime) & " " & Format(ServerTime, "dd/MM/yyyy HH:mm:ss") & "   ERP " & Format(GetServerTimeERP(), "HH:mm:ss")
        ' An empty return adds nothing; any other return is a message appended to the status line.
        Dim strErr As String = SetSystemDateTime()
        If strErr <> "" Then LblStatus.Text = LblStatus.Text & "   " & strErr
    End Sub

    Private Sub CmdSelectAddr_Click(sender As System.Object, e As System.EventArgs) Handles CmdSelectAddr.Click
        Dim frm As New FrmSelectAddr
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim dr As DataRow = frm.dt_addr.Rows(0)
            ' Columns are read by name, so a row of เชียงใหม่, เมืองเชียงใหม่, ศรีภูมิ, 50200
            ' shows as "ศรีภูมิ เมืองเชียงใหม่ เชียงใหม่ 50200".
            TxtAddr.Text = dr("District") & " " & dr("Amphur") & " " & dr("Province") & " " & dr("PostCode")
        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' its result has been read.
        frm.Dispose()
    End Sub

    Private Sub CmdSelectPrinter_Click(sender As System.Object, e As System.EventArgs) Handles CmdSelectPrinter.Click
        Dim frm As New FrmSelectPrinter
        frm.PrinterSelected = LblPrinter.Text
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then LblPrinter.Text = frm.PrinterSelected
        frm.Dispose()
    End Sub

    Private Sub CmdInquiry_Click(sender As System.Object, e As System.EventArgs) Handles CmdInquiry.Click
        TxtPayload.Text = New eTax_AM().GetPayload_Inquiry(TxtETaxInvNo.Text.Trim)
    End Sub
End Class
