Imports System.Data.Common

Module modMain
    Public MaxTries As Integer = 3
    ''' <summary>
    ''' Query-string text of a pasted account, checked by the login form and saved by frmMain_Load,
    ''' which then empties it.
    ''' </summary>
    Public FirstAccount As String = ""
    ''' <summary>
    ''' Password that clsVerificationText derives its key from. It must be set before the text is
    ''' read or written.
    ''' </summary>
    Public currPW As String = ""
    Public currSiteAccount As clsSiteAccount

    'The tables the program needs, made on the first start
    Const Schema As String = "CREATE TABLE IF NOT EXISTS Accounts (Site TEXT, Account TEXT, SD TEXT); CREATE TABLE IF NOT EXISTS VText (VT TEXT)"

    'Runs one statement; values are handed in as the parameters @p0, @p1, ...
    Public Sub ExecSQL(ByVal sql As String, ByVal ParamArray values() As Object)
        ' Each call opens and closes its own connection.
        Using conn As DbConnection = OpenDB()
            NewCommand(conn, sql, values).ExecuteNonQuery()
        End Using
    End Sub

    Public Function GetTable(ByVal sql As String) As DataTable
        Using conn As DbConnection = OpenDB()
            ' Rows are loaded fully before the connection closes, so the returned table stays
            ' usable.
            Dim table As New DataTable
            table.Load(NewCommand(conn, sql).ExecuteReader())
            Return table
        End Using
    End Function

    Private Function OpenDB() As DbConnection
        Dim conn As DbConnection = DbProviderFactories.GetFactory(My.Settings.DbProvider).CreateConnection()
        conn.ConnectionString = My.Settings.DbConnectionString
        conn.Open()
        ' Runs the schema on every open, so the tables exist even on a new, empty database.
        NewCommand(conn, Schema).ExecuteNonQuery()
        Return conn
    End Function

    Private Function NewCommand(ByVal conn As DbConnection, ByVal sql As String, ByVal ParamArray values() As Object) As DbCommand
        Dim cmd As DbCommand = conn.CreateCommand()
        cmd.CommandText = sql
        For i As Integer = 0 To values.Length - 1
            Dim param As DbParameter = cmd.CreateParameter()
            ' Names follow argument order: values mybank, alice, 12345 bind to @p0, @p1 and @p2.
            param.ParameterName = "@p" & i
            param.Value = values(i)
            cmd.Parameters.Add(param)
        Next
        Return cmd
    End Function
End Module
