' Holds state shared by the forms: database settings, open connections such as Conn, and the
' current user, branch and customer. Its helpers run SQL into DataTables, read the database
' server's clock over a fresh connection and copy it to the local clock, and turn a date into a
' short weekday name.
Imports System.Data.SqlClient

Module PublicVar
    Public dbServer, dbName, dbUser, dbPass As String
    Public dbServerOffline, dbNameOffline, dbUserOffline, dbPassOffline As String
    Public CurrentConfig As String = "Default"
    Public ConfigProfile As String = "Default"
    Public ConfigOffline As String = "Offline"

    Public Conn As SqlConnection
    Public ConnERP As SqlConnection
    Public ConnOffline As SqlConnection

    Public CurUser As User
    Public CurBranch As Long, CurBranchShort, CurBranchName As String, CurBranchGroupID, CurBranchTargetTypeID As Integer
    Public CurCustID As Long, CurCustCode, CurCustName As String
    Public Com_Name As String
    Public dt_branch As New DataTable

    '*********************************************************
    ' Timer
    Public TimerTick As Integer
    Public TimerDelay As Integer = 300
    '*********************************************************

    Public dt_EmpChild As DataTable '*** ตารางพนักงานใต้บังคับบัญชา

    ''' <summary>
    ''' Copies the server's time of day onto the local clock, setting only the time portion. It
    ''' returns an empty string on success or a message if setting the clock fails. Errors from
    ''' GetServerTime are not caught here.
    ''' </summary>
    Function SetSystemDateTime() As String
        Dim DateTime As Date = GetServerTime()
        Dim strErr As String = ""
        Try
            TimeOfDay = DateTime
        Catch ex As Exception
            strErr = "ไม่สามารถตั้งค่าวันที่/เวลาให้ตรงกับระบบได้"
        End Try

        SetSystemDateTime = strErr
    End Function

    ''' <summary>
    ''' Runs Sql on an already open connection and loads the reader into a new table. With no rows
    ''' the table comes back without columns, so callers test Rows.Count.
    ''' </summary>
    Function GetDataTable(Sql As String, Connection As SqlConnection) As DataTable
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Dim tb As New DataTable

        cmd.CommandText = Sql
        cmd.Connection = Connection
        dr = cmd.ExecuteReader()
        If dr.HasRows Then
            tb.Load(dr)
        End If
        dr.Close()
        dr = Nothing
        cmd.Dispose()
        cmd = Nothing
        GetDataTable = tb
    End Function

    Function GetDataTable(Sql As String, Connection As SqlConnection, ParamArray Parameters() As SqlParameter) As DataTable
        Dim cmd As New SqlCommand
        Dim dr As SqlDataReader
        Dim tb As New DataTable

        cmd.CommandText = Sql
        cmd.Connection = Connection
        ' ParamArray lets callers pass parameters inline; an explicit Nothing adds none.
        If Parameters IsNot Nothing Then cmd.Parameters.AddRange(Parameters)
        dr = cmd.ExecuteReader()
        If dr.HasRows Then
            tb.Load(dr)
        End If
        dr.Close()
        cmd.Dispose()
        GetDataTable = tb
    End Function

    Public Function GetServerTime() As Date
        Dim sql As String
        Dim tb As DataTable

        ' Opens its own connection from the dbServer settings instead of using Conn, and closes it
        ' after reading.
        Dim con As SqlConnection = ConnectSqlServer(dbServer, dbName, dbUser, dbPass)

        '*** อ่านเวลาจาก Database Server
        sql = "Select TOP 1 Getdate() AS CurDate From EMBrch"

        tb = GetDataTable(sql, con)
        ' EMBrch must hold at least one row, because GETDATE is read from the first row returned.
        GetServerTime = tb.Rows(0)("CurDate")
        tb.Clear()
        con.Close()
    End Function

    Public Function GetServerTimeERP() As Date
        Dim sql As String
        Dim tb As DataTable

        Dim con As SqlConnection = ConnectSqlServer(ConfigurationManager.AppSettings("dbServerERP"), "WebSP", "sa", "YOUR_PASSWORD")

        '*** อ่านเวลาจาก Database Server
        sql = "Select TOP 1 Getdate() AS CurDate From Employee"

        tb = GetDataTable(sql, con)
        GetServerTimeERP = tb.Rows(0)("CurDate")
        tb.Clear()
        con.Close()
    End Function

    Public Function GetComputerName() As String
        GetComputerName = System.Net.Dns.GetHostName
    End Function

    Function WeekDayName(SDate As Date) As String
        Dim Cr_Day As String = ""
        ' Weekday with Sunday first gives 1 to 7, and subtracting one maps Sunday to 0. For
        ' example, a Wednesday gives 4, then 3, then "Wed".
        Select Case Weekday(SDate, FirstDayOfWeek.Sunday) - 1
            Case 0
                Cr_Day = "Sun"
            Case 1
                Cr_Day = "Mon"
            Case 2
                Cr_Day = "Tue"
            Case 3
                Cr_Day = "Wed"
            Case 4
                Cr_Day = "Thu"
            Case 5
                Cr_Day = "Fri"
            Case 6
                Cr_Day = "Sat"
        End Select
        WeekDayName = Cr_Day
    End Function
End Module
