' Holds the program's shared database and date state together with small helpers. Module fields
' are set once, in declaration order, when the module is first used. They include a MySQL
' connection string whose password comes from a stored setting passed through w.D, shared
' connection, command, adapter and dataset objects, table names, and yyyy-MM-dd strings that bound
' the current and previous day, week, month and year. LoadDB and ExecuteNonQuery run SQL on a
' connection the caller passes in, while the functions below compute period ends, quit a hidden
' Excel instance and render text to a bitmap.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb

Module Module_All_In_On
    Public w As New S3D(SplashScreen1.Label_KB_Account.Text)
    Public DB_Path As String = "server=db.example;username=app_user;password=" & w.D(My.Settings.User_trial_ID_w) & ";database=app_db"
    Public connection As New MySqlConnection(DB_Path)
    Public command As New MySqlCommand
    Public adapter As New MySqlDataAdapter
    Public data As New DataSet
    Public reader As MySqlDataReader
    Public TableName As String = "billtb"
    Public TableName1 As String = "previoustb"
    Public TableName2 As String = "admintb"
    Public TableName3 As String = "subscribertb"
    Public TableName4 As String = "logtb"
    Public TableName5 As String = "unittb"
    Public TableName6 As String = "tenanttb"
    Public TableName7 As String = "albeliatb"

    Public this_day As String = (DateTime.Today.ToString("yyyy-MM-dd"))
    Public yesterday As String = (DateTime.Today.AddDays(-1).ToString("yyyy-MM-dd"))
    'Start Here-------------------->
    Public day_of_this_week As Integer = DateTime.Today.DayOfWeek
    ''' <summary>
    ''' DayOfWeek counts Sunday as 0, so weeks run Sunday to Saturday; on a Wednesday (3), today
    ''' minus 3 days is the Sunday before.
    ''' </summary>
    Public start_of_this_week As String = (DateTime.Today.AddDays(-1 * day_of_this_week).ToString("yyyy-MM-dd"))
    ''' <summary>
    ''' On that Wednesday, adding 7 - 3 days reaches next Sunday at midnight, and one second less
    ''' falls on Saturday, which is the only part the format keeps.
    ''' </summary>
    Public end_of_this_week As String = (DateTime.Today.AddDays(7 - day_of_this_week).AddSeconds(-1).ToString("yyyy-MM-dd"))
    ''' <summary>
    ''' CDate parses the string above, so this field must stay declared after start_of_this_week;
    ''' last week is then that Saturday and the six days before it.
    ''' </summary>
    Public end_of_last_week As String = (CDate(start_of_this_week).AddDays(-1).ToString("yyyy-MM-dd"))
    Public start_of_last_week As String = (CDate(end_of_last_week).AddDays(-6).ToString("yyyy-MM-dd"))
    'End Here-------------------->
    'Start Here-------------------->
    Public number_of_days_of_this_month As Integer = System.DateTime.DaysInMonth(Now.Year, Now.Month)
    Public start_of_this_month As String = (FirstDayOfMonth(Now).ToString("yyyy-MM-dd"))
    ''' <summary>
    ''' In a 30-day month the first day plus 29 days gives day 30.
    ''' </summary>
    Public end_of_this_month As String = (FirstDayOfMonth(Now).AddDays(number_of_days_of_this_month - 1).ToString("yyyy-MM-dd"))
    Public end_of_last_month As String = (FirstDayOfMonth(Now).AddDays(-1).ToString("yyyy-MM-dd"))
    Public start_of_last_month As String = (FirstDayOfMonth(Now).AddMonths(-1).ToString("yyyy-MM-dd"))
    'End Here-------------------->
    'Start Here-------------------->
    Public start_of_this_year As String = (DateSerial(Now.Year, 1, 1).ToString("yyyy-MM-dd"))
    Public end_of_this_year As String = (DateSerial(Now.Year, 12, 31).ToString("yyyy-MM-dd"))
    Public start_of_last_year As String = (DateSerial(Now.Year, 1, 1).AddYears(-1).ToString("yyyy-MM-dd"))
    Public end_of_last_year As String = (DateSerial(Now.Year, 12, 31).AddYears(-1).ToString("yyyy-MM-dd"))
    'End Here-------------------->

    Sub LoadDB(q As String, tbl As DataTable, cn As MySqlConnection)
        ' Fill opens a closed connection itself and closes it again, so cn may be open or closed
        ' here.
        Dim sda As New MySqlDataAdapter(q, cn)
        sda.Fill(tbl)
        sda.Dispose()
    End Sub
    Sub ExecuteNonQuery(query As String, cn As MySqlConnection)
        Dim cmd As MySqlCommand = New MySqlCommand(query, cn)
        ' Unlike Fill, this call needs cn to be open already.
        cmd.ExecuteNonQuery()
        cmd.Dispose()
    End Sub

    Public Function FirstDayOfMonth(ByVal sourceDate As DateTime) As DateTime
        Return New DateTime(sourceDate.Year, sourceDate.Month, 1)
    End Function
    Public Function HalfMonthEnd(ByVal sourceDate As DateTime) As DateTime
        ' Days 1 to 15 map to day 15, and days 16 onward map to the month's last day, so day 20 of
        ' a 30-day month gives day 30.
        If sourceDate.Day < 16 Then
            Return New DateTime(sourceDate.Year, sourceDate.Month, 15)
        Else
            Return New DateTime(sourceDate.Year, sourceDate.Month, System.DateTime.DaysInMonth(sourceDate.Year, sourceDate.Month))
        End If
    End Function

    ' An export that fails before Excel is shown quits the hidden instance.
    Sub QuitHiddenExcel(ByVal excel As Object)
        If excel IsNot Nothing AndAlso Not excel.Visible Then
            ' Turning alerts off keeps a save prompt from blocking Quit on an instance the user
            ' cannot see.
            excel.DisplayAlerts = False
            excel.Quit()
        End If
    End Sub

    Public Function ConvertTextToImage(ByVal txt As String, _
                                     ByVal fontname As String, _
                                     ByVal fontsize As Integer, _
                                     ByVal bgcolor As Color, _
                                     ByVal fcolor As Color, _
                                     ByVal width As Integer, _
                                     ByVal Height As Integer) As Bitmap
        ' The bitmap is returned to the caller, who must dispose of it.
        Dim bmp As New Bitmap(width, Height)
        Using graphics__1 As Graphics = Graphics.FromImage(bmp)
            Dim font As New Font(fontname, fontsize)
            Using bgBrush As New SolidBrush(bgcolor), fgBrush As New SolidBrush(fcolor)
                graphics__1.FillRectangle(bgBrush, 0, 0, bmp.Width, bmp.Height)
                ' Text is drawn at the top-left corner without wrapping, so anything past width or
                ' Height is cut off.
                graphics__1.DrawString(txt, font, fgBrush, 0, 0)
            End Using
            graphics__1.Flush()
            font.Dispose()
            graphics__1.Dispose()
        End Using
        Return bmp
    End Function


End Module
