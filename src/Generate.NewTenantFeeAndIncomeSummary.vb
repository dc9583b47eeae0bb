' Generates one-time new-tenant fee bills and prints a gross income summary into the form's log
' box, with the grid's first-column checkboxes cleared by both actions and set by the Select All
' box. Billing reads the association row, checks that tenants exist, then for each tenant flagged
' "Not Yet Billed" looks up the unit's present owner, inserts an unpaid bill, marks the tenant
' "Billed" and stores an audit log row. The income summary needs one date-range radio button; it
' loads Other Income rows by transaction date and paid bills by paid date, lists them and totals
' them. Both handlers share the form-level connection, opening it only if closed and closing it
' when done. NewCommand builds parameterized commands on that connection, binding @p0, @p1 and so
' on in argument order.
Imports EASendMail
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs three gates in turn: the association row must have New_Tenant_Bill='Yes' (dt7), some
    ''' tenant must have an account number (dt5), and some tenant must be "Not Yet Billed" (dt2).
    ''' Each failed gate logs a message instead of billing. dt and dt5 are only disposed or used as
    ''' a gate.
    ''' </summary>
    Private Sub Button_NTF_Click(sender As Object, e As EventArgs) Handles Button_NTF.Click

        Cursor = Cursors.WaitCursor

        For Each r As DataGridViewRow In DataGridView_Generate.Rows
            ' The cast fails if column 0 is not a checkbox cell, which the catch-less loop would
            ' surface as an unhandled error.
            CType(r.Cells(0), DataGridViewCheckBoxCell).Value = False
        Next

        Me.Text = "Generate (AlbeLia®) - New Tenant Fee Bill"
        TextBox_To_Notepad.Text = "New Tenant Fee Bill"
        Email_BS_hide()
        Email_memo_hide()
        Button_Export_To_Notepad.Visible = True
        'filter date
        RadioButton_Today.Checked = False
        ' Clearing every range button means the gross income button will refuse to run until the
        ' user picks a range again.
        RadioButton_Yesterday.Checked = False
        RadioButton_This_Week.Checked = False
        RadioButton_Last_Week.Checked = False
        RadioButton_This_Month.Checked = False
        RadioButton_Last_Month.Checked = False
        RadioButton_This_Year.Checked = False
        RadioButton_Last_Year.Checked = False
        RadioButton_FTVB.Checked = False
        RadioButton_Manual.Checked = False
        CheckBox_Select_All.Checked = False


        Dim dt As New DataTable
        ' dt4 is refilled for each tenant and emptied at the end of each pass, so its first row
        ' always belongs to the current unit.
        Dim dt4 As New DataTable
        Dim dt7 As New DataTable
        Dim dt2 As New DataTable
        Dim dt5 As New DataTable

        TextBox_Log.Clear()

        Try
            ' Opened only when closed; the Finally block closes it whatever path the method takes.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Only the first matching row is read later, for the fixed-or-per-area choice and the
            ' fee rate.
            LoadDB("select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "' and New_Tenant_Bill='Yes'", dt7, connection)
            Log("... generating new tenant fee bill to all new tenant account that are not yet billed with one-time new tenant fee ...")
            Log(" ")
            If dt7.Rows.Count > 0 Then

                LoadDB("select * from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Tenant_Account_Number is not null order by Unit_Number", dt5, connection)
                If dt5.Rows.Count > 0 Then

                    ' Ordered by unit number, so bills and log lines come out in unit order.
                    LoadDB("select * from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and New_Tenant_Fee='Not Yet Billed' order by Unit_Number", dt2, connection)
                    If dt2.Rows.Count > 0 Then
                        For j As Integer = 0 To dt2.Rows.Count - 1

                            ' Called once per tenant before the insert; whatever the reference
                            ' number textbox holds after this call is what the bill row and both
                            ' log lines carry.
                            Button_Random_Click(sender, e)

                            Using cmd As MySqlCommand = NewCommand("select * from " & TableName5 & " where KB_ID=@p0 and Unit_Number=@p1 and Status='Present Owner'", My.Settings.KB_ID, dt2.Rows(j).Item("Unit_Number").ToString)
                                Using da As New MySqlDataAdapter(cmd)
                                    ' Fill appends to dt4, which is why it is reset after each
                                    ' tenant. If the unit has no "Present Owner" row, Rows(0)
                                    ' below throws, the catch ends the loop, and bills already
                                    ' inserted for earlier tenants stay in place.
                                    da.Fill(dt4)
                                End Using
                            End Using

                            ' Only "Yes" and "No" are handled; any other value bills nothing,
                            ' leaves the tenant "Not Yet Billed", and still resets dt4.
                            If dt7.Rows(0).Item("New_Tenant_Fixed_Amount").ToString = "Yes" Then
                                ' The stored fee is used as-is; a null value would fail the
                                ' implicit conversion to Decimal and jump to the catch.
                                Dim new_tenant_fee As Decimal = dt7.Rows(0).Item("New_Tenant_Fee")

                                ' Arguments bind to @p0..@p7 in order. Account number and names
                                ' come from the owner row in dt4, while the log line below names
                                ' the tenant from dt2.
                                Using cmd As MySqlCommand = NewCommand("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,'New Tenant Fee bill','Unpaid')", My.Settings.KB_ID, dt2.Rows(j).Item("Unit_Number").ToString, dt4.Rows(0).Item("Account_Number").ToString, dt4.Rows(0).Item("First_Name").ToString, dt4.Rows(0).Item("Last_Name").ToString, Date.Now.ToString("yyyy-MM-dd"), new_tenant_fee, Textbox_Transaction_Reference_Number.Text)
                                    cmd.ExecuteNonQuery()
                                End Using

                                ' Marking the tenant "Billed" is what keeps it out of dt2 on later
                                ' runs. It is a separate statement after the insert, and it
                                ' updates every tenant row in this association sharing the account
                                ' number.
                                Using cmd As MySqlCommand = NewCommand("update " & TableName6 & " set New_Tenant_Fee='Billed' where KB_ID=@p0 and Tenant_Account_Number=@p1", My.Settings.KB_ID, dt2.Rows(j).Item("Tenant_Account_Number").ToString)
                                    cmd.ExecuteNonQuery()
                                End Using

                                Log("TRN " & Textbox_Transaction_Reference_Number.Text & " New Tenant Fee bill of Unit No. " & dt2.Rows(j).Item("Unit_Number").ToString & " for tenant " & dt2.Rows(j).Item("First_Name").ToString & " " & dt2.Rows(j).Item("Last_Name").ToString & " amounting to " & new_tenant_fee.ToString & " is generated.")

                                Log1("TRN " & Textbox_Transaction_Reference_Number.Text & " New Tenant Fee bill")

                                ' Stores whatever TextBox1_Log holds at this point, with a
                                ' second-resolution timestamp.
                                Using cmd As MySqlCommand = NewCommand("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values (@p0,@p1,@p2)", My.Settings.KB_ID, Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), TextBox1_Log.Text)
                                    cmd.ExecuteNonQuery()
                                End Using
                                ' Cleared so the next tenant's stored entry holds only its own
                                ' line.
                                TextBox1_Log.Clear()

                            ElseIf dt7.Rows(0).Item("New_Tenant_Fixed_Amount").ToString = "No" Then

                                ' Per-area fee: rate times the unit area from the owner row, e.g.
                                ' a rate of 50 on a 40-unit area gives 2000. A null area throws
                                ' and ends the run through the catch.
                                Dim new_tenant_fee As Decimal = CDec(dt7.Rows(0).Item("New_Tenant_Fee")) * CDec(dt4.Rows(0).Item("Unit_Area"))

                                Using cmd As MySqlCommand = NewCommand("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status) values (@p0,@p1,@p2,@p3,@p4,@p5,@p6,@p7,'New Tenant Fee bill','Unpaid')", My.Settings.KB_ID, dt2.Rows(j).Item("Unit_Number").ToString, dt4.Rows(0).Item("Account_Number").ToString, dt4.Rows(0).Item("First_Name").ToString, dt4.Rows(0).Item("Last_Name").ToString, Date.Now.ToString("yyyy-MM-dd"), new_tenant_fee, Textbox_Transaction_Reference_Number.Text)
                                    cmd.ExecuteNonQuery()
                                End Using

                                Using cmd As MySqlCommand = NewCommand("update " & TableName6 & " set New_Tenant_Fee='Billed' where KB_ID=@p0 and Tenant_Account_Number=@p1", My.Settings.KB_ID, dt2.Rows(j).Item("Tenant_Account_Number").ToString)
                                    cmd.ExecuteNonQuery()
                                End Using

                                Log("TRN " & Textbox_Transaction_Reference_Number.Text & " New Tenant Fee bill of Unit No. " & dt2.Rows(j).Item("Unit_Number").ToString & " for tenant " & dt2.Rows(j).Item("First_Name").ToString & " " & dt2.Rows(j).Item("Last_Name").ToString & " amounting to " & new_tenant_fee.ToString & " is generated.")

                                Log1("TRN " & Textbox_Transaction_Reference_Number.Text & " New Tenant Fee bill")

                                Using cmd As MySqlCommand = NewCommand("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values (@p0,@p1,@p2)", My.Settings.KB_ID, Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), TextBox1_Log.Text)
                                    cmd.ExecuteNonQuery()
                                End Using
                                TextBox1_Log.Clear()

                            End If
                            ' Reset drops rows and columns, and the next Fill rebuilds the schema.
                            dt4.Reset()
                        Next
                    Else
                        Log("All new tenant account were already billed with one-time new tenant fee.")
                    End If
                Else
                    Log("This homeowner association has no tenant record yet.")
                End If
            Else
                Log("This homeowner association does not collect new tenant fee.")
            End If


            Log(" ")
            Log("... done ...")

        Catch ex As Exception
            ' The cursor is restored here because Exit Sub skips the final line; Finally still
            ' runs after it.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
            Exit Sub

        Finally
            dt.Dispose()
            dt4.Dispose()
            dt7.Dispose()
            dt2.Dispose()
            dt5.Dispose()

            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If

        End Try

        Cursor = Cursors.Default

    End Sub

    Private Function NewCommand(sql As String, ParamArray values() As Object) As MySqlCommand
        Dim cmd As New MySqlCommand(sql, connection)
        For i As Integer = 0 To values.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, values(i))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' CheckedChanged fires only on an actual change, so the handlers that set this box to False
    ''' untick the grid through here only when it was ticked; they also untick it directly.
    ''' </summary>
    Private Sub CheckBox_Select_All_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Select_All.CheckedChanged

        If CheckBox_Select_All.Checked = True Then
            For Each r As DataGridViewRow In DataGridView_Generate.Rows
                CType(r.Cells(0), DataGridViewCheckBoxCell).Value = True
            Next
        ElseIf CheckBox_Select_All.Checked = False Then
            For Each r As DataGridViewRow In DataGridView_Generate.Rows
                CType(r.Cells(0), DataGridViewCheckBoxCell).Value = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Requires one range button; without one it only shows a warning. The range picks the bounds
    ''' used in both queries and in the printed period line.
    ''' </summary>
    Private Sub Button_Generate_Other_Income_Click(sender As Object, e As EventArgs) Handles Button_Generate_Other_Income.Click

        Cursor = Cursors.WaitCursor

        ' Or evaluates every operand, which is harmless here since each is a plain property read.
        If RadioButton_Today.Checked = True Or RadioButton_Yesterday.Checked = True Or RadioButton_This_Week.Checked = True Or
           RadioButton_Last_Week.Checked = True Or RadioButton_This_Month.Checked = True Or RadioButton_Last_Month.Checked = True Or
           RadioButton_This_Year.Checked = True Or RadioButton_Last_Year.Checked = True Or
           RadioButton_FTVB.Checked = True Or RadioButton_Manual.Checked = True Then

            CheckBox_Select_All.Checked = False
            For Each r As DataGridViewRow In DataGridView_Generate.Rows
                CType(r.Cells(0), DataGridViewCheckBoxCell).Value = False
            Next
            Me.Text = "Generate (AlbeLia®) - Gross Income Summary"
            TextBox_To_Notepad.Text = "Gross Income"
            Button_Export_To_Notepad.Visible = True
            Email_BS_hide()
            Email_memo_hide()

            ' dt holds Other Income rows, dt4 holds paid bills, and dt7 holds the association row
            ' used for the heading.
            Dim dt As New DataTable
            Dim dt4 As New DataTable
            Dim dt7 As New DataTable

            Dim period As String = ""

            TextBox_Log.Clear()

            Try
                If connection.State = ConnectionState.Closed Then connection.Open()

                ' Rows(0) of this table gives the heading at the report's start; with no
                ' association row that access throws and the catch shows the error.
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt7, connection)

                If RadioButton_Today.Checked = True Then

                    ' The period text embeds the same bound the queries filter on, so the heading
                    ' matches the rows listed.
                    period = "within today (" & this_day & ")"

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' and Transaction_Date= '" & this_day & "' order by Transaction_Date", dt, connection)

                    ' Paid rows of any transaction type count here, filtered by the date they were
                    ' paid rather than the date they were billed.
                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Date_Paid= '" & this_day & "' order by Transaction_Date_Paid", dt4, connection)

                End If

                If RadioButton_Yesterday.Checked = True Then

                    period = "within yesterday (" & yesterday & ")"

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' and Transaction_Date= '" & yesterday & "' order by Transaction_Date", dt, connection)

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Date_Paid= '" & yesterday & "' order by Transaction_Date_Paid", dt4, connection)

                End If

                If RadioButton_This_Week.Checked = True Then

                    period = "from " & start_of_this_week & " to " & end_of_this_week

                    ' SQL BETWEEN includes both end dates, so rows on the first and last day of
                    ' the week are listed.
                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' and Transaction_Date between '" & start_of_this_week & "' and '" & end_of_this_week & "' order by Transaction_Date", dt, connection)

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Date_Paid between '" & start_of_this_week & "' and '" & end_of_this_week & "' order by Transaction_Date_Paid", dt4, connection)

                End If

                If RadioButton_Last_Week.Checked = True Then

                    period = "from " & start_of_last_week & " to " & end_of_last_week

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' and Transaction_Date between '" & start_of_last_week & "' and '" & end_of_last_week & "' order by Transaction_Date", dt, connection)

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Date_Paid between '" & start_of_last_week & "' and '" & end_of_last_week & "' order by Transaction_Date_Paid", dt4, connection)

                End If

                If RadioButton_This_Month.Checked = True Then

                    period = "from " & start_of_this_month & " to " & end_of_this_month

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' and Transaction_Date between '" & start_of_this_month & "' and '" & end_of_this_month & "' order by Transaction_Date", dt, connection)

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Date_Paid between '" & start_of_this_month & "' and '" & end_of_this_month & "' order by Transaction_Date_Paid", dt4, connection)

                End If

                If RadioButton_Last_Month.Checked = True Then

                    period = "from " & start_of_last_month & " to " & end_of_last_month

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' and Transaction_Date between '" & start_of_last_month & "' and '" & end_of_last_month & "' order by Transaction_Date", dt, connection)

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Date_Paid between '" & start_of_last_month & "' and '" & end_of_last_month & "' order by Transaction_Date_Paid", dt4, connection)

                End If

                If RadioButton_This_Year.Checked = True Then

                    period = "from " & start_of_this_year & " to " & end_of_this_year

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' and Transaction_Date between '" & start_of_this_year & "' and '" & end_of_this_year & "' order by Transaction_Date", dt, connection)

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Date_Paid between '" & start_of_this_year & "' and '" & end_of_this_year & "' order by Transaction_Date_Paid", dt4, connection)

                End If

                If RadioButton_Last_Year.Checked = True Then

                    period = "from " & start_of_last_year & " to " & end_of_last_year

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' and Transaction_Date between '" & start_of_last_year & "' and '" & end_of_last_year & "' order by Transaction_Date", dt, connection)

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Date_Paid between '" & start_of_last_year & "' and '" & end_of_last_year & "' order by Transaction_Date_Paid", dt4, connection)

                End If

                If RadioButton_FTVB.Checked = True Then

                    ' No date filter at all; the period shows the current date and time in the
                    ' machine's default format.
                    period = "as of " & Date.Now.ToString

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' order by Transaction_Date", dt, connection)

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' order by Transaction_Date_Paid", dt4, connection)

                End If

                If RadioButton_Manual.Checked = True Then

                    period = "from " & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & " to " & DateTimePicker_End.Value.ToString("yyyy-MM-dd")


                    ' Only the date parts are compared, so a same-day range is allowed. Exit Sub
                    ' inside Try still runs Finally, which disposes the tables and closes the
                    ' connection.
                    If (DateTimePicker_End.Value.Date < DateTimePicker_Start.Value.Date) Then
                        Cursor = Cursors.Default
                        MsgBox("Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER.", vbInformation, "AlbeLia®")
                        Exit Sub
                    End If

                    ' Both pickers are sent as yyyy-MM-dd strings so the comparison matches the
                    ' stored date format.
                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other Income' and Transaction_Date between '" & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & "' and '" & DateTimePicker_End.Value.ToString("yyyy-MM-dd") & "' order by Transaction_Date", dt, connection)

                    LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Date_Paid between '" & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & "' and '" & DateTimePicker_End.Value.ToString("yyyy-MM-dd") & "' order by Transaction_Date_Paid", dt4, connection)

                End If

                Log(dt7.Rows(0).Item("HOA_Name").ToString)
                Log("Summary of Gross Income")
                Log(" ")
                Log("Period: " & period)
                Log(" ")
                Log("--------------------------------------------------------------------------------------------")
                ' Columns are tab-separated; each row pads its amount to 14 characters so figures
                ' right-align under the "Amount" heading.
                Log("Date" & vbTab & vbTab & "Transaction" & vbTab & "        Amount" & vbTab & vbTab & "Particulars")
                Log("    " & vbTab & vbTab & "Reference")
                Log("    " & vbTab & vbTab & "Number")
                Log("--------------------------------------------------------------------------------------------")

                ' A Decimal starts at 0, so the total is 0 when both tables are empty.
                Dim gross_income As Decimal

                If dt.Rows.Count > 0 Then
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim amount As Decimal

                        ' A null amount counts as 0 but the row is still listed.
                        If IsDBNull(dt.Rows(i).Item("Amount")) Then
                            amount = 0
                        Else
                            amount = dt.Rows(i).Item("Amount")
                        End If
                        gross_income += amount

                        ' The date goes through ToString and CDate, so parsing follows the current
                        ' culture; FormatNumber(1234.5, 2) gives "1,234.50" with comma grouping,
                        ' padded to 14 characters.
                        Log(CDate(dt.Rows(i).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt.Rows(i).Item("Transaction_Reference_Number").ToString & vbTab & FormatNumber(amount, 2).PadLeft(14) & Chr(9) & dt.Rows(i).Item("Particulars").ToString)

                    Next
                End If
                If dt4.Rows.Count > 0 Then
                    For j As Integer = 0 To dt4.Rows.Count - 1
                        Dim amount As Decimal

                        If IsDBNull(dt4.Rows(j).Item("Amount")) Then
                            amount = 0
                        Else
                            amount = dt4.Rows(j).Item("Amount")
                        End If

                        gross_income += amount

                        ' Without a For_Month_Year value the line ends with the row's particulars;
                        ' with one it shows that month as yyyy-MM after FirstDayOfMonth and omits
                        ' the particulars.
                        If IsDBNull(dt4.Rows(j).Item("For_Month_Year")) Then
                            Log(CDate(dt4.Rows(j).Item("Transaction_Date_Paid").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt4.Rows(j).Item("Transaction_Reference_Number").ToString & vbTab & FormatNumber(amount, 2).PadLeft(14) & Chr(9) & dt4.Rows(j).Item("Transaction_Type").ToString & " payment from Unit No. " & dt4.Rows(j).Item("Unit_Number").ToString & " " & dt4.Rows(j).Item("Particulars").ToString)
                        Else
                            Log(CDate(dt4.Rows(j).Item("Transaction_Date_Paid").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt4.Rows(j).Item("Transaction_Reference_Number").ToString & vbTab & FormatNumber(amount, 2).PadLeft(14) & Chr(9) & FirstDayOfMonth(CDate(dt4.Rows(j).Item("For_Month_Year").ToString)).ToString("yyyy-MM") & " " & dt4.Rows(j).Item("Transaction_Type").ToString & " payment from Unit No. " & dt4.Rows(j).Item("Unit_Number").ToString)
                        End If

                    Next
                End If

                ' This fires only when no row was listed; rows that add up to zero are followed
                ' by their total. The header is printed either way.
                If dt.Rows.Count + dt4.Rows.Count = 0 Then
                    Log("---No available record in this particular period.---")
                Else
                    Log(" ")
                    Log("--------------------------------------------------------------------------------------------")
                    Log("--------------------------------------------------------------------------------------------")
                    ' "n2" gives two decimals with grouping, e.g. 1234.5 shows as "1,234.50" in
                    ' cultures that use commas.
                    Log("Gross Income: " & gross_income.ToString("n2"))
                End If

            Catch ex As Exception
                ' The catch restores the cursor itself because Exit Sub skips the last line of the
                ' method.
                Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                connection.Close()
                Exit Sub

            Finally
                ' Runs on every exit from the Try, including the manual-range warning and the
                ' catch.
                dt.Dispose()
                dt4.Dispose()
                dt7.Dispose()
                connection.Close()
            End Try
        Else
            Cursor = Cursors.Default
            ' Nothing is cleared, queried or logged when no range is chosen.
            MsgBox("Please select a DATE RANGE FILTER.", vbExclamation, "AlbeLia®")
            Exit Sub
        End If

        Cursor = Cursors.Default

    End Sub

End Class
