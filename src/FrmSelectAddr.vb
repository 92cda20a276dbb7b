' The dialog narrows an address step by step. Entering a postcode fills the province list, picking
' a province fills the amphur list, and picking an amphur fills the district list. Every query
' runs on the shared Conn through GetDataTable. Confirming needs a choice in all three lists, and
' then writes one row of the shown texts plus the postcode into dt_addr, which the caller reads
' after the dialog returns OK.
Imports System.Data.SqlClient

Public Class FrmSelectAddr
    ''' <summary>
    ''' Filled only by CmdOK_Click, which also adds its four columns, so after a cancel it stays
    ''' empty with no columns.
    ''' </summary>
    Public dt_addr As New DataTable

    Public Function LoadProvince(Postcode As String) As DataTable
        Dim Sql As String
        Sql = "SELECT EMProvince.Province_ID,EMProvince.Province_Name FROM EMProvince"
        Sql = Sql & " INNER JOIN EMProvince_Code ON EMProvince.Province_ID=EMProvince_Code.Province_iD"
        Sql = Sql & " WHERE PostCode=@PostCode"
        ' One postcode can match several EMProvince_Code rows in the same province, so grouping
        ' returns each province only once.
        Sql = Sql & " GROUP BY EMProvince.Province_ID,EMProvince.Province_Name"
        Sql = Sql & " ORDER BY EMProvince.Province_Name"
        ' If turns Nothing into an empty string so the parameter carries a value.
        LoadProvince = GetDataTable(Sql, Conn, New SqlParameter("@PostCode", If(Postcode, "")))
    End Function

    Public Function LoadAmphur(Province_ID As Long) As DataTable
        Dim Sql As String
        Sql = "SELECT DISTINCT AMPHUR FROM EMProvince_Code"
        Sql = Sql & " WHERE Province_ID=" & Province_ID
        Sql = Sql & " ORDER BY Amphur"
        LoadAmphur = GetDataTable(Sql, Conn)
    End Function

    Public Function LoadDistrict(Amphur As String, Province_ID As Long) As DataTable
        Dim Sql As String
        Sql = "SELECT DISTINCT District FROM EMProvince_Code"
        Sql = Sql & " WHERE Amphur=@Amphur AND Province_ID=@Province_ID"
        Sql = Sql & " ORDER BY District"
        LoadDistrict = GetDataTable(Sql, Conn, New SqlParameter("@Amphur", If(Amphur, "")), New SqlParameter("@Province_ID", Province_ID))
    End Function

    Private Sub TxtPostCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtPostCode.KeyPress
        If e.KeyChar = ControlChars.Cr Then
            Dim ta As DataTable
            ta = LoadProvince(TxtPostCode.Text.Trim)
            ' GetDataTable returns an empty table when nothing matches, so zero rows means no
            ' province is known for this postcode.
            If ta.Rows.Count = 0 Then
                MsgBox("รหัสไปรษณีย์ไม่ถูกต้อง", MsgBoxStyle.Critical)
                ta.Dispose()
                Exit Sub
            End If

            LstProvince.DataSource = ta
            LstProvince.ValueMember = "Province_ID"
            LstProvince.DisplayMember = "Province_Name"

            ' Clears the lower lists so that amphurs and districts from an earlier postcode cannot
            ' be confirmed with the new provinces.
            LstAmphur.DataSource = Nothing
            LstDistrict.DataSource = Nothing
        End If
    End Sub

    Private Sub LstProvince_MouseClick(sender As Object, e As EventArgs) Handles LstProvince.MouseClick, LstProvince.KeyUp
        ' MouseClick also fires on the empty area of the list, with nothing selected. KeyUp follows a
        ' selection made with the keyboard.
        If LstProvince.SelectedIndex = -1 Then Exit Sub

        Dim ta As DataTable
        ta = LoadAmphur(LstProvince.SelectedValue)
        LstAmphur.DataSource = ta
        LstAmphur.ValueMember = "Amphur"
        LstAmphur.DisplayMember = "Amphur"

        ' Binding a data source selects the first item. Resetting to no selection makes the user
        ' pick one, and CmdOK_Click checks for that.
        LstAmphur.SelectedIndex = -1
    End Sub

    Private Sub LstAmphur_MouseClick(sender As Object, e As EventArgs) Handles LstAmphur.MouseClick, LstAmphur.KeyUp
        If LstAmphur.SelectedIndex = -1 Then Exit Sub

        Dim ta As DataTable
        ' The district query filters on both values, so the current province selection is read
        ' again here together with the amphur.
        ta = LoadDistrict(LstAmphur.SelectedValue, LstProvince.SelectedValue)
        LstDistrict.DataSource = ta
        LstDistrict.ValueMember = "District"
        LstDistrict.DisplayMember = "District"

        LstDistrict.SelectedIndex = -1
    End Sub

    Private Sub CmdOK_Click(sender As Object, e As EventArgs) Handles CmdOK.Click
        If LstProvince.SelectedIndex = -1 Or LstAmphur.SelectedIndex = -1 Or LstDistrict.SelectedIndex = -1 Then
            MsgBox("ที่อยู่ยังไม่สมบูรณ์", MsgBoxStyle.Critical)
            Exit Sub
        End If

        dt_addr.Columns.Add("Province", GetType(String))
        dt_addr.Columns.Add("Amphur", GetType(String))
        dt_addr.Columns.Add("District", GetType(String))
        dt_addr.Columns.Add("PostCode", GetType(String))
        Dim dr As DataRow = dt_addr.NewRow
        dr("Province") = LstProvince.Text
        dr("Amphur") = LstAmphur.Text
        dr("District") = LstDistrict.Text
        dr("PostCode") = TxtPostCode.Text.Trim
        dt_addr.Rows.Add(dr)
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
