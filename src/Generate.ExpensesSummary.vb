' Builds a plain-text gross expenses report for the period picked by one of the date filter radio
' buttons. It uses the shared connection and the LoadDB helper to fill five DataTables: one
' settings row for the configured KB_ID and four sets of transactions. Expense rows are matched on
' Transaction_Date. Discount, incentive and advance rows are matched on Transaction_Date_Used and
' then kept only when Bill_Status is "Used". Each kept row is written through Log as a
' tab-separated line and its amount is added to one running Decimal total, and the report ends
' with that total or a no-record line.
Imports MySql.Data.MySqlClient
Imports System.IO.StringReader
Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole report in one pass: check the filter, reset the grid selection and form
    ''' labels, query, then print. Each early return and the normal end put the cursor back to the
    ''' default before any message box appears.
    ''' </summary>
    Private Sub Button_Generate_Expenses_Click(sender As Object, e As EventArgs) Handles Button_Generate_Expenses.Click
        ' A Decimal local starts at zero on every click. It collects amounts from all four
        ' transaction sets, so the single figure printed at the end covers expenses, discounts,
        ' incentives and advances together.
        Dim total As Decimal
        Cursor = Cursors.WaitCursor
        ' At least one date filter must be checked. Otherwise only the Else branch runs, which
        ' shows a prompt and queries nothing.
        If RadioButton_Today.Checked = True _
        Or RadioButton_Yesterday.Checked = True _
        Or RadioButton_This_Week.Checked = True _
        Or RadioButton_Last_Week.Checked = True _
        Or RadioButton_This_Month.Checked = True _
        Or RadioButton_Last_Month.Checked = True _
        Or RadioButton_This_Year.Checked = True _
        Or RadioButton_Last_Year.Checked = True _
        Or RadioButton_FTVB.Checked = True _
        Or RadioButton_Manual.Checked = True Then
            ' Clears every selection tick in the grid before the report is built. Column 0 of each
            ' row is cast to a check box cell, so that column must stay a
            ' DataGridViewCheckBoxCell. If it does not, the cast throws here, outside the Try
            ' block.
            CheckBox_Select_All.Checked = False
            For Each row As DataGridViewRow In DataGridView_Generate.Rows
                CType(row.Cells(0), DataGridViewCheckBoxCell).Value = False
            Next
            ' Retitles the form, sets TextBox_To_Notepad to the report name and shows the export
            ' button, so the form switches to the expenses summary each time this button produces
            ' a report.
            Text = "Generate (AlbeLia®) - Gross Expenses Summary"

            TextBox_To_Notepad.Text = "Gross Expenses"

            Button_Export_To_Notepad.Visible = True

            Email_BS_hide()
            Email_memo_hide()

            ' The tables are created anew on each click and disposed in the Finally block, so no
            ' rows carry over from an earlier report. period is filled by whichever filter branch
            ' matches, and the outer check guarantees one does.
            Dim DT_Expenses As New DataTable
            Dim DT_Discount As New DataTable
            Dim DT_Incentives As New DataTable
            Dim DT_Advance As New DataTable
            Dim DT_KB As New DataTable
            Dim period As String = ""

            ' The log box is cleared before the Try, so the previous report is gone even if the
            ' queries below fail.
            TextBox_Log.Clear()
            Try
                ' The connection is a shared field. It is opened only when it is closed, and the
                ' Finally block closes it again, so each click opens and then releases it.
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If
                ' Reads the settings row for the configured KB_ID, whose first row supplies the
                ' report heading below. An empty result makes Rows(0) throw there, and the Catch
                ' shows the error instead of a report.
                LoadDB("Select * from " + TableName2 + " where KB_ID='" + My.Settings.KB_ID + "'", DT_KB, connection)

                ' Each period branch runs the same four queries with different bounds. Expenses
                ' are matched on Transaction_Date, while the other three types are matched on
                ' Transaction_Date_Used. Single-day filters compare the date string for equality.
                If RadioButton_Today.Checked = True Then
                    period = "within today (" + this_day + ")"
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' and Transaction_Date='" + this_day + "' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' and Transaction_Date_Used='" + this_day + "' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date_Used='" + this_day + "' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' and Transaction_Date_Used='" + this_day + "' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                If RadioButton_Yesterday.Checked = True Then
                    period = "within yesterday (" + yesterday + ")"
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' and Transaction_Date='" + yesterday + "' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' and Transaction_Date_Used='" + yesterday + "' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date_Used='" + yesterday + "' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' and Transaction_Date_Used='" + yesterday + "' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                ' Range branches use SQL BETWEEN, which includes both bounds, so rows dated on the
                ' first and on the last day of the range are both reported.
                If RadioButton_This_Week.Checked = True Then
                    period = "from " + start_of_this_week + " to " + end_of_this_week
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' and Transaction_Date between '" + start_of_this_week + "' and '" + end_of_this_week + "' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' and Transaction_Date_Used between '" + start_of_this_week + "' and '" + end_of_this_week + "' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date_Used between '" + start_of_this_week + "' and '" + end_of_this_week + "' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' and Transaction_Date_Used between '" + start_of_this_week + "' and '" + end_of_this_week + "' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                If RadioButton_Last_Week.Checked = True Then
                    period = "from " + start_of_last_week + " to " + end_of_last_week
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' and Transaction_Date between '" + start_of_last_week + "' and '" + end_of_last_week + "' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' and Transaction_Date_Used between '" + start_of_last_week + "' and '" + end_of_last_week + "' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date_Used between '" + start_of_last_week + "' and '" + end_of_last_week + "' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' and Transaction_Date_Used between '" + start_of_last_week + "' and '" + end_of_last_week + "' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                If RadioButton_This_Month.Checked = True Then
                    period = "from " + start_of_this_month + " to " + end_of_this_month
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' and Transaction_Date between '" + start_of_this_month + "' and '" + end_of_this_month + "' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' and Transaction_Date_Used between '" + start_of_this_month + "' and '" + end_of_this_month + "' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date_Used between '" + start_of_this_month + "' and '" + end_of_this_month + "' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' and Transaction_Date_Used between '" + start_of_this_month + "' and '" + end_of_this_month + "' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                If RadioButton_Last_Month.Checked = True Then
                    period = "from " + start_of_last_month + " to " + end_of_last_month
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' and Transaction_Date between '" + start_of_last_month + "' and '" + end_of_last_month + "' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' and Transaction_Date_Used between '" + start_of_last_month + "' and '" + end_of_last_month + "' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date_Used between '" + start_of_last_month + "' and '" + end_of_last_month + "' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' and Transaction_Date_Used between '" + start_of_last_month + "' and '" + end_of_last_month + "' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                If RadioButton_This_Year.Checked = True Then
                    period = "from " + start_of_this_year + " to " + end_of_this_year
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' and Transaction_Date between '" + start_of_this_year + "' and '" + end_of_this_year + "' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' and Transaction_Date_Used between '" + start_of_this_year + "' and '" + end_of_this_year + "' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date_Used between '" + start_of_this_year + "' and '" + end_of_this_year + "' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' and Transaction_Date_Used between '" + start_of_this_year + "' and '" + end_of_this_year + "' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                If RadioButton_Last_Year.Checked = True Then
                    period = "from " + start_of_last_year + " to " + end_of_last_year
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' and Transaction_Date between '" + start_of_last_year + "' and '" + end_of_last_year + "' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' and Transaction_Date_Used between '" + start_of_last_year + "' and '" + end_of_last_year + "' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date_Used between '" + start_of_last_year + "' and '" + end_of_last_year + "' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' and Transaction_Date_Used between '" + start_of_last_year + "' and '" + end_of_last_year + "' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                ' This branch applies no date condition, so every row of the four types for the
                ' KB_ID is read. The period text is the current local date and time in the
                ' machine's default format.
                If RadioButton_FTVB.Checked = True Then
                    period = "as of " + Date.Now.ToString
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                ' The period text is built before the range check, but a reversed range exits
                ' before any query runs. Exit Sub inside the Try still runs the Finally block, so
                ' the tables are disposed and the connection is closed. Equal start and end dates
                ' pass and select that single day.
                If RadioButton_Manual.Checked = True Then
                    period = "from " + DateTimePicker_Start.Value.ToString("yyyy-MM-dd") + " to " + DateTimePicker_End.Value.ToString("yyyy-MM-dd")
                    If DateTimePicker_End.Value.Date < DateTimePicker_Start.Value.Date Then
                        Cursor = Cursors.Default
                        MsgBox("Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER.", vbOKOnly + vbInformation, "AlbeLia®")
                        Exit Sub
                    End If
                    ' The picker values are formatted as yyyy-MM-dd so the SQL bounds do not
                    ' depend on the machine's regional date format.
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Expenses' and Transaction_Date between '" + DateTimePicker_Start.Value.ToString("yyyy-MM-dd") + "' and '" + DateTimePicker_End.Value.ToString("yyyy-MM-dd") + "' order by Transaction_Date", DT_Expenses, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Discount' and Transaction_Date_Used between '" + DateTimePicker_Start.Value.ToString("yyyy-MM-dd") + "' and '" + DateTimePicker_End.Value.ToString("yyyy-MM-dd") + "' order by Transaction_Date_Used", DT_Discount, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Date_Used between '" + DateTimePicker_Start.Value.ToString("yyyy-MM-dd") + "' and '" + DateTimePicker_End.Value.ToString("yyyy-MM-dd") + "' order by Transaction_Date_Used", DT_Incentives, connection)
                    LoadDB("Select * from " + TableName + " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Type='Advance Payment' and Transaction_Date_Used between '" + DateTimePicker_Start.Value.ToString("yyyy-MM-dd") + "' and '" + DateTimePicker_End.Value.ToString("yyyy-MM-dd") + "' order by Transaction_Date_Used", DT_Advance, connection)
                End If

                ' The heading lines use tab characters (Chr(9)) to match the row layout below:
                ' date, reference number, right-aligned amount, then particulars. The two short
                ' lines after the header continue the Transaction column title under it.
                Log(DT_KB.Rows(0)("HOA_Name").ToString)
                Log("Summary of Gross Expenses")
                Log(" ")
                Log("Period: " + period)
                Log(" ")
                Log("--------------------------------------------------------------------------------------------")
                Log("Date" + Chr(9) + Chr(9) + "Transaction" + Chr(9) + "        Amount" + Chr(9) + Chr(9) + "Particulars")
                Log("    " + Chr(9) + Chr(9) + "Reference")
                Log("    " + Chr(9) + Chr(9) + "Number")
                Log("--------------------------------------------------------------------------------------------")

                ' amount is shared by all four loops and is always set before use. listed counts
                ' printed rows across all four sets and decides whether the report ends with a
                ' total or with the no-record line.
                Dim amount As Decimal
                Dim listed As Integer
                If DT_Expenses.Rows.Count > 0 Then
                    ' Unlike the other three sets, expense rows are not filtered by Bill_Status. A
                    ' null Amount is treated as 0, but the row is still printed and counted.
                    For i = 0 To DT_Expenses.Rows.Count - 1
                        If IsDBNull(DT_Expenses.Rows(i)("Amount")) = True Then
                            amount = 0
                        Else
                            amount = CDec(DT_Expenses.Rows(i)("Amount"))
                        End If
                        total = total + amount
                        listed += 1
                        ' The last column depends on For_Month_Year. When it is null, the Remarks
                        ' text follows the particulars. Otherwise the value returned by
                        ' FirstDayOfMonth is printed as yyyy-MM in place of the remarks.
                        If IsDBNull(DT_Expenses.Rows(i)("For_Month_Year")) = True Then
                            ' {0,14} right-aligns the formatted amount in 14 characters. For
                            ' 1234.5 under a culture that groups thousands with commas,
                            ' FormatNumber gives "1,234.50", which is 8 characters, so 6 leading
                            ' spaces are added. The date passes through ToString and CDate, so it
                            ' must parse in the current culture.
                            Log(CDate(DT_Expenses.Rows(i)("Transaction_Date").ToString).ToString("yyyy-MM-dd") _
                                + " " + Chr(9) + DT_Expenses.Rows(i)("Transaction_Reference_Number").ToString _
                                + Chr(9) + String.Format("{0,14}", FormatNumber(amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) _
                                + Chr(9) + DT_Expenses.Rows(i)("Particulars").ToString + " : " + DT_Expenses.Rows(i)("Remarks").ToString)
                        Else
                            Log(CDate(DT_Expenses.Rows(i)("Transaction_Date").ToString).ToString("yyyy-MM-dd") _
                                + " " + Chr(9) + DT_Expenses.Rows(i)("Transaction_Reference_Number").ToString _
                                + Chr(9) + String.Format("{0,14}", FormatNumber(amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) _
                                + Chr(9) + DT_Expenses.Rows(i)("Particulars").ToString + " : " + FirstDayOfMonth(CDate(DT_Expenses.Rows(i)("For_Month_Year").ToString)).ToString("yyyy-MM"))
                        End If
                    Next
                End If

                If DT_Discount.Rows.Count > 0 Then
                    For i = 0 To DT_Discount.Rows.Count - 1
                        ' Only rows whose Bill_Status equals "Used" are printed and totalled. This
                        ' filter is applied here in memory, so rows with other statuses are
                        ' fetched by the query and then skipped.
                        If DT_Discount.Rows(i)("Bill_Status").ToString = "Used" Then
                            If IsDBNull(DT_Discount.Rows(i)("Amount")) = True Then
                                amount = 0
                            Else
                                amount = CDec(DT_Discount.Rows(i)("Amount"))
                            End If
                            total = total + amount
                            listed += 1
                            ' Discount lines use the used date and show the transaction type,
                            ' payment reference and unit number instead of particulars and
                            ' remarks.
                            Log(CDate(DT_Discount.Rows(i)("Transaction_Date_Used").ToString).ToString("yyyy-MM-dd") _
                                + " " + Chr(9) + DT_Discount.Rows(i)("Transaction_Reference_Number").ToString _
                                + Chr(9) + String.Format("{0,14}", FormatNumber(amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) _
                                + Chr(9) + DT_Discount.Rows(i)("Transaction_Type").ToString + " : " + DT_Discount.Rows(i)("Payment_Reference").ToString _
                                + " : Unit No. " + DT_Discount.Rows(i)("Unit_Number").ToString)
                        End If
                    Next
                End If

                If DT_Incentives.Rows.Count > 0 Then
                    For i = 0 To DT_Incentives.Rows.Count - 1
                        If DT_Incentives.Rows(i)("Bill_Status").ToString = "Used" Then
                            If IsDBNull(DT_Incentives.Rows(i)("Amount")) = True Then
                                amount = 0
                            Else
                                amount = CDec(DT_Incentives.Rows(i)("Amount"))
                            End If
                            total = total + amount
                            listed += 1
                            ' For_Month_Year is converted here without a null check, so each used
                            ' incentive row needs a value. A null becomes an empty string that
                            ' CDate cannot convert, and the Catch then ends the report with an
                            ' error message.
                            Log(CDate(DT_Incentives.Rows(i)("Transaction_Date_Used").ToString).ToString("yyyy-MM-dd") _
                                + " " + Chr(9) + DT_Incentives.Rows(i)("Transaction_Reference_Number").ToString _
                                + Chr(9) + String.Format("{0,14}", FormatNumber(amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) _
                                + Chr(9) + DT_Incentives.Rows(i)("Transaction_Type").ToString + " : " + FirstDayOfMonth(CDate(DT_Incentives.Rows(i)("For_Month_Year").ToString)).ToString("yyyy-MM") _
                                + " : " + DT_Incentives.Rows(i)("Payment_Reference").ToString _
                                + " : Unit No. " + DT_Incentives.Rows(i)("Unit_Number").ToString)
                        End If
                    Next
                End If

                If DT_Advance.Rows.Count > 0 Then
                    For i = 0 To DT_Advance.Rows.Count - 1
                        If DT_Advance.Rows(i)("Bill_Status").ToString = "Used" Then
                            If IsDBNull(DT_Advance.Rows(i)("Amount")) = True Then
                                amount = 0
                            Else
                                amount = CDec(DT_Advance.Rows(i)("Amount"))
                            End If
                            total = total + amount
                            listed += 1
                            ' Advance lines use the same layout as discount lines: used date,
                            ' reference, amount, type, payment reference and unit number.
                            Log(CDate(DT_Advance.Rows(i)("Transaction_Date_Used").ToString).ToString("yyyy-MM-dd") _
                                + " " + Chr(9) + DT_Advance.Rows(i)("Transaction_Reference_Number").ToString _
                                + Chr(9) + String.Format("{0,14}", FormatNumber(amount, 2, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault)) _
                                + Chr(9) + DT_Advance.Rows(i)("Transaction_Type").ToString + " : " + DT_Advance.Rows(i)("Payment_Reference").ToString _
                                + " : Unit No. " + DT_Advance.Rows(i)("Unit_Number").ToString)
                        End If
                    Next
                End If

                ' The "no record" line depends on how many rows were listed, not on the total.
                ' Rows whose amounts cancel out, such as 150.00 and -150.00, or rows that are all
                ' null, are printed and then followed by their total.
                If listed = 0 Then
                    Log("---No available record in this particular period.---")
                Else
                    Log(" ")
                    Log("--------------------------------------------------------------------------------------------")
                    Log("--------------------------------------------------------------------------------------------")
                    ' n2 formats with group separators and two decimals. For example, an expense
                    ' of 1000 plus a used discount of 250.5 prints as 1,250.50 under a
                    ' comma-grouping culture, because every kept amount is added, whatever its
                    ' type.
                    Log("Gross Expenses: " + total.ToString("n2"))
                End If

            Catch ex As Exception
                ' The cursor is reset here because Exit Sub skips the reset after the Try. The
                ' message adds a network hint to the exception text. The connection is closed here
                ' and again in Finally, which still runs after Exit Sub.
                Cursor = Cursors.Default
                MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbOKOnly + vbExclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                ' Runs after success, after an error and after the reversed-range exit, disposing
                ' all five tables and closing the shared connection each time.
                DT_Expenses.Dispose()
                DT_Discount.Dispose()
                DT_Incentives.Dispose()
                DT_Advance.Dispose()
                DT_KB.Dispose()
                connection.Close()
            End Try

            ' Reached only when the Try block finished without an early exit.
            Cursor = Cursors.Default
        Else
            ' With no filter selected, nothing has been cleared, queried or logged, so the
            ' previous report and the grid ticks stay as they were.
            Cursor = Cursors.Default
            MsgBox("Please select a DATE RANGE FILTER.", vbOKOnly + vbExclamation, "AlbeLia®")
        End If

    End Sub

End Class
