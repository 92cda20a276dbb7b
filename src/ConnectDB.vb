' Each function assembles a connection string from its arguments, opens a new connection and
' returns it already open: one for SQL Server, and one for an Access file through OLE DB. The
' caller owns the returned connection and closes it, and an open failure is not caught here.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Module ConnectDB
    Public Function ConnectSqlServer(Server As String, DB As String, UserID As String, Pwd As String) As SqlConnection
        Dim sc As New SqlConnection, Str As String
        Str = "Server=" & Server & ";Database=" & DB & ";User Id=" & UserID & ";Password=" & Pwd & ";"
        sc.ConnectionString = Str
        If sc.State = ConnectionState.Open Then sc.Close()
        sc.Open()
        ConnectSqlServer = sc
    End Function

    Public Function ConnectAccess(Source As String, Optional Pwd As String = "") As OleDbConnection
        Dim sc As New OleDbConnection, Str As String
        Str = "Provider=Microsoft.ACE.OLEDB.12.0;" & _
                "Data Source=" & Source & ";" & _
                "Jet OLEDB:Database Password=" & Pwd & ";"
        sc.ConnectionString = Str
        If sc.State = ConnectionState.Open Then sc.Close()
        sc.Open()
        ConnectAccess = sc
    End Function

End Module
