' Each job of the program against the stand-ins (stubs/start), with the main form started once as
' the program starts it: its Load reads the settings and opens Conn.
Public Class JobTests
    ''' <summary>
    ''' The form is built in the shared initializer, which runs before any test of the class. Its
    ''' Load has therefore run, and Conn is open, before the first test uses either.
    ''' </summary>
    Shared ReadOnly MainForm As FrmInvIssue = ShowMainForm()

    Shared Function ShowMainForm() As FrmInvIssue
        Dim frm As New FrmInvIssue
        ' Show, not ShowDialog, runs Load without blocking, and the form stays open for the tests
        ' that click its buttons.
        frm.Show()
        Return frm
    End Function

    ' Calls a form's private event handler as its control would.
    Shared Sub Raise(frm As Form, handler As String, e As EventArgs)
        ' The sender is passed as Nothing. A misspelt handler name makes GetMethod return Nothing,
        ' so the call fails with a NullReferenceException.
        frm.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, e})
    End Sub

    <Fact>
    Sub MainFormOpensConnAndShowsTheServerTime()
        Assert.Equal(ConnectionState.Open, Conn.State)
        ' Only the prefix up to the date is checked, because the seconds and the ERP time differ
        ' from run to run. The three-space separators must match the form's layout.
        Assert.StartsWith(GetComputerName() & "   " & WeekDayName(Today) & " " & Format(Today, "dd/MM/yyyy"), MainForm.LblStatus.Text)
    End Sub

    <Fact>
    Sub AddressDialogHandsBackTheChosenRow()
        Using frm As New FrmSelectAddr
            frm.Show()
            ' A postcode with no rows gives an empty table rather than an error.
            Assert.Equal(0, frm.LoadProvince("99999").Rows.Count)
            frm.TxtPostCode.Text = "50200"
            ' Pressing Enter in the postcode box is what fills the province list.
            Raise(frm, "TxtPostCode_KeyPress", New KeyPressEventArgs(ControlChars.Cr))
            ' The postcode is on two rows of one province: one entry.
            Assert.Equal(1, frm.LstProvince.Items.Count)
            frm.LstProvince.SelectedIndex = 0
            Raise(frm, "LstProvince_MouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.Equal(2, frm.LstAmphur.Items.Count)
            ' No amphur is preselected, so the district list stays empty until the user picks one.
            Assert.Equal(-1, frm.LstAmphur.SelectedIndex)
            frm.LstAmphur.SelectedIndex = frm.LstAmphur.FindStringExact("เมืองเชียงใหม่")
            Raise(frm, "LstAmphur_MouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Assert.Equal(2, frm.LstDistrict.Items.Count)
            frm.LstDistrict.SelectedIndex = frm.LstDistrict.FindStringExact("ศรีภูมิ")
            frm.CmdOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            ' The table's column order is Province, Amphur, District, PostCode, which is not the
            ' order the main form joins them in.
            Assert.Equal({"เชียงใหม่", "เมืองเชียงใหม่", "ศรีภูมิ", "50200"}, frm.dt_addr.Rows(0).ItemArray)

            ' Another postcode empties the lower lists.
            frm.TxtPostCode.Text = "10200"
            Raise(frm, "TxtPostCode_KeyPress", New KeyPressEventArgs(ControlChars.Cr))
            Assert.Equal("กรุงเทพมหานคร", frm.LstProvince.Text)
            ' The sum is zero only when both lists are empty.
            Assert.Equal(0, frm.LstAmphur.Items.Count + frm.LstDistrict.Items.Count)

            ' A choice made with the keyboard loads the list below too. The amphur's name is also one
            ' of Saraburi's: only its own province's district is listed.
            frm.TxtPostCode.Text = "30230"
            Raise(frm, "TxtPostCode_KeyPress", New KeyPressEventArgs(ControlChars.Cr))
            ' OnKeyUp is protected on Control, so reflection is used to raise KeyUp as an arrow
            ' key would.
            Dim keyUp = GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance)
            keyUp.Invoke(frm.LstProvince, {New KeyEventArgs(Keys.Down)})
            frm.LstAmphur.SelectedIndex = 0
            keyUp.Invoke(frm.LstAmphur, {New KeyEventArgs(Keys.Down)})
            Assert.Equal({"ท่าช้าง"}, frm.LstDistrict.Items.Cast(Of DataRowView).Select(Function(r) r("District")))
        End Using
    End Sub

    <Fact>
    Sub PrinterDialogPreselectsAndHandsBackAQueue()
        Using frm As New FrmSelectPrinter With {.PrinterSelected = "Slip_Printer"}
            frm.Show()
            ' The preset name is matched against the installed queues and shown as the combo's
            ' text.
            Assert.Equal("Slip_Printer", frm.CmbSelectPrinter.Text)
            frm.CmbSelectPrinter.SelectedIndex = frm.CmbSelectPrinter.FindStringExact("Invoice_Printer")
            frm.CmdOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
            Assert.Equal("Invoice_Printer", frm.PrinterSelected)
        End Using
        Using frm As New FrmSelectPrinter With {.PrinterSelected = "Not_Installed"}
            frm.Show()
            ' A name with no installed queue leaves nothing selected instead of raising an error.
            Assert.Equal(-1, frm.CmbSelectPrinter.SelectedIndex)
        End Using
    End Sub

    <Fact>
    Sub InquiryButtonShowsThePayload()
        MainForm.TxtETaxInvNo.Text = "ET6900002"
        MainForm.CmdInquiry.PerformClick()
        ' The whole JSON string is compared, so the key order and the document type taken from the
        ' invoice are both fixed.
        Assert.Equal("{""tax_id"":""0000000000000"",""branch_code"":""00000"",""invoice_number"":""ET6900002"",""document_type"":""credit_note"",""request_file"":""PDF"",""request_status"":""YES""}", MainForm.TxtPayload.Text)
    End Sub

    <Theory>
    <InlineData("ET6900001", """document_type"":""receipt_or_tax_invoice""")>
    <InlineData("ET6900003", """document_type"":""""")>
    <InlineData("ET6900999", "")>
    <InlineData("x' OR 'a'='a", "")>
    Sub PayloadFollowsTheInvoicesDocuType(eTaxInvNo As String, expected As String)
        Dim payload = New eTax_AM().GetPayload_Inquiry(eTaxInvNo)
        ' An empty expectation needs an exact empty payload; any other expectation only needs to
        ' appear inside the payload.
        If expected = "" Then Assert.Equal("", payload) Else Assert.Contains(expected, payload)
    End Sub

    <Fact>
    Sub ServerTimesComeFromBothDatabases()
        ' Five seconds either side of the local clock are allowed, since the database times come
        ' from the same machine.
        Assert.InRange(GetServerTime(), Now.AddSeconds(-5), Now.AddSeconds(5))
        Assert.InRange(GetServerTimeERP(), Now.AddSeconds(-5), Now.AddSeconds(5))
        ' Mono can't set the time of day: the message comes back.
        Assert.Equal("ไม่สามารถตั้งค่าวันที่/เวลาให้ตรงกับระบบได้", SetSystemDateTime())
    End Sub

    <Fact>
    Sub WeekDayNameNamesEachDay()
        Dim names = {"Sun", "Mon", "Tue", "Wed", "Thu", "Fri", "Sat"}
        For d = 0 To 6
            ' The literal falls on a Sunday, so adding d days walks from Sunday to Saturday in
            ' step with names(d).
            Assert.Equal(names(d), WeekDayName(#12/13/2026#.AddDays(d)))
        Next
    End Sub
End Class
