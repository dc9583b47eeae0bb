' Runs on a background worker to bring the unit records for the current KB_ID up to the package's
' unit count. It reads the package size and the highest stored Unit_Number, then inserts every
' missing number into two tables while moving the progress bar. After inserting, it passes the new
' maximum to Log, saves the log text box's contents with a timestamp into a log table, and clears
' the box. Every UI change goes through Invoke because DoWork runs off the UI thread.
Imports EASendMail
Imports System.Net.Mail
Imports MySql.Data.MySqlClient

Partial Public Class preferences
    Inherits System.Windows.Forms.Form

    Private Sub BackgroundWorker2_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker2.DoWork
        ' A connection of its own: the click that started this closes the shared one as soon as it returns.
        Dim connection As New MySqlConnection(DB_Path)

        ' Invoke marshals the cursor change to the UI thread; touching the form directly from the
        ' worker thread would raise a cross-thread error.
        Invoke(Sub() Me.Cursor = Cursors.WaitCursor)

        Dim package As New DataTable
        Dim existing_unit As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            Using package_command As New MySqlCommand("select package_unit_count from " & TableName3 & " where KB_ID=@KB_ID", connection)
                package_command.Parameters.AddWithValue("@KB_ID", My.Settings.KB_ID)
                Using package_adapter As New MySqlDataAdapter(package_command)
                    ' If no package row exists for this KB_ID, the Rows(0) read below throws and
                    ' the Catch shows the message.
                    package_adapter.Fill(package)
                End Using
            End Using
            ' Max over no rows still returns one row, and ifnull turns its null into 0, so Rows(0)
            ' is always present here.
            Using unit_command As New MySqlCommand("select ifnull(max(Unit_Number),0) as max_unit_number from " & TableName5 & " where KB_ID=@KB_ID", connection)
                unit_command.Parameters.AddWithValue("@KB_ID", My.Settings.KB_ID)
                Using unit_adapter As New MySqlDataAdapter(unit_command)
                    unit_adapter.Fill(existing_unit)
                End Using
            End Using

            'If unit harvested is less than the package unit count
            If existing_unit.Rows(0)("max_unit_number") < package.Rows(0)("package_unit_count") Then
                ' Numbering continues after the highest stored Unit_Number, so existing units are
                ' not inserted again. Example: max 3 with a package of 5 inserts units 4 and 5; with no
                ' units yet the max is 0, so units 1 to 5 go in.
                Dim count As Integer = existing_unit.Rows(0)("max_unit_number") + 1
                For ctr As Integer = count To package.Rows(0)("package_unit_count")
                    ' The unit number itself is reported, not a percentage.
                    BackgroundWorker2.ReportProgress(ctr)
                    ' VB's / divides as floating point before the Integer conversion rounds the
                    ' result: unit 4 of 5 gives 80, and unit 1 of 3 gives 33.33, which becomes 33.
                    ' The last unit always gives 100.
                    Dim ProgPercent As Integer = (ctr / package.Rows(0)("package_unit_count")) * 100
                    Invoke(Sub() ProgressBar1.Value = ProgPercent)

                    'Insert unit monitoring records
                    If connection.State = ConnectionState.Closed Then
                        connection.Open()
                    End If
                    ' Both inserts write the same KB_ID and Unit_Number pair, so each new unit
                    ' gets one row in each table.
                    Using unit_insert As New MySqlCommand("insert into " & TableName5 & " (KB_ID,Unit_Number) values (@KB_ID,@Unit_Number)", connection)
                        unit_insert.Parameters.AddWithValue("@KB_ID", My.Settings.KB_ID)
                        unit_insert.Parameters.AddWithValue("@Unit_Number", ctr.ToString())
                        unit_insert.ExecuteNonQuery()
                    End Using
                    Using monitor_insert As New MySqlCommand("insert into " & TableName6 & " (KB_ID,Unit_Number) values (@KB_ID,@Unit_Number)", connection)
                        monitor_insert.Parameters.AddWithValue("@KB_ID", My.Settings.KB_ID)
                        monitor_insert.Parameters.AddWithValue("@Unit_Number", ctr.ToString())
                        monitor_insert.ExecuteNonQuery()
                    End Using

                Next

                Log("Maximum number of units subscribed: " & package.Rows(0)("package_unit_count"))

                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If
                Using log_command As New MySqlCommand("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values (@KB_ID, @Log_Date, @Log)", connection)
                    log_command.Parameters.AddWithValue("@KB_ID", My.Settings.KB_ID)
                    log_command.Parameters.AddWithValue("@Log_Date", DateTime.Now().ToString("yyyy-MM-dd HH:mm:ss"))
                    ' Invoke with a Function reads the text box on the UI thread and hands its
                    ' text back to the worker.
                    log_command.Parameters.AddWithValue("@Log", Invoke(Function() TextBox_Log.Text))
                    log_command.ExecuteNonQuery()
                End Using
                Invoke(Sub() TextBox_Log.Clear())

            End If

            ' The label is hidden only on this success path. After an error it stays visible.
            Invoke(Sub() Label_Connecting.Visible = False)

            Invoke(Sub() Me.Cursor = Cursors.Default)

        Catch ex As Exception
            Invoke(Sub() Me.Cursor = Cursors.Default)
            Invoke(Sub() MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®"))
            connection.Close()
            ' Exit Sub still runs the Finally block, which disposes the tables and closes the
            ' connection again.
            Exit Sub
        Finally
            package.Dispose()
            existing_unit.Dispose()
            connection.Close()
        End Try

        Invoke(Sub() Me.Cursor = Cursors.Default)

    End Sub

End Class
