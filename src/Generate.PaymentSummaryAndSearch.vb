' Builds a per-account collection report, wires the search option controls and the manual date
' range, and generates unused transaction reference numbers. The summary reads the chosen period,
' loads the association header from TableName2, and then queries TableName once for each ticked
' grid row. It writes every matching Paid or Used record, and the totals, to TextBox_Log through
' Log. The shared connection is opened when closed and closed again when done. The period
' boundaries such as start_of_this_week are read from form fields, so they must be set before the
' summary runs.
Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the collection summary in TextBox_Log for the ticked accounts, or shows a prompt if
    ''' no date range filter is chosen or no account is ticked.
    ''' </summary>
    Private Sub Button_Payment_Summary_Click(sender As Object, e As EventArgs) Handles Button_Payment_Summary.Click

        ' Every exit path below resets the cursor before showing a message box or returning, so
        ' the wait cursor never outlives the click.
        Me.Cursor = Cursors.WaitCursor
        ' Any one of the ten date range radio buttons lets the report run; with none checked, the
        ' Else branch at the end only warns.
        If RadioButton_Today.Checked = True Or RadioButton_Yesterday.Checked = True Or RadioButton_This_Week.Checked = True Or
                RadioButton_Last_Week.Checked = True Or RadioButton_This_Month.Checked = True Or RadioButton_Last_Month.Checked = True Or
                RadioButton_This_Year.Checked = True Or RadioButton_Last_Year.Checked = True Or RadioButton_FTVB.Checked = True Or
                RadioButton_Manual.Checked = True Then
            Me.Text = " Generate(AlbeLia®) - Collection Summary"
            TextBox_To_Notepad.Text = "Collection Summary"
            Button_Export_To_Notepad.Visible = True 'Export To Notepad

            Email_BS_hide()
            Email_memo_hide()

            Dim dt2 As New DataTable
            Dim dt3 As New DataTable
            Dim period As String = ""
            Dim account_no As String
            Dim owner_lastName As String
            Dim owner_firstName As String
            Dim owner_unitNo As String
            ' Setting a Decimal to Nothing makes it 0D, so these grand totals start from zero
            ' before any account is added.
            Dim grand_total_paid_advance_payment As Decimal
            grand_total_paid_advance_payment = Nothing
            Dim grand_total_discount As Decimal
            grand_total_discount = Nothing
            Dim grand_total_bill As Decimal
            grand_total_bill = Nothing


            ' The log is cleared before anything can fail, so an early return leaves an empty
            ' report rather than an old one.
            TextBox_Log.Clear()

            Try
                ' The connection is reused across handlers and may already be open; Finally closes
                ' it whichever way the Try exits.
                If connection.State = ConnectionState.Closed Then
                    connection.Open()

                End If

                ' Only the first row of this lookup is used, for the header; if it returns no
                ' rows, Rows(0) throws and the Catch shows the message.
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt3, connection)

                ' The period text is for the report header only; the matching SQL date filter is
                ' rebuilt separately for each account further down.
                If RadioButton_Today.Checked Then
                    period = "within today (" & this_day & ")"
                End If

                If RadioButton_Yesterday.Checked Then
                    period = "within yesterday (" & yesterday & ")"
                End If

                If RadioButton_This_Week.Checked Then
                    period = "from " & start_of_this_week & " to " & end_of_this_week
                End If

                If RadioButton_Last_Week.Checked Then
                    period = "from " & start_of_last_week & " to " & end_of_last_week
                End If

                If RadioButton_This_Month.Checked Then
                    period = "from " & start_of_this_month & " to " & end_of_this_month
                End If

                If RadioButton_Last_Month.Checked Then
                    period = "from " & start_of_last_month & " to " & end_of_last_month
                End If

                If RadioButton_This_Year.Checked Then
                    period = "from " & start_of_this_year & " to " & end_of_this_year
                End If

                If RadioButton_Last_Year.Checked Then
                    period = "from " & start_of_last_year & " to " & end_of_last_year
                End If

                ' FTVB applies no date bounds at all; the header just stamps the current time, and
                ' its query below drops the date conditions.
                If RadioButton_FTVB.Checked Then
                    period = "as of " & Date.Now.ToString
                End If

                ' The manual range is formatted as yyyy-MM-dd, the same format the manual query
                ' uses further down, so the header and the filter show the same dates.
                If RadioButton_Manual.Checked Then
                    period = "from " & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & " to " & DateTimePicker_End.Value.ToString("yyyy-MM-dd")

                    ' Only the date parts are compared, so the same day for start and end is
                    ' accepted as a one-day range; for example, 2020-03-05 to 2020-03-04 is
                    ' rejected.
                    If DateTimePicker_End.Value.Date < DateTimePicker_Start.Value.Date Then
                        Me.Cursor = Cursors.Default
                        MsgBox("Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER.", MsgBoxStyle.Information, "AlbeLia®")
                        ' Returning inside Try still runs Finally, so the tables are disposed and
                        ' the connection is closed even on this early exit.
                        Return 'end sub here
                    End If

                End If


                Log(dt3.Rows(0)("HOA_Name").ToString)
                Log("Summary of Collection")
                Log(" ")
                Log("Period: " & period)
                Log(" ")

                ' Both counters start at 0 and count every grid row; comparing them after the loop
                ' is how the code tells that no row was ticked.
                Dim no_of_unchecked_checkbox As Integer
                Dim datagridview_rowcount As Integer
                For Each unchecked_checkbox As DataGridViewRow In DataGridView_Generate.Rows
                    ' Rows whose Selected cell is not True are skipped for the report and only
                    ' counted as unticked.
                    If unchecked_checkbox.Cells("Selected").Value = True Then
                        account_no = unchecked_checkbox.Cells("Account_Number").Value
                        owner_lastName = unchecked_checkbox.Cells("Last_name").Value
                        owner_firstName = unchecked_checkbox.Cells("First_Name").Value
                        owner_unitNo = unchecked_checkbox.Cells("Unit_Number").Value

                        ' Each filter fetches two kinds of rows for the account: Paid rows dated
                        ' by Transaction_Date_Paid and Used rows dated by Transaction_Date_Used,
                        ' so credits count in the period they were applied.
                        If RadioButton_Today.Checked Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & SqlText(account_no) & "' and Bill_Status='Paid' and Transaction_Date_Paid= '" & this_day & "') or (KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & SqlText(account_no) & "' and Bill_Status='Used' and Transaction_Date_Used= '" & this_day & "')", dt2, connection)
                        End If

                        If RadioButton_Yesterday.Checked Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Paid= '" & yesterday & "') or (KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & SqlText(account_no) & "' and Bill_Status='Used' and Transaction_Date_Used= '" & yesterday & "')", dt2, connection)
                        End If

                        If RadioButton_This_Week.Checked Then
                            ' BETWEEN includes both ends, so records dated exactly on the start or
                            ' the end of the week are part of the report.
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Paid between '" & start_of_this_week & "' and '" & end_of_this_week & "') or (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Used between '" & start_of_this_week & "' and '" & end_of_this_week & "')", dt2, connection)
                        End If

                        If RadioButton_Last_Week.Checked Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Paid between '" & start_of_last_week & "' and '" & end_of_last_week & "') or (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Used between '" & start_of_last_week & "' and '" & end_of_last_week & "')", dt2, connection)
                        End If

                        If RadioButton_This_Month.Checked Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Paid between '" & start_of_this_month & "' and '" & end_of_this_month & "') or (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Used between '" & start_of_this_month & "' and '" & end_of_this_month & "')", dt2, connection)
                        End If

                        If RadioButton_Last_Month.Checked Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Paid between '" & start_of_last_month & "' and '" & end_of_last_month & "') or (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Used between '" & start_of_last_month & "' and '" & end_of_last_month & "')", dt2, connection)
                        End If

                        If RadioButton_This_Year.Checked Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Paid between '" & start_of_this_year & "' and '" & end_of_this_year & "') or (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Used between '" & start_of_this_year & "' and '" & end_of_this_year & "')", dt2, connection)
                        End If

                        If RadioButton_Last_Year.Checked Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Paid between '" & start_of_last_year & "' and '" & end_of_last_year & "') or (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Used between '" & start_of_last_year & "' and '" & end_of_last_year & "')", dt2, connection)
                        End If

                        If RadioButton_FTVB.Checked Then
                            ' Without a date bound, every Paid or Used record the account has ever
                            ' had is listed.
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Account_Number='" & SqlText(account_no) & "') or (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Account_Number='" & SqlText(account_no) & "')", dt2, connection)
                        End If

                        If RadioButton_Manual.Checked Then
                            ' The picker values are cut to yyyy-MM-dd, so any time of day held by
                            ' the pickers does not affect the filter.
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Paid between '" & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & "' and '" & DateTimePicker_End.Value.ToString("yyyy-MM-dd") & "') or (KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Account_Number='" & SqlText(account_no) & "' and Transaction_Date_Used between '" & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & "' and '" & DateTimePicker_End.Value.ToString("yyyy-MM-dd") & "')", dt2, connection)
                        End If


                        ' An account with records gets a table and subtotals; one with none still
                        ' gets a line saying so, so every ticked account appears in the report.
                        If dt2.Rows.Count > 0 Then
                            Log("Unit No. " & owner_unitNo)
                            Log("Owner name " & owner_lastName & ", " & owner_firstName & " under Account No. " & account_no & " has a following payment record in this particular period: ")
                            Log("--------------------------------------------------------------------------------------------")
                            Log("Transaction" & vbTab & "Transaction" & vbTab & "        Amount" & vbTab & "Particulars")
                            Log("Date       " & vbTab & vbTab & "Reference")
                            Log("           " & vbTab & vbTab & "Number")
                            Log("--------------------------------------------------------------------------------------------")

                            ' The subtotals are declared inside this branch and reset to 0 here,
                            ' so each account's figures start fresh.
                            Dim dt2_row_count As Integer
                            Dim grand_total_paid_bill As Decimal
                            grand_total_paid_bill = Nothing
                            Dim grand_total_used_discount As Decimal
                            grand_total_used_discount = Nothing
                            Dim grand_total_used_advance_payment As Decimal
                            grand_total_used_advance_payment = Nothing
                            Dim dt2_amount_paid_standard_fees As Decimal
                            dt2_amount_paid_standard_fees = Nothing
                            Dim dt2_amount_used_discount As Decimal
                            dt2_amount_used_discount = Nothing
                            Dim dt2_amount_used_advance_payment As Decimal
                            dt2_amount_used_advance_payment = Nothing


                            ' Each row is assigned to one of three groups. For example, Paid
                            ' 1,000, Used Discount 50 and Used Advance Payment 200 give 1,000
                            ' bills, 50 discount and 200 advance payment. A Used row of any other
                            ' Transaction_Type is neither logged nor summed.
                            For dt2_row_count = 0 To dt2.Rows.Count - 1
                                If dt2.Rows(dt2_row_count)("Bill_Status").ToString = "Paid" Then
                                    dt2_amount_paid_standard_fees = dt2.Rows(dt2_row_count)("Amount")
                                    grand_total_paid_bill = grand_total_paid_bill + dt2_amount_paid_standard_fees
                                    ' FormatNumber gives two decimals with group separators, and
                                    ' {0, 14} right-aligns the result in a 14-character column, so
                                    ' 1234.5 prints as "      1,234.50".
                                    Log(CDate(dt2.Rows(dt2_row_count)("Transaction_Date_Paid").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt2.Rows(dt2_row_count)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0, 14}", FormatNumber(dt2.Rows(dt2_row_count)("Amount").ToString, 2)) & vbTab & dt2.Rows(dt2_row_count)("Payment_Reference").ToString & " : " & dt2.Rows(dt2_row_count)("Transaction_Type").ToString)
                                ElseIf dt2.Rows(dt2_row_count)("Bill_Status").ToString = "Used" And dt2.Rows(dt2_row_count)("Transaction_Type").ToString = "Discount" Then
                                    ' Used rows are dated by Transaction_Date_Used, which is the
                                    ' column the query filtered them on.
                                    dt2_amount_used_discount = dt2.Rows(dt2_row_count)("Amount")
                                    grand_total_used_discount = grand_total_used_discount + dt2_amount_used_discount
                                    Log(CDate(dt2.Rows(dt2_row_count)("Transaction_Date_Used").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt2.Rows(dt2_row_count)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0, 14}", FormatNumber(dt2.Rows(dt2_row_count)("Amount").ToString, 2)) & vbTab & dt2.Rows(dt2_row_count)("Payment_Reference").ToString & " : " & dt2.Rows(dt2_row_count)("Transaction_Type").ToString)
                                ElseIf dt2.Rows(dt2_row_count)("Bill_Status").ToString = "Used" And dt2.Rows(dt2_row_count)("Transaction_Type").ToString = "Advance Payment" Then
                                    dt2_amount_used_advance_payment = dt2.Rows(dt2_row_count)("Amount")
                                    grand_total_used_advance_payment = grand_total_used_advance_payment + dt2_amount_used_advance_payment
                                    Log(CDate(dt2.Rows(dt2_row_count)("Transaction_Date_Used").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt2.Rows(dt2_row_count)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0, 14}", FormatNumber(dt2.Rows(dt2_row_count)("Amount").ToString, 2)) & vbTab & dt2.Rows(dt2_row_count)("Payment_Reference").ToString & " : " & dt2.Rows(dt2_row_count)("Transaction_Type").ToString)
                                End If
                            Next
                            ' Reset clears the rows and columns of dt2, so the next account's
                            ' results are not mixed with this account's rows when dt2 is loaded
                            ' again.
                            dt2.Reset()
                            Log("Total Advance Payment Used: " & grand_total_used_advance_payment.ToString("n2"))
                            Log("Total Discount Enjoyed: " & grand_total_used_discount.ToString("n2"))
                            Log("Total Bills Paid: " & grand_total_paid_bill.ToString("n2"))
                            Log(" ")

                            ' The per-account subtotals are added to the running totals; only the
                            ' bill total is printed at the end, so in the example above the grand
                            ' total grows by 1,000, not by 1,250.
                            grand_total_paid_advance_payment = grand_total_paid_advance_payment + grand_total_used_advance_payment
                            grand_total_discount = grand_total_discount + grand_total_used_discount
                            grand_total_bill = grand_total_bill + grand_total_paid_bill
                        Else
                            ' The empty branch leaves dt2 with no rows, so no Reset is done before
                            ' the next account's query.
                            Log("Unit No. " & owner_unitNo)
                            Log("Owner name " & owner_lastName & ", " & owner_firstName & " under Account No. " & account_no & " has no payment record in this particular period.")
                            Log(" ")

                        End If
                    Else
                        ' Incremented for each unticked row, while datagridview_rowcount is
                        ' incremented for every row.
                        no_of_unchecked_checkbox += 1
                    End If
                    datagridview_rowcount += 1
                Next unchecked_checkbox

                Log(" ")
                Log("--------------------------------------------------------------------------------------------")
                Log("--------------------------------------------------------------------------------------------")
                Log("Grand Total Collection:  " & grand_total_bill.ToString("n2"))

                ' The counts are equal only when no row was ticked, and this also holds for an
                ' empty grid (0 equals 0). The header written above is then cleared and replaced
                ' by a prompt.
                If datagridview_rowcount = no_of_unchecked_checkbox Then
                    TextBox_Log.Clear()
                    Me.Cursor = Cursors.Default
                    MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", MsgBoxStyle.Information, "AlbeLia®")
                End If

            Catch ex As Exception
                ' Any failure, including a missing header row or a date that CDate cannot parse,
                ' ends the report here. Whatever was logged so far stays in TextBox_Log.
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Return
            Finally
                ' Finally also runs after the Return in Catch, so the tables are disposed and the
                ' connection is closed on every path.
                dt2.Dispose()
                dt3.Dispose()
                connection.Close()

            End Try
            Me.Cursor = Cursors.Default

        Else
            ' Nothing has been cleared or queried in this branch; the report from the last run
            ' stays on screen.
            Me.Cursor = Cursors.Default
            MsgBox("Please select a DATE RANGE FILTER.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End If

    End Sub

    ''' <summary>
    ''' This handler and its twin below keep exactly one search mode ticked. Ticking one unticks the
    ''' other, and unticking one ticks the other back.
    ''' </summary>
    Private Sub CheckBox_Search_All_byLastName_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Search_All_byLastName.CheckedChanged
        If CheckBox_Search_All_byLastName.Checked = True Then
            CheckBox_Search_All_byAccountNumber.Checked = False
        End If

        ' Setting the other box raises its own handler, which sets this box back to the state it
        ' already has, so the exchange stops after one round.
        If CheckBox_Search_All_byLastName.Checked = False Then
            CheckBox_Search_All_byAccountNumber.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The search button is usable only while there is text to search for.
    ''' </summary>
    Private Sub TextBox_Search_All_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Search_All.TextChanged
        If TextBox_Search_All.Text = String.Empty Or TextBox_Search_All.Text = Nothing Then
            Button_Search_All.Enabled = False
        Else
            ' From the first non-empty input on, the box upper-cases typed characters; the setting
            ' is not reverted when the text is cleared.
            TextBox_Search_All.CharacterCasing = CharacterCasing.Upper
            Button_Search_All.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' This is the mirror of the last-name handler; together they keep exactly one search mode
    ''' ticked.
    ''' </summary>
    Private Sub CheckBox_Search_All_byAccountNumber_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Search_All_byAccountNumber.CheckedChanged
        If CheckBox_Search_All_byAccountNumber.Checked = True Then
            CheckBox_Search_All_byLastName.Checked = False
        End If

        If CheckBox_Search_All_byAccountNumber.Checked = False Then
            CheckBox_Search_All_byLastName.Checked = True
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        MsgBox("Today: " & this_day)

        MsgBox("Yesterday: " & Today.AddDays(-1))

        MsgBox("this week: start " & start_of_this_week & ", end " & end_of_this_week)
        MsgBox("last week: start " & start_of_last_week & ", end " & end_of_last_week)
        MsgBox("this month: start " & start_of_this_month & ", end " & end_of_this_month)
        MsgBox("last month: start " & start_of_last_month & ", end " & end_of_last_month)
        MsgBox("this year: start " & start_of_this_year & ", end " & end_of_this_year)
        MsgBox("last year: start " & start_of_last_year & ", end " & end_of_last_year)

    End Sub

    ''' <summary>
    ''' The start and end pickers are configured only while the manual option is on. The summary
    ''' reads them only in that case and checks that the end date is not before the start date.
    ''' </summary>
    Private Sub RadioButton_Manual_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Manual.CheckedChanged
        If RadioButton_Manual.Checked = True Then
            GroupBox_Select_Manually.Visible = True
            DateTimePicker_Start.Format = DateTimePickerFormat.Custom
            DateTimePicker_Start.CustomFormat = "yyyy-MM-dd"
            DateTimePicker_Start.ShowUpDown = True
            ' Both dates are reset to the current time each time Manual is selected, so a range
            ' entered earlier is lost after switching away and back.
            DateTimePicker_Start.Value = DateTime.Now

            DateTimePicker_End.Format = DateTimePickerFormat.Custom
            DateTimePicker_End.CustomFormat = "yyyy-MM-dd"
            DateTimePicker_End.ShowUpDown = True
            DateTimePicker_End.Value = DateTime.Now
        Else
            ' Hiding the group is enough, because the summary ignores the pickers unless
            ' RadioButton_Manual is checked.
            GroupBox_Select_Manually.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Puts a nine-digit reference number in the textbox, then checks TableName for the same number
    ''' under this KB_ID and draws again if it is already used.
    ''' </summary>
    Private Sub Button_Random_Click(sender As Object, e As EventArgs) Handles Button_Random.Click

        Try
            Dim randomdigit As String
            ' Next(1, 999999999) returns a value from 1 to 999,999,998, which has at most nine
            ' digits.
            randomdigit = New Random().Next(1, 999999999).ToString
            ' Short values are zero-filled to nine characters, for example 12345 becomes
            ' 000012345. After PadLeft the length is already 9, so PadRight changes nothing.
            If randomdigit.Length < 9 Then
                randomdigit = randomdigit.PadLeft(9, "0"c).PadRight(9, "0"c)
            End If

            Textbox_Transaction_Reference_Number.Text = randomdigit

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try


        Dim dt As New DataTable
        Try
            ' The lookup checks the exact text now in the textbox, so a duplicate found here
            ' belongs to the number just generated.
            LoadDB("select Transaction_Reference_Number from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Reference_Number='" & SqlText(Textbox_Transaction_Reference_Number.Text) & "'", dt, connection)

            If dt.Rows.Count > 0 Then
                ' On a duplicate the handler calls itself, which generates and checks a new
                ' number, and it repeats until no match is found.
                Button_Random_Click(sender, e)
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        Finally
            dt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Escapes a value for use inside the single-quoted literals of the queries above, treating
    ''' Nothing as an empty string.
    ''' </summary>
    Private Shared Function SqlText(value As String) As String
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(If(value, String.Empty))
    End Function
End Class
