Imports MySql.Data.MySqlClient

''' <summary>
''' Test helper: the local test database, and accounts that tests make for themselves behind the
''' sign-in gate.
''' </summary>
Public Module Db
    Public Const ConnectionString As String = "server=db.example;username=app_user;password=app_db_local;database=app_db"

    Private Function Command(cn As MySqlConnection, sql As String, values() As Object) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, cn)
        For i = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Each helper opens and disposes its own connection, so no connection or transaction is shared
    ''' between calls.
    ''' </summary>
    Public Sub Exec(sql As String, ParamArray values() As Object)
        Using cn As New MySqlConnection(ConnectionString)
            cn.Open()
            Command(cn, sql, values).ExecuteNonQuery()
        End Using
    End Sub

    Public Function Scalar(sql As String, ParamArray values() As Object) As Object
        Using cn As New MySqlConnection(ConnectionString)
            cn.Open()
            ' Returns the first column of the first row, or Nothing when the query returns no
            ' rows.
            Return Command(cn, sql, values).ExecuteScalar()
        End Using
    End Function

    Public Function Table(sql As String, ParamArray values() As Object) As DataTable
        Using cn As New MySqlConnection(ConnectionString)
            cn.Open()
            Dim dt As New DataTable
            ' The rows are loaded into the DataTable before the Using block closes the connection,
            ' so the table can still be used afterwards.
            dt.Load(Command(cn, sql, values).ExecuteReader())
            Return dt
        End Using
    End Function

    ''' <summary>
    ''' One shared generator for every account key.
    ''' </summary>
    Private ReadOnly rnd As New Random()

    ''' <summary>
    ''' A new account of its own (subscribertb and admintb rows) with the given status, made the
    ''' way the program's sign-up and preferences leave it; My.Settings.KB_ID points at it.
    ''' </summary>
    Public Function NewAccount(status As String, Optional daysCredited As Integer = 30, Optional units As Integer = 3) As String
        ' Random.Next excludes its upper bound, so the key always has exactly nine digits between
        ' "T" and "B".
        Dim kb = "T" & rnd.Next(100000000, 999999999).ToString() & "B"
        Dim email = kb.ToLower() & "@hoa.test"
        Dim started = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        ' @p3 fills both time columns, and the password is "123456", the one the delete test
        ' types.
        Exec("insert into subscribertb (KB_ID,status,email_address,trial_start_time,status_update_time,Password,total_days_credited,package_unit_count,amount) values (@p0,@p1,@p2,@p3,@p3,@p4,@p5,@p6,1425)",
             kb, status, email, started, "123456", daysCredited, units)
        ' The values are bound in a different order from the columns: @p2 is the HOA name and @p4
        ' is the password.
        Exec("insert into admintb (KB_ID,email_address,Password,HOA_Name,App_Installation_Date) values (@p0,@p1,@p4,@p2,@p3)",
             kb, email, "Test Homes " & kb, started, "123456")
        ' Bare unit and tenant rows for units 1 to units, which later helpers update or replace;
        ' if units is 0, none are made.
        For unit = 1 To units
            Exec("insert into unittb (KB_ID,Unit_Number) values (@p0,@p1)", kb, unit)
            Exec("insert into tenanttb (KB_ID,Unit_Number) values (@p0,@p1)", kb, unit)
        Next
        ' Every later query that reads My.Settings.KB_ID now targets this account.
        My.Settings.KB_ID = kb
        Return kb
    End Function
End Module
