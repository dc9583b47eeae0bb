' Two button handlers on the Generate form report on and create association billing records in
' MySQL, using the shared connection and the LoadDB and ExecuteNonQuery helpers. The incentive
' history handler reads the checked date-range radio button, queries each ticked grid row's
' 'Officer Monthly Incentive' transactions for that range, and writes a table per account plus a
' grand total to the log. The membership fee handler ignores the grid selection and finds every
' account still flagged 'Not Yet Billed'. For each one it inserts an unpaid bill, flips the flag
' to 'Billed' and stores an audit line. Both handlers open the connection only when it is closed
' and close it again in Finally, and both rely on the range fields, table name fields and
' My.Settings.KB_ID being set beforehand.
Imports EASendMail
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns an empty string for Nothing, so callers can pass raw cell values without a null
    ''' check. Otherwise MySqlHelper.EscapeString escapes quotes, backslashes and similar characters
    ''' so the value can sit inside a single-quoted MySQL literal.
    ''' </summary>
    Private Shared Function Sql_Escape(value As String) As String
        If value Is Nothing Then
            Return ""
        End If
        Return MySqlHelper.EscapeString(value)
    End Function

    ''' <summary>
    ''' Builds a text report of incentive transactions for each ticked account. w counts unticked
    ''' rows and row_count counts all rows, so if they end up equal, no account was ticked.
    ''' </summary>
    Private Sub Button_OMI_History_Click(sender As Object, e As EventArgs) Handles Button_OMI_History.Click
        Dim row_count As Integer
        Dim w As Integer
        ' The wait cursor is put back on every exit: before each message box, in Catch, and at the
        ' end.
        Cursor = Cursors.WaitCursor

        'checking if there are selected date range filter
        If RadioButton_Today.Checked = True Or RadioButton_Yesterday.Checked = True Or RadioButton_This_Week.Checked = True Or RadioButton_Last_Week.Checked = True Or RadioButton_This_Month.Checked = True Or RadioButton_Last_Month.Checked = True Or RadioButton_This_Year.Checked = True Or RadioButton_Last_Year.Checked = True Or RadioButton_FTVB.Checked = True Or RadioButton_Manual.Checked = True Then

            Text = "Generate (AlbeLia®) - Officer Monthly Incentive History"
            TextBox_To_Notepad.Text = "Officer Monthly Incentive History"
            Button_Export_To_Notepad.Visible = True

            Email_BS_hide()
            Email_memo_hide()

            Dim dt As New DataTable
            Dim dt2 As New DataTable
            Dim period As String = ""

            Dim acct_no, last_name, first_name, unit_no As String
            ' Sums each account's subtotal across the whole grid loop. For example, accounts with
            ' 500.00 and 250.00 give 750.00, and accounts with no records add nothing.
            Dim grand_total_OMI As Decimal = 0.00
            TextBox_Log.Clear()

            Try
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If

                ' Only the first row's HOA_Name is used, as the report heading. If no row matches,
                ' Rows(0) below throws and the Catch shows the message box.
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt2, connection)

                ' Each radio button maps to the same pair of shared range fields that its
                ' per-account query uses below, so the heading and the filter describe the same
                ' range.
                If RadioButton_Today.Checked = True Then
                    period = "within today (" & this_day & ")"
                End If

                If RadioButton_Yesterday.Checked = True Then
                    period = "within yesterday (" & yesterday & ")"
                End If

                If RadioButton_This_Week.Checked = True Then
                    period = "from " & start_of_this_week & " to " & end_of_this_week
                End If

                If RadioButton_Last_Week.Checked = True Then
                    period = "from " & start_of_last_week & " to " & end_of_last_week
                End If

                If RadioButton_This_Month.Checked = True Then
                    period = "from " & start_of_this_month & " to " & end_of_this_month
                End If

                If RadioButton_Last_Month.Checked = True Then
                    period = "from " & start_of_last_month & " to " & end_of_last_month
                End If

                If RadioButton_This_Year.Checked = True Then
                    period = "from " & start_of_this_year & " to " & end_of_this_year
                End If

                If RadioButton_Last_Year.Checked = True Then
                    period = "from " & start_of_last_year & " to " & end_of_last_year
                End If

                ' FTVB puts no date condition in its query, so the heading shows the current time
                ' instead of a range.
                If RadioButton_FTVB.Checked = True Then
                    period = "as of " & Date.Now.ToString
                End If

                If RadioButton_Manual.Checked = True Then
                    period = "from " & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & " to " & DateTimePicker_End.Value.ToString("yyyy-MM-dd")
                    ' Only the Date parts are compared, so start and end on the same day is
                    ' accepted. Returning here still runs Finally, which disposes both tables and
                    ' closes the connection.
                    If DateTimePicker_End.Value.Date < DateTimePicker_Start.Value.Date Then
                        Cursor = Cursors.Default
                        MsgBox("Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER.", vbInformation + vbOKOnly, "AlbeLia®")
                        Return
                    End If
                End If

                Log(dt2.Rows(0)("HOA_Name").ToString)
                Log("History of Officer Monthly Incentive")
                Log(" ")
                Log("Period: " & period)
                Log(" ")

                ' Every row is visited, ticked or not, so that row_count and w can detect an empty
                ' selection.
                For Each row As DataGridViewRow In DataGridView_Generate.Rows
                    If row.Cells("Selected").Value = True Then

                        acct_no = row.Cells("Account_Number").Value
                        last_name = row.Cells("Last_name").Value
                        first_name = row.Cells("First_Name").Value
                        unit_no = row.Cells("Unit_Number").Value

                        ' The branches differ only in the Transaction_Date condition: equality for
                        ' a single day, an inclusive BETWEEN for ranges, none for FTVB, and the
                        ' pickers' dates as yyyy-MM-dd for Manual.
                        If RadioButton_Today.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Sql_Escape(acct_no) & "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date= '" & this_day & "')", dt, connection)
                        End If

                        If RadioButton_Yesterday.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & Sql_Escape(acct_no) & "' and Transaction_Date= '" & yesterday & "')", dt, connection)
                        End If

                        If RadioButton_This_Week.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & Sql_Escape(acct_no) & "' and Transaction_Date between '" & start_of_this_week & "' and '" & end_of_this_week & "')", dt, connection)
                        End If

                        If RadioButton_Last_Week.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & Sql_Escape(acct_no) & "' and Transaction_Date between '" & start_of_last_week & "' and '" & end_of_last_week & "')", dt, connection)
                        End If

                        If RadioButton_This_Month.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & Sql_Escape(acct_no) & "' and Transaction_Date between '" & start_of_this_month & "' and '" & end_of_this_month & "')", dt, connection)
                        End If

                        If RadioButton_Last_Month.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & Sql_Escape(acct_no) & "' and Transaction_Date between '" & start_of_last_month & "' and '" & end_of_last_month & "')", dt, connection)
                        End If

                        If RadioButton_This_Year.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & Sql_Escape(acct_no) & "' and Transaction_Date between '" & start_of_this_year & "' and '" & end_of_this_year & "')", dt, connection)
                        End If

                        If RadioButton_Last_Year.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & Sql_Escape(acct_no) & "' and Transaction_Date between '" & start_of_last_year & "' and '" & end_of_last_year & "')", dt, connection)
                        End If

                        If RadioButton_FTVB.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & Sql_Escape(acct_no) & "')", dt, connection)
                        End If

                        If RadioButton_Manual.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & Sql_Escape(acct_no) & "' and Transaction_Date between '" & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & "' and '" & DateTimePicker_End.Value.ToString("yyyy-MM-dd") & "')", dt, connection)
                        End If

                        ' An account with no matching rows still gets a line saying so, so every
                        ' ticked account appears in the report.
                        If dt.Rows.Count > 0 Then

                            Log("Unit No. " & unit_no)
                            Log("Owner name " & last_name & ", " & first_name & " under Account No. " & acct_no & " has a following officer monthly incentive record in this particular period: ")
                            Log("--------------------------------------------------------------------------------------------")
                            Log("Transaction" & vbTab & "Transaction" & vbTab & "        Amount" & vbTab & "Particulars")
                            Log("Date       " & vbTab & vbTab & "Reference")
                            Log("           " & vbTab & vbTab & "Number")
                            Log("--------------------------------------------------------------------------------------------")

                            Dim a As Integer
                            Dim amount As Decimal = 0.00
                            ' Despite its name, this holds the current account's subtotal; it is
                            ' declared inside the block, so each account starts from zero.
                            Dim grand_total_amount As Decimal = 0.00

                            For a = 0 To dt.Rows.Count - 1

                                amount = dt.Rows(a)("Amount")
                                grand_total_amount = grand_total_amount + amount

                                ' Each line has date, reference, amount and particulars separated
                                ' by tabs. The amount is formatted to two decimals and
                                ' right-aligned in 14 characters; for example, 1234.5 becomes '
                                ' 1,234.50' under a comma-grouping culture. The month shown comes
                                ' from For_Month_Year passed through FirstDayOfMonth and printed
                                ' as yyyy-MM, followed by Bill_Status in parentheses.
                                Log(CDate(dt.Rows(a)("Transaction_Date").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt.Rows(a)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0, 14}", FormatNumber(dt.Rows(a)("Amount").ToString, 2)) & vbTab & " " & dt.Rows(a)("Transaction_Type").ToString & " for " & (FirstDayOfMonth(CDate(dt.Rows(a)("For_Month_Year").ToString)).ToString("yyyy-MM")) & " (" & dt.Rows(a)("Bill_Status").ToString & ")")

                            Next
                            ' Reset removes both the rows and the columns of dt before the next
                            ' ticked account's query.
                            dt.Reset()

                            Log("Total Officer Monthly Incentive: " & grand_total_amount.ToString("n2"))
                            Log(" ")

                            grand_total_OMI = grand_total_OMI + grand_total_amount

                        Else

                            Log("Unit No. " & unit_no)
                            Log("Owner name " & last_name & ", " & first_name & " under Account No. " & acct_no & " has no officer monthly incentive record in this particular period.")
                            Log(" ")

                        End If
                    Else
                        w = w + 1
                    End If

                    row_count = row_count + 1
                Next
                Log(" ")
                Log("--------------------------------------------------------------------------------------------")
                Log("--------------------------------------------------------------------------------------------")
                Log("Grand Total Officer Monthly Incentive:  " & grand_total_OMI.ToString("n2"))
                ' For example, 5 rows with none ticked give row_count = w = 5. The heading and the
                ' 0.00 grand total already logged are then wiped before the prompt.
                If row_count = w Then
                    TextBox_Log.Clear()
                    Cursor = Cursors.Default
                    MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", vbInformation + vbOKOnly, "AlbeLia®")
                End If
            Catch ex As Exception
                ' Any failure lands here, including an empty association lookup or an unparsable
                ' date in the data; Finally still runs after this Return.
                Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")
                connection.Close()
                Return
            Finally

                dt.Dispose()
                dt2.Dispose()
                connection.Close()
            End Try
        Else
            Cursor = Cursors.Default
            MsgBox("Please select a DATE RANGE FILTER.", vbExclamation + vbOKOnly, "AlbeLia®")
        End If
        Cursor = Cursors.Default

    End Sub


    ''' <summary>
    ''' Creates one unpaid membership fee bill per 'Not Yet Billed' account, but only when the
    ''' association row has Membership_Bill='Yes'. The grid checkboxes, the select-all box and the
    ''' range buttons are cleared first, because this run does not use them.
    ''' </summary>
    Private Sub Button_MFB_Click(sender As Object, e As EventArgs) Handles Button_MFB.Click

        Cursor = Cursors.WaitCursor

        For Each row As DataGridViewRow In DataGridView_Generate.Rows
            ' Column 0 must be a DataGridViewCheckBoxCell for this cast to succeed.
            DirectCast(row.Cells(0), DataGridViewCheckBoxCell).Value = False
        Next

        Text = "Generate (AlbeLia®) - Membership Fee Bill"
        TextBox_To_Notepad.Text = "Membership Fee Bill"

        Email_BS_hide()
        Email_memo_hide()

        Button_Export_To_Notepad.Visible = True
        RadioButton_Today.Checked = False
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
        Dim dt2 As New DataTable
        Dim dt5 As New DataTable

        TextBox_Log.Clear()
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' dt2 only acts as a gate here: any returned row means the association collects the
            ' fee.
            LoadDB("select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "' and Membership_Bill='Yes'", dt2, connection)
            Log("... generating membership fee bill to all account that are not yet billed with one-time membership fee ...")
            Log(" ")
            If dt2.Rows.Count > 0 Then
                ' Ordering by Unit_Number makes the bills and log lines come out unit by unit.
                LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Membership_Fee='Not Yet Billed' order by Unit_Number", dt5, connection)
                If dt5.Rows.Count > 0 Then
                    Dim z As Integer
                    Dim FeeBill As Decimal

                    For z = 0 To dt5.Rows.Count - 1

                        ' Called once per account before its insert. The bill, the log line and
                        ' the audit entry all read Textbox_Transaction_Reference_Number after this
                        ' call.
                        Button_Random_Click(sender, e)
                        LoadDB("select Membership_Fee,Membership_Fixed_Amount from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt, connection)

                        ' 'Yes' bills Membership_Fee as a flat amount, and 'No' multiplies it by
                        ' the unit's Unit_Area. Any other value inserts nothing and leaves the
                        ' account 'Not Yet Billed' for a later run.
                        If dt.Rows(0)("Membership_Fixed_Amount").ToString = "Yes" Then

                            FeeBill = dt.Rows(0)("Membership_Fee")
                            ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Sql_Escape(dt5.Rows(z)("Unit_Number").ToString) & "','" & Sql_Escape(dt5.Rows(z)("Account_Number").ToString) & "','" & Sql_Escape(dt5.Rows(z)("First_Name").ToString) & "','" & Sql_Escape(dt5.Rows(z)("Last_Name").ToString) & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & FeeBill & "','" & Sql_Escape(Textbox_Transaction_Reference_Number.Text) & "','Membership Fee bill','Unpaid')", connection)

                            ' Setting the flag to 'Billed' right after the insert is what stops
                            ' the next run from billing the same account again.
                            ExecuteNonQuery("update " & TableName5 & " set Membership_Fee='Billed' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Sql_Escape(dt5.Rows(z)("Account_Number").ToString) & "'", connection)
                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " Membership Fee bill of Unit No. " & dt5.Rows(z)("Unit_Number").ToString & " for owner " & dt5.Rows(z)("First_Name").ToString & " " & dt5.Rows(z)("Last_Name").ToString & " amounting to " & FeeBill.ToString & " is generated.")

                            Log1("TRN " & Textbox_Transaction_Reference_Number.Text & " Membership Fee bill")
                            ' The audit row stores whatever TextBox1_Log holds after Log1.
                            ' Clearing the box afterwards keeps each stored entry to one bill.
                            ' Log_Date includes the time, unlike the bill's Transaction_Date.
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & Sql_Escape(TextBox1_Log.Text) & "')", connection)
                            TextBox1_Log.Clear()

                        ElseIf dt.Rows(0)("Membership_Fixed_Amount").ToString = "No" Then
                            ' Per-area fee: for example, a Membership_Fee of 50 and a Unit_Area of
                            ' 80 give 4000. CDec throws on an empty or non-numeric area, which
                            ' ends the loop in Catch, while accounts already processed stay
                            ' billed.
                            FeeBill = CDec(dt.Rows(0)("Membership_Fee")) * CDec(dt5.Rows(z)("Unit_Area"))
                            ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status) values ('" & My.Settings.KB_ID & "','" & Sql_Escape(dt5.Rows(z)("Unit_Number").ToString) & "','" & Sql_Escape(dt5.Rows(z)("Account_Number").ToString) & "','" & Sql_Escape(dt5.Rows(z)("First_Name").ToString) & "','" & Sql_Escape(dt5.Rows(z)("Last_Name").ToString) & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & FeeBill & "','" & Sql_Escape(Textbox_Transaction_Reference_Number.Text) & "','Membership Fee bill','Unpaid')", connection)

                            ExecuteNonQuery("update " & TableName5 & " set Membership_Fee='Billed' where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Sql_Escape(dt5.Rows(z)("Account_Number").ToString) & "'", connection)
                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " Membership Fee bill of Unit No. " & dt5.Rows(z)("Unit_Number").ToString & " for owner " & dt5.Rows(z)("First_Name").ToString & " " & dt5.Rows(z)("Last_Name").ToString & " amounting to " & FeeBill.ToString & " is generated.")

                            Log1("TRN " & Textbox_Transaction_Reference_Number.Text & " Membership Fee bill")
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & Sql_Escape(TextBox1_Log.Text) & "')", connection)
                            TextBox1_Log.Clear()


                        End If
                    Next
                Else
                    Log("All unit owner were already billed with one-time membership fee.")
                End If

            Else
                Log("This homeowner association does not collect membership fee.")
            End If
            Log(" ")
            Log("... done ...")

        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")
            ' The connection is closed only if open, both here and in Finally; Finally still runs
            ' after this Return.
            If connection.State = ConnectionState.Open Then connection.Close()
            Return
        Finally
            dt.Dispose()
            dt2.Dispose()
            dt5.Dispose()
            If connection.State = ConnectionState.Open Then connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub
End Class
