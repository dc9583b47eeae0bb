Imports System.Runtime.InteropServices.Marshal
Imports MySql.Data.MySqlClient

Partial Public Class reports
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds a text financial report and a set of summary boxes for the chosen date range. Once a
    ''' range option is confirmed, it hides the record-grid controls, clears the boxes and the log,
    ''' and opens the shared connection. It reads the settings row and the oldest transaction date,
    ''' then sets from_date, to_date and the printed period. Next it logs one section for each type
    ''' listed in DataGridView_Report and adds up the per-type bill boxes. Finally it queries the
    ''' remaining totals afresh, computes the balance, and shows the summary group boxes only if
    ''' every step succeeded.
    ''' </summary>
    Private Sub Button_Generate_Report_Click(sender As Object, e As EventArgs) Handles Button_Generate_Report.Click

        ' The wait cursor is reset on every exit path: the manual date check, the Catch, the
        ' success path and the Else branch.
        Cursor = Cursors.WaitCursor

        ' The report runs only when one date range option is selected. Otherwise the Else branch
        ' asks the user to pick one.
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

            ' The transaction list and search controls are hidden so the log and summary take
            ' their place. They are not shown again in this method.
            Button_Export_To_Excel.Visible = False
            ' The search box and its buttons work on the transaction grid, which is hidden a few
            ' lines below, so they are hidden with it. Button_Generate_Records_Click_1 makes all
            ' of these controls visible again, including the export button hidden just above.
            TextBoxSearch.Visible = False
            Button_Search.Visible = False
            Button_Clear.Visible = False
            Label_Search.Visible = False
            ' DataGridViewReports holds the transaction rows loaded by the records button.
            ' DataGridView_Report, which this method reads further down to decide which sections
            ' to print, is a different grid. Hiding this one has no effect on which report
            ' sections are produced.
            DataGridViewReports.Visible = False
            ' GroupBox_Transaction shows the details of one record picked from the transaction
            ' grid. Both the records button and a cell click make it visible again. Hiding it here
            ' keeps record details from sitting beside a financial report.
            GroupBox_Transaction.Visible = False
            Label_help.Visible = False

            ' Period text used in the header and again at the top of the summary. Each option
            ' accepted by the outer test assigns it inside the Try, so by the time it is logged it
            ' is never empty.
            Dim ph As String = ""

            ' All three tables are declared before Try so that Finally can dispose them on every
            ' exit path. dt holds the settings row whose HOA_Name column becomes the first line of
            ' the log.
            Dim dt As New DataTable
            ' dt_mainTable receives the same settings row a second time. The Yes/No flag columns
            ' that enable or grey out each bill type's boxes are read from it at the end of each
            ' bill Case.
            Dim dt_mainTable As New DataTable
            ' dt_tenant receives the one-row MIN result. Only the FTVB option reads it, and it is
            ' disposed in Finally with the other two tables.
            Dim dt_tenant As New DataTable

            ' Boxes and log are cleared before any query, so an early exit leaves an empty report
            ' rather than the previous one.
            Clear_all()
            ' The log is cleared before the connection is opened. A run that fails partway
            ' therefore shows only the lines written before the failure, never text left over from
            ' an earlier report.
            TextBox_Log.Clear()
            ' The records button hides this box, so it has to be shown again each time a report is
            ' generated.
            TextBox_Log.Visible = True

            ' One Try covers every query, conversion and row lookup. A dropped connection, a
            ' missing settings row, a NULL amount or a NULL date all end the whole report in the
            ' single Catch below, with no partial recovery for a single section.
            Try
                ' Opens the connection only if it is closed. The Finally block closes it on every
                ' exit path.
                Label_Connecting.Visible = True
                ' A connection in any state other than Closed is left alone and reused as it is. A
                ' connection that is already open is therefore not opened a second time.
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If

                ' Both the HOA name and the per-type Yes/No flags are read from Rows(0). If no row
                ' matches My.Settings.KB_ID, that access throws and the Catch block shows the
                ' error.
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt, connection)
                ' MIN runs over every transaction for this KB_ID, whatever its type or status. It
                ' runs for every option, although only FTVB uses it. Here KB_ID is joined into the
                ' SQL text inside quotes instead of being passed as a parameter as
                ' LoadDB_Parameters does.
                LoadDB("Select min(Transaction_Date) as oldest_transaction_date from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "'", dt_tenant, connection)


                ' Each option sets the printed period text and the from_date/to_date pair used in
                ' every BETWEEN below. The last checked block wins, but a radio group allows only
                ' one option.
                If RadioButton_Today.Checked = True Then
                    ' The printed period keeps the preset field's text exactly as it stands, so
                    ' the date format in the header is whatever this_day holds.
                    ph = "within today (" & this_day & ")"
                    ' from_date and to_date are joined into every query below inside quotes. The
                    ' preset fields must therefore hold text that MySQL compares correctly with
                    ' the date columns. With both ends equal, BETWEEN matches only that single
                    ' value.
                    from_date = this_day
                    to_date = this_day
                End If

                ' Yesterday works the same way as today: one value is used for both ends and is
                ' printed in brackets after the word yesterday.
                If RadioButton_Yesterday.Checked = True Then
                    ph = "within yesterday (" & yesterday & ")"
                    from_date = yesterday
                    to_date = yesterday
                End If

                ' From the week option onwards, ph prints the same two values that bound the
                ' queries. The period shown to the reader and the filter actually applied
                ' therefore always agree.
                If RadioButton_This_Week.Checked = True Then
                    ph = "from " & start_of_this_week & " to " & end_of_this_week
                    from_date = start_of_this_week
                    to_date = end_of_this_week
                End If

                ' Last week takes its own pair of preset fields. The week boundaries come entirely
                ' from those fields; nothing here computes or adjusts them.
                If RadioButton_Last_Week.Checked = True Then
                    ph = "from " & start_of_last_week & " to " & end_of_last_week
                    from_date = start_of_last_week
                    to_date = end_of_last_week
                End If

                ' The month options follow the same pattern. ph, from_date and to_date all come
                ' from the two month fields, so a change to how months are bounded belongs where
                ' those fields are set.
                If RadioButton_This_Month.Checked = True Then
                    ph = "from " & start_of_this_month & " to " & end_of_this_month
                    from_date = start_of_this_month
                    to_date = end_of_this_month
                End If

                If RadioButton_Last_Month.Checked = True Then
                    ph = "from " & start_of_last_month & " to " & end_of_last_month
                    from_date = start_of_last_month
                    to_date = end_of_last_month
                End If

                ' The year options bound the range with the start and end fields for the year,
                ' using the same three assignments as the other presets.
                If RadioButton_This_Year.Checked = True Then
                    ph = "from " & start_of_this_year & " to " & end_of_this_year
                    from_date = start_of_this_year
                    to_date = end_of_this_year
                End If

                If RadioButton_Last_Year.Checked = True Then
                    ph = "from " & start_of_last_year & " to " & end_of_last_year
                    from_date = start_of_last_year
                    to_date = end_of_last_year
                End If

                ' The start is the oldest transaction for this KB_ID and the end is today. The
                ' printed period shows the full current date and time rather than a range.
                If RadioButton_FTVB.Checked = True Then
                    ' Date.Now.ToString uses the current culture's default format, which includes
                    ' the time of day. The header therefore looks different from the yyyy-MM-dd
                    ' form used for the query ends.
                    ph = "as of " & Date.Now.ToString
                    ' MIN over no rows returns one row holding NULL. CDate on that DBNull throws,
                    ' and the Catch block reports it. This option therefore needs at least one
                    ' transaction for this KB_ID.
                    from_date = CDate(dt_tenant.Rows(0).Item("oldest_transaction_date")).ToString("yyyy-MM-dd")
                    ' to_date is today's date in yyyy-MM-dd form, so the range runs from the
                    ' oldest stored transaction up to and including today's date value.
                    to_date = Date.Now.ToString("yyyy-MM-dd")
                End If

                If RadioButton_Manual.Checked = True Then
                    ' ph is built before the order check. If the check fails, the text is simply
                    ' dropped when the method exits and nothing has been logged yet.
                    ph = "from " & DateTimePicker_From.Value.ToString("yyyy-MM-dd") & " to " & DateTimePicker_To.Value.ToString("yyyy-MM-dd")
                    ' This check sits inside the Try, so Exit Sub still runs the Finally block.
                    ' That block closes the connection and hides Label_Connecting. The cursor has
                    ' to be reset by hand because the reset after End Try is skipped.
                    If DateTimePicker_To.Value.Date < DateTimePicker_From.Value.Date Then
                        Cursor = Cursors.Default
                        MsgBox("Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER.", vbExclamation, "AlbeLia®")
                        Exit Sub
                    End If
                    ' Dates are formatted as "yyyy-MM-dd" because they are spliced into SQL as
                    ' date literals. The pickers' time part is dropped.
                    from_date = DateTimePicker_From.Value.ToString("yyyy-MM-dd")
                    to_date = DateTimePicker_To.Value.ToString("yyyy-MM-dd")
                End If
                ' The header uses the HOA name from the same settings row that the bill flags come
                ' from.
                Log(dt.Rows(0).Item("HOA_Name").ToString)
                ' The header is the HOA name, a fixed title, the period line and spacing lines.
                ' Each one is passed to Log as a separate string, in this order.
                Log("FINANCIAL REPORT")
                Log(" ")
                ' The same PERIOD line is logged again at the top of the summary, so both halves
                ' of the report name the range.
                Log("PERIOD: " & ph)
                Log(" ")
                Log(" ")

                ' This reloads the same settings row into a separate table. The bill type flags
                ' below read from this table, not from dt.
                LoadDB("select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_mainTable, connection)

                ' Declared once, outside the loop. The value from the grid overwrites it at the
                ' top of each pass, and the Select Case below compares against it.
                Dim transaction_type As String
                ' Each grid row picks one report section, and sections are logged in grid order. A
                ' type that matches no Case adds nothing, and that includes an empty placeholder
                ' row. A type listed twice logs its section twice, and the second pass overwrites
                ' the same boxes.
                For Each row As DataGridViewRow In DataGridView_Report.Rows
                    ' The cell is looked up by the column name Transaction_Type. If
                    ' DataGridView_Report has no column with exactly that name, the lookup throws
                    ' and the report stops in the Catch before any section is logged.
                    transaction_type = CStr(row.Cells("Transaction_Type").Value)
                    Select Case transaction_type
                        ' The Case text is also sent as the SQL Transaction_Type filter. It must
                        ' therefore equal both the grid value and the stored value exactly,
                        ' because Select Case compares strings case-sensitively.
                        Case "Water bill"

                            ' Each section starts with a line of = signs and a heading. It then
                            ' logs either its item lines followed by a total line and three x
                            ' lines, or just (none).
                            Log("============================")
                            Log("Unpaid Water BILLS:")

                            ' Each section opens and disposes its own tables, so nothing carries
                            ' over between types or between runs.
                            Dim dt_Water_Bills_Unpaid As New DataTable
                            ' Unpaid bills are picked by Transaction_Date, the date the bill was
                            ' entered. BETWEEN includes both from_date and to_date.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Water_Bills_Unpaid, connection)
                            ' With no rows, the section logs "(none)" and skips the total query,
                            ' so its box stays unfilled.
                            If dt_Water_Bills_Unpaid.Rows.Count > 0 Then
                                ' The index runs from 0 to Count - 1, so each returned row is
                                ' logged once. The query has no ORDER BY, so the lines come in
                                ' whatever order the server returns them.
                                Dim x As Integer = 0
                                For x = 0 To dt_Water_Bills_Unpaid.Rows.Count - 1
                                    ' PadLeft(9) right-aligns amounts up to 9 characters. For
                                    ' example, 1,234.50 (8 characters) gets one leading space.
                                    ' 1,000,000.00 is 12 characters, gets no padding and pushes
                                    ' the rest of the line right. For_Month_Year must hold a date
                                    ' here, since CDate fails on DBNull.
                                    Log(vbTab & CDec(dt_Water_Bills_Unpaid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Water_Bills_Unpaid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Water Bill for " & FirstDayOfMonth(CDate(dt_Water_Bills_Unpaid.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_Water_Bills_Unpaid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Water_Bills_Unpaid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Water_Bills_Unpaid.Rows(x).Item("First_Name").ToString & ", " & dt_Water_Bills_Unpaid.Rows(x).Item("Last_Name").ToString & ")")
                                Next

                                ' This total table exists only inside this branch and is disposed
                                ' as soon as its value has been written to the box and the log.
                                Dim dt_Water_Total_Unpaid As New DataTable
                                ' This repeats the listing's filter so the total matches the rows
                                ' just logged. It only runs when at least one row was found.
                                LoadDB("select sum(Amount) as total_Water_Unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Water_Total_Unpaid, connection)
                                ' SUM returns one row even when nothing matches, but the value is
                                ' NULL when no Amount is non-null. The cell is set to 0 so the
                                ' CDec calls below don't fail.
                                If IsDBNull(dt_Water_Total_Unpaid.Rows(0).Item("total_Water_Unpaid")) Then
                                    ' Writing 0 into the result cell lets the box line and the log
                                    ' line below read the same cell without a check of their own.
                                    dt_Water_Total_Unpaid.Rows(0).Item("total_Water_Unpaid") = 0
                                End If
                                ' The box is only written when rows exist. A section with no rows
                                ' leaves its box as it was after Clear_all, and the summary reads
                                ' empty text as zero.
                                TextBox_Water_Unpaid.Text = CDec(dt_Water_Total_Unpaid.Rows(0).Item("total_Water_Unpaid")).ToString("n2")
                                ' The logged total uses the same n2 text as the box. For example,
                                ' a sum of 12500 prints as 12,500.00 under a culture that groups
                                ' digits with commas.
                                Log("Total Unpaid Water Bill: " & CDec(dt_Water_Total_Unpaid.Rows(0).Item("total_Water_Unpaid")).ToString("n2"))
                                ' The three x lines close only a section that has a total. A
                                ' section that prints (none) has no closing lines.
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Water_Total_Unpaid.Dispose()
                            Else
                                ' (none) goes directly under the heading, with no total line and
                                ' no x lines after it. The matching box keeps the blank that
                                ' Clear_all gave it.
                                Log("(none)")
                            End If
                            ' The listing table is disposed after the If, so both the listed path
                            ' and the (none) path release it.
                            dt_Water_Bills_Unpaid.Dispose()

                            ' The paid half of the section follows the unpaid half in the same
                            ' layout, with its own heading, item lines and total.
                            Log("============================")
                            Log("Paid Water BILLS:")

                            Dim dt_Water_Bills_Paid As New DataTable
                            ' Paid bills are picked by Transaction_Date_Paid, not by bill date, so
                            ' a bill issued before the period but paid inside it counts as paid
                            ' here. The same bill can also be counted as unpaid in an earlier
                            ' period's report, because the unpaid query above filters on
                            ' Transaction_Date.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Water_Bills_Paid, connection)
                            ' A row marked 'Paid' whose Transaction_Date_Paid is NULL never
                            ' satisfies BETWEEN. Such a row therefore appears in no period's paid
                            ' list, whatever range is chosen.
                            If dt_Water_Bills_Paid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Water_Bills_Paid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Water_Bills_Paid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Water_Bills_Paid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Water Bill for " & FirstDayOfMonth(CDate(dt_Water_Bills_Paid.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_Water_Bills_Paid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Water_Bills_Paid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Water_Bills_Paid.Rows(x).Item("First_Name").ToString & ", " & dt_Water_Bills_Paid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Water_Total_Paid As New DataTable
                                ' This sum repeats the paid listing's filter, including the
                                ' Transaction_Date_Paid range. The logged total is therefore built
                                ' from the same rows as the lines above it.
                                LoadDB("select sum(Amount) as total_Water_Paid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Water_Total_Paid, connection)
                                If IsDBNull(dt_Water_Total_Paid.Rows(0).Item("total_Water_Paid")) Then
                                    dt_Water_Total_Paid.Rows(0).Item("total_Water_Paid") = 0
                                End If
                                ' This box is read back at the summary stage and added into the
                                ' collected total, which is the main positive term of the balance.
                                TextBox_Water_Paid.Text = CDec(dt_Water_Total_Paid.Rows(0).Item("total_Water_Paid")).ToString("n2")
                                Log("Total Paid Water Bill: " & CDec(dt_Water_Total_Paid.Rows(0).Item("total_Water_Paid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Water_Total_Paid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Water_Bills_Paid.Dispose()

                            ' The flag only greys the boxes out. They are still filled above, and
                            ' they still count in the summary sums whatever the flag says.
                            If dt_mainTable.Rows(0).Item("Water_Bill").ToString = "Yes" Then
                                ' Enabled is changed only when this Case runs. If a type is
                                ' missing from DataGridView_Report, its boxes keep whatever
                                ' Enabled state an earlier run left them in.
                                TextBox_Water_Paid.Enabled = True
                                TextBox_Water_Unpaid.Enabled = True
                                Label_Water.Enabled = True
                            Else
                                ' Any flag text other than exactly Yes lands here. That includes
                                ' No and an empty or NULL cell, because DBNull.ToString returns an
                                ' empty string.
                                TextBox_Water_Paid.Enabled = False
                                TextBox_Water_Unpaid.Enabled = False
                                Label_Water.Enabled = False
                            End If

                        ' Electricity repeats the water section step for step. Only the log
                        ' wording, the boxes, the label and the Electricity_Bill flag differ.
                        Case "Electricity bill"

                            Log("============================")
                            Log("Unpaid Electricity BILLS:")
                            Dim dt_Electricity_Bills_Unpaid As New DataTable
                            ' Electricity follows the same pattern as water: unpaid by
                            ' Transaction_Date, paid by Transaction_Date_Paid.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Electricity_Bills_Unpaid, connection)
                            ' As with water, a NULL Amount or For_Month_Year in any listed row
                            ' throws during the line build and ends the whole report in the Catch.
                            If dt_Electricity_Bills_Unpaid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Electricity_Bills_Unpaid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Electricity_Bills_Unpaid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Electricity_Bills_Unpaid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Electricity Bill for " & FirstDayOfMonth(CDate(dt_Electricity_Bills_Unpaid.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_Electricity_Bills_Unpaid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Electricity_Bills_Unpaid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Electricity_Bills_Unpaid.Rows(x).Item("First_Name").ToString & ", " & dt_Electricity_Bills_Unpaid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Electricity_Total_Unpaid As New DataTable
                                ' Adds up the same unpaid rows as the listing, selected by
                                ' Transaction_Date within the range.
                                LoadDB("select sum(Amount) as total_Electricity_Unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Electricity_Total_Unpaid, connection)
                                If IsDBNull(dt_Electricity_Total_Unpaid.Rows(0).Item("total_Electricity_Unpaid")) Then
                                    dt_Electricity_Total_Unpaid.Rows(0).Item("total_Electricity_Unpaid") = 0
                                End If
                                ' This box feeds total_Electricity_Unpaid in the not-yet-collected
                                ' sum at the summary stage.
                                TextBox_Electricity_Unpaid.Text = CDec(dt_Electricity_Total_Unpaid.Rows(0).Item("total_Electricity_Unpaid")).ToString("n2")
                                Log("Total Unpaid Electricity Bill: " & CDec(dt_Electricity_Total_Unpaid.Rows(0).Item("total_Electricity_Unpaid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Electricity_Total_Unpaid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Electricity_Bills_Unpaid.Dispose()

                            Log("============================")
                            Log("Paid Electricity BILLS:")
                            Dim dt_Electricity_Bills_Paid As New DataTable
                            ' Paid electricity bills are selected by Transaction_Date_Paid. A bill
                            ' can therefore be listed as paid in a different period from the one
                            ' its Transaction_Date falls in.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Electricity_Bills_Paid, connection)
                            If dt_Electricity_Bills_Paid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Electricity_Bills_Paid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Electricity_Bills_Paid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Electricity_Bills_Paid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Electricity Bill for " & FirstDayOfMonth(CDate(dt_Electricity_Bills_Paid.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_Electricity_Bills_Paid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Electricity_Bills_Paid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Electricity_Bills_Paid.Rows(x).Item("First_Name").ToString & ", " & dt_Electricity_Bills_Paid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Electricity_Total_Paid As New DataTable
                                LoadDB("select sum(Amount) as total_Electricity_Paid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Electricity_Total_Paid, connection)
                                If IsDBNull(dt_Electricity_Total_Paid.Rows(0).Item("total_Electricity_Paid")) Then
                                    dt_Electricity_Total_Paid.Rows(0).Item("total_Electricity_Paid") = 0
                                End If
                                ' This box feeds total_Electricity_Paid in the collected sum, and
                                ' from there the balance.
                                TextBox_Electricity_Paid.Text = CDec(dt_Electricity_Total_Paid.Rows(0).Item("total_Electricity_Paid")).ToString("n2")
                                Log("Total Paid Electricity Bill: " & CDec(dt_Electricity_Total_Paid.Rows(0).Item("total_Electricity_Paid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Electricity_Total_Paid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Electricity_Bills_Paid.Dispose()

                            ' The Electricity_Bill flag also controls the electricity
                            ' connection-fee boxes further down.
                            If dt_mainTable.Rows(0).Item("Electricity_Bill").ToString = "Yes" Then
                                ' Only the plain electricity boxes and label change here. The
                                ' electricity connection-fee boxes are set in their own Case, from
                                ' the same flag column.
                                TextBox_Electricity_Paid.Enabled = True
                                TextBox_Electricity_Unpaid.Enabled = True
                                Label_Electricity.Enabled = True
                            Else
                                TextBox_Electricity_Paid.Enabled = False
                                TextBox_Electricity_Unpaid.Enabled = False
                                Label_Electricity.Enabled = False
                            End If


                        ' Monthly dues use the water layout. The billing month printed on each
                        ' line comes from For_Month_Year and is formatted as yyyy-MM.
                        Case "Monthly Dues bill"

                            Log("============================")
                            Log("Unpaid Monthly Dues BILLS:")
                            Dim dt_Monthly_Dues_Bills_Unpaid As New DataTable
                            ' Monthly dues follow the same unpaid/paid date rule as the other
                            ' bills.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Monthly_Dues_Bills_Unpaid, connection)
                            If dt_Monthly_Dues_Bills_Unpaid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Monthly_Dues_Bills_Unpaid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Monthly_Dues_Bills_Unpaid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Monthly_Dues_Bills_Unpaid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Monthly Dues Bill for " & FirstDayOfMonth(CDate(dt_Monthly_Dues_Bills_Unpaid.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_Monthly_Dues_Bills_Unpaid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Monthly_Dues_Bills_Unpaid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Monthly_Dues_Bills_Unpaid.Rows(x).Item("First_Name").ToString & ", " & dt_Monthly_Dues_Bills_Unpaid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Monthly_Dues_Total_Unpaid As New DataTable
                                ' The sum keeps the unpaid filter and the Transaction_Date range
                                ' of the listing above it.
                                LoadDB("select sum(Amount) as total_Monthly_Dues_Unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Monthly_Dues_Total_Unpaid, connection)
                                If IsDBNull(dt_Monthly_Dues_Total_Unpaid.Rows(0).Item("total_Monthly_Dues_Unpaid")) Then
                                    dt_Monthly_Dues_Total_Unpaid.Rows(0).Item("total_Monthly_Dues_Unpaid") = 0
                                End If
                                ' Read back later as total_Monthly_Dues_Unpaid and added to the
                                ' not-yet-collected total.
                                TextBox_Monthly_Dues_Unpaid.Text = CDec(dt_Monthly_Dues_Total_Unpaid.Rows(0).Item("total_Monthly_Dues_Unpaid")).ToString("n2")
                                Log("Total Unpaid Monthly Dues Bill: " & CDec(dt_Monthly_Dues_Total_Unpaid.Rows(0).Item("total_Monthly_Dues_Unpaid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Monthly_Dues_Total_Unpaid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Monthly_Dues_Bills_Unpaid.Dispose()

                            Log("============================")
                            Log("Paid Monthly Dues BILLS:")
                            Dim dt_Monthly_Dues_Bills_Paid As New DataTable
                            ' Paid monthly dues are counted in the period of payment, not the
                            ' billed month printed on the line.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Monthly_Dues_Bills_Paid, connection)
                            ' A paid monthly-dues row also needs a date in For_Month_Year, because
                            ' its line prints the billing month just as the unpaid lines do.
                            If dt_Monthly_Dues_Bills_Paid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Monthly_Dues_Bills_Paid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Monthly_Dues_Bills_Paid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Monthly_Dues_Bills_Paid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Monthly Dues Bill for " & FirstDayOfMonth(CDate(dt_Monthly_Dues_Bills_Paid.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_Monthly_Dues_Bills_Paid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Monthly_Dues_Bills_Paid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Monthly_Dues_Bills_Paid.Rows(x).Item("First_Name").ToString & ", " & dt_Monthly_Dues_Bills_Paid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Monthly_Dues_Total_Paid As New DataTable
                                LoadDB("select sum(Amount) as total_Monthly_Dues_Paid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Monthly_Dues_Total_Paid, connection)
                                If IsDBNull(dt_Monthly_Dues_Total_Paid.Rows(0).Item("total_Monthly_Dues_Paid")) Then
                                    dt_Monthly_Dues_Total_Paid.Rows(0).Item("total_Monthly_Dues_Paid") = 0
                                End If
                                ' This box becomes total_Monthly_Dues_Paid in the collected sum at
                                ' the summary stage.
                                TextBox_Monthly_Dues_Paid.Text = CDec(dt_Monthly_Dues_Total_Paid.Rows(0).Item("total_Monthly_Dues_Paid")).ToString("n2")
                                Log("Total Paid Monthly Dues Bill: " & CDec(dt_Monthly_Dues_Total_Paid.Rows(0).Item("total_Monthly_Dues_Paid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Monthly_Dues_Total_Paid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Monthly_Dues_Bills_Paid.Dispose()

                            ' The Monthly_Dues_Bill flag greys out only the monthly dues boxes and
                            ' label.
                            If dt_mainTable.Rows(0).Item("Monthly_Dues_Bill").ToString = "Yes" Then
                                TextBox_Monthly_Dues_Paid.Enabled = True
                                TextBox_Monthly_Dues_Unpaid.Enabled = True
                                Label_Monthly.Enabled = True
                            Else
                                TextBox_Monthly_Dues_Paid.Enabled = False
                                TextBox_Monthly_Dues_Unpaid.Enabled = False
                                Label_Monthly.Enabled = False
                            End If

                        ' Connection-fee sections leave the billing month out of each line. In
                        ' every other way they match the monthly bills, including the
                        ' Transaction_Date filter for unpaid rows and the Transaction_Date_Paid
                        ' filter for paid rows.
                        Case "Water Connection Fee bill"

                            Log("============================")
                            Log("Unpaid Water Connection Fee BILLS:")
                            Dim dt_Water_Connection_Fee_Bills_Unpaid As New DataTable
                            ' Water connection fees use the same Status and date filters as the
                            ' monthly bills.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Water_Connection_Fee_Bills_Unpaid, connection)
                            ' Amount is the only column converted on each line of this section, so
                            ' it is the only column that must be non-NULL here.
                            If dt_Water_Connection_Fee_Bills_Unpaid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Water_Connection_Fee_Bills_Unpaid.Rows.Count - 1
                                    ' Connection-fee lines print no billing month, so
                                    ' For_Month_Year is not read and may be empty for this type.
                                    Log(vbTab & CDec(dt_Water_Connection_Fee_Bills_Unpaid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Water_Connection_Fee_Bills_Unpaid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Water Connection Fee Bill of Unit No. " & dt_Water_Connection_Fee_Bills_Unpaid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Water_Connection_Fee_Bills_Unpaid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Water_Connection_Fee_Bills_Unpaid.Rows(x).Item("First_Name").ToString & ", " & dt_Water_Connection_Fee_Bills_Unpaid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Water_Connection_Fee_Total_Unpaid As New DataTable
                                ' The unpaid sum for water connection fees, filtered the same way
                                ' as the listing.
                                LoadDB("select sum(Amount) as total_Water_Connection_Fee_Unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Water_Connection_Fee_Total_Unpaid, connection)
                                If IsDBNull(dt_Water_Connection_Fee_Total_Unpaid.Rows(0).Item("total_Water_Connection_Fee_Unpaid")) Then
                                    dt_Water_Connection_Fee_Total_Unpaid.Rows(0).Item("total_Water_Connection_Fee_Unpaid") = 0
                                End If
                                ' This box feeds total_Water_Connection_Fee_Unpaid in the
                                ' not-yet-collected sum.
                                TextBox_Water_Connection_Fee_Unpaid.Text = CDec(dt_Water_Connection_Fee_Total_Unpaid.Rows(0).Item("total_Water_Connection_Fee_Unpaid")).ToString("n2")
                                Log("Total Unpaid Water Connection Fee Bill: " & CDec(dt_Water_Connection_Fee_Total_Unpaid.Rows(0).Item("total_Water_Connection_Fee_Unpaid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Water_Connection_Fee_Total_Unpaid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Water_Connection_Fee_Bills_Unpaid.Dispose()

                            Log("============================")
                            Log("Paid Water Connection Fee BILLS:")
                            Dim dt_Water_Connection_Fee_Bills_Paid As New DataTable
                            ' Paid connection fees are dated by Transaction_Date_Paid, like every
                            ' other paid bill.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Water_Connection_Fee_Bills_Paid, connection)
                            If dt_Water_Connection_Fee_Bills_Paid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Water_Connection_Fee_Bills_Paid.Rows.Count - 1
                                    ' Each line ends with the unit, the account number and the
                                    ' owner names. NULL text columns print as empty strings
                                    ' instead of throwing.
                                    Log(vbTab & CDec(dt_Water_Connection_Fee_Bills_Paid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Water_Connection_Fee_Bills_Paid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Water Connection Fee Bill of Unit No. " & dt_Water_Connection_Fee_Bills_Paid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Water_Connection_Fee_Bills_Paid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Water_Connection_Fee_Bills_Paid.Rows(x).Item("First_Name").ToString & ", " & dt_Water_Connection_Fee_Bills_Paid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Water_Connection_Fee_Total_Paid As New DataTable
                                LoadDB("select sum(Amount) as total_Water_Connection_Fee_Paid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Water_Connection_Fee_Total_Paid, connection)
                                If IsDBNull(dt_Water_Connection_Fee_Total_Paid.Rows(0).Item("total_Water_Connection_Fee_Paid")) Then
                                    dt_Water_Connection_Fee_Total_Paid.Rows(0).Item("total_Water_Connection_Fee_Paid") = 0
                                End If
                                ' This box feeds total_Water_Connection_Fee_Paid in the collected
                                ' sum.
                                TextBox_Water_Connection_Fee_Paid.Text = CDec(dt_Water_Connection_Fee_Total_Paid.Rows(0).Item("total_Water_Connection_Fee_Paid")).ToString("n2")
                                Log("Total Paid Water Connection Fee Bill: " & CDec(dt_Water_Connection_Fee_Total_Paid.Rows(0).Item("total_Water_Connection_Fee_Paid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Water_Connection_Fee_Total_Paid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Water_Connection_Fee_Bills_Paid.Dispose()

                            ' Water connection fees follow the Water_Bill flag. There is no
                            ' separate connection-fee flag.
                            If dt_mainTable.Rows(0).Item("Water_Bill").ToString = "Yes" Then
                                ' Water_Bill controls both the water boxes and the water
                                ' connection-fee boxes. Each pair is set only when its own Case
                                ' runs, so the two can differ if only one type is listed in the
                                ' grid.
                                TextBox_Water_Connection_Fee_Paid.Enabled = True
                                TextBox_Water_Connection_Fee_Unpaid.Enabled = True
                                Label_Water_Connection.Enabled = True
                            Else
                                TextBox_Water_Connection_Fee_Paid.Enabled = False
                                TextBox_Water_Connection_Fee_Unpaid.Enabled = False
                                Label_Water_Connection.Enabled = False
                            End If

                        ' Electricity connection fees mirror the water connection-fee section,
                        ' with electricity wording and boxes.
                        Case "Electricity Connection Fee bill"

                            Log("============================")
                            Log("Unpaid Electricity Connection Fee BILLS:")
                            Dim dt_Electricity_Connection_Fee_Bills_Unpaid As New DataTable
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Electricity_Connection_Fee_Bills_Unpaid, connection)
                            If dt_Electricity_Connection_Fee_Bills_Unpaid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Electricity_Connection_Fee_Bills_Unpaid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Electricity_Connection_Fee_Bills_Unpaid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Electricity_Connection_Fee_Bills_Unpaid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Electricity Connection Fee Bill of Unit No. " & dt_Electricity_Connection_Fee_Bills_Unpaid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Electricity_Connection_Fee_Bills_Unpaid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Electricity_Connection_Fee_Bills_Unpaid.Rows(x).Item("First_Name").ToString & ", " & dt_Electricity_Connection_Fee_Bills_Unpaid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Electricity_Connection_Fee_Total_Unpaid As New DataTable
                                ' The unpaid sum's column is created here under the name
                                ' total_Electricity_Connection_Fee_Unpaid. The IsDBNull check
                                ' below uses that exact name.
                                LoadDB("select sum(Amount) as total_Electricity_Connection_Fee_Unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Electricity_Connection_Fee_Total_Unpaid, connection)
                                If IsDBNull(dt_Electricity_Connection_Fee_Total_Unpaid.Rows(0).Item("total_Electricity_Connection_Fee_Unpaid")) Then
                                    dt_Electricity_Connection_Fee_Total_Unpaid.Rows(0).Item("total_Electricity_Connection_Fee_Unpaid") = 0
                                End If
                                ' The column was created as
                                ' "total_Electricity_Connection_Fee_Unpaid". DataRow lookup by
                                ' name falls back to a case-insensitive match, so "unpaid" here
                                ' still finds it.
                                TextBox_Electricity_Connection_Fee_Unpaid.Text = CDec(dt_Electricity_Connection_Fee_Total_Unpaid.Rows(0).Item("total_Electricity_Connection_Fee_unpaid")).ToString("n2")
                                ' The log line uses the same lower-case column name as the box
                                ' line above, and both resolve to the one column of the SUM
                                ' result.
                                Log("Total Unpaid Electricity Connection Fee Bill: " & CDec(dt_Electricity_Connection_Fee_Total_Unpaid.Rows(0).Item("total_Electricity_Connection_Fee_unpaid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Electricity_Connection_Fee_Total_Unpaid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Electricity_Connection_Fee_Bills_Unpaid.Dispose()

                            Log("============================")
                            Log("Paid Electricity Connection Fee BILLS:")
                            Dim dt_Electricity_Connection_Fee_Bills_Paid As New DataTable
                            ' Paid electricity connection fees are selected by payment date, the
                            ' same as every other paid bill.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Electricity_Connection_Fee_Bills_Paid, connection)
                            If dt_Electricity_Connection_Fee_Bills_Paid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Electricity_Connection_Fee_Bills_Paid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Electricity_Connection_Fee_Bills_Paid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Electricity_Connection_Fee_Bills_Paid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Electricity Connection Fee Bill of Unit No. " & dt_Electricity_Connection_Fee_Bills_Paid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Electricity_Connection_Fee_Bills_Paid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Electricity_Connection_Fee_Bills_Paid.Rows(x).Item("First_Name").ToString & ", " & dt_Electricity_Connection_Fee_Bills_Paid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Electricity_Connection_Fee_Total_Paid As New DataTable
                                LoadDB("select sum(Amount) as total_Electricity_Connection_Fee_Paid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Electricity_Connection_Fee_Total_Paid, connection)
                                If IsDBNull(dt_Electricity_Connection_Fee_Total_Paid.Rows(0).Item("total_Electricity_Connection_Fee_Paid")) Then
                                    dt_Electricity_Connection_Fee_Total_Paid.Rows(0).Item("total_Electricity_Connection_Fee_Paid") = 0
                                End If
                                ' This box feeds total_Electricity_Connection_Fee_Paid in the
                                ' collected sum.
                                TextBox_Electricity_Connection_Fee_Paid.Text = CDec(dt_Electricity_Connection_Fee_Total_Paid.Rows(0).Item("total_Electricity_Connection_Fee_Paid")).ToString("n2")
                                Log("Total Paid Electricity Connection Fee Bill: " & CDec(dt_Electricity_Connection_Fee_Total_Paid.Rows(0).Item("total_Electricity_Connection_Fee_Paid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Electricity_Connection_Fee_Total_Paid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Electricity_Connection_Fee_Bills_Paid.Dispose()

                            ' Electricity connection fees follow the Electricity_Bill flag, like
                            ' the plain electricity bill.
                            If dt_mainTable.Rows(0).Item("Electricity_Bill").ToString = "Yes" Then
                                TextBox_Electricity_Connection_Fee_Paid.Enabled = True
                                TextBox_Electricity_Connection_Fee_Unpaid.Enabled = True
                                Label_Electricity_Connection.Enabled = True
                            Else
                                TextBox_Electricity_Connection_Fee_Paid.Enabled = False
                                TextBox_Electricity_Connection_Fee_Unpaid.Enabled = False
                                Label_Electricity_Connection.Enabled = False
                            End If

                        ' Parking prints a billing month on each line, like water, electricity and
                        ' monthly dues. The unpaid heading is written as Parking_Fee, with an
                        ' underscore, while the paid heading uses a space.
                        Case "Parking Fee bill"

                            Log("============================")
                            Log("Unpaid Parking_Fee BILLS:")
                            Dim dt_Parking_Fee_Bills_Unpaid As New DataTable
                            ' Parking fees print a billing month, so For_Month_Year must be a date
                            ' for these rows.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Parking_Fee_Bills_Unpaid, connection)
                            If dt_Parking_Fee_Bills_Unpaid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Parking_Fee_Bills_Unpaid.Rows.Count - 1
                                    ' Each line shows the amount, the TRN, the billing month as
                                    ' yyyy-MM, then the unit, the account number and the owner
                                    ' names, first name before last name.
                                    Log(vbTab & CDec(dt_Parking_Fee_Bills_Unpaid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Parking_Fee_Bills_Unpaid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Parking Fee Bill for " & FirstDayOfMonth(CDate(dt_Parking_Fee_Bills_Unpaid.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_Parking_Fee_Bills_Unpaid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Parking_Fee_Bills_Unpaid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Parking_Fee_Bills_Unpaid.Rows(x).Item("First_Name").ToString & ", " & dt_Parking_Fee_Bills_Unpaid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Parking_Fee_Total_Unpaid As New DataTable
                                LoadDB("select sum(Amount) as total_Parking_Fee_Unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Parking_Fee_Total_Unpaid, connection)
                                If IsDBNull(dt_Parking_Fee_Total_Unpaid.Rows(0).Item("total_Parking_Fee_Unpaid")) Then
                                    dt_Parking_Fee_Total_Unpaid.Rows(0).Item("total_Parking_Fee_Unpaid") = 0
                                End If
                                ' This box feeds total_Parking_Fee_Unpaid in the not-yet-collected
                                ' sum.
                                TextBox_Parking_Fee_Unpaid.Text = CDec(dt_Parking_Fee_Total_Unpaid.Rows(0).Item("total_Parking_Fee_Unpaid")).ToString("n2")
                                Log("Total Unpaid Parking Fee Bill: " & CDec(dt_Parking_Fee_Total_Unpaid.Rows(0).Item("total_Parking_Fee_Unpaid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Parking_Fee_Total_Unpaid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Parking_Fee_Bills_Unpaid.Dispose()

                            Log("============================")
                            Log("Paid Parking Fee BILLS:")
                            Dim dt_Parking_Fee_Bills_Paid As New DataTable
                            ' Paid parking fees are picked by payment date.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Parking_Fee_Bills_Paid, connection)
                            If dt_Parking_Fee_Bills_Paid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Parking_Fee_Bills_Paid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Parking_Fee_Bills_Paid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Parking_Fee_Bills_Paid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Parking Fee Bill for " & FirstDayOfMonth(CDate(dt_Parking_Fee_Bills_Paid.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_Parking_Fee_Bills_Paid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Parking_Fee_Bills_Paid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Parking_Fee_Bills_Paid.Rows(x).Item("First_Name").ToString & ", " & dt_Parking_Fee_Bills_Paid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Parking_Fee_Total_Paid As New DataTable
                                LoadDB("select sum(Amount) as total_Parking_Fee_Paid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Parking_Fee_Total_Paid, connection)
                                If IsDBNull(dt_Parking_Fee_Total_Paid.Rows(0).Item("total_Parking_Fee_Paid")) Then
                                    dt_Parking_Fee_Total_Paid.Rows(0).Item("total_Parking_Fee_Paid") = 0
                                End If
                                ' This box feeds total_Parking_Fee_Paid in the collected sum.
                                TextBox_Parking_Fee_Paid.Text = CDec(dt_Parking_Fee_Total_Paid.Rows(0).Item("total_Parking_Fee_Paid")).ToString("n2")
                                Log("Total Paid Parking Fee Bill: " & CDec(dt_Parking_Fee_Total_Paid.Rows(0).Item("total_Parking_Fee_Paid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Parking_Fee_Total_Paid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Parking_Fee_Bills_Paid.Dispose()

                            ' Parking uses the Parking_Bill flag.
                            If dt_mainTable.Rows(0).Item("Parking_Bill").ToString = "Yes" Then
                                TextBox_Parking_Fee_Paid.Enabled = True
                                TextBox_Parking_Fee_Unpaid.Enabled = True
                                Label_Parking.Enabled = True
                            Else
                                TextBox_Parking_Fee_Paid.Enabled = False
                                TextBox_Parking_Fee_Unpaid.Enabled = False
                                Label_Parking.Enabled = False
                            End If

                        ' Membership fees, like the connection fees, the new tenant fees and
                        ' Others, print no billing month on their lines.
                        Case "Membership Fee bill"

                            Log("============================")
                            Log("Unpaid Membership Fee BILLS:")
                            Dim dt_Membership_Fee_Bills_Unpaid As New DataTable
                            ' Membership fees print no billing month, so For_Month_Year is not
                            ' read for them.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Membership_Fee_Bills_Unpaid, connection)
                            If dt_Membership_Fee_Bills_Unpaid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Membership_Fee_Bills_Unpaid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Membership_Fee_Bills_Unpaid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Membership_Fee_Bills_Unpaid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Membership Fee Bill of Unit No. " & dt_Membership_Fee_Bills_Unpaid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Membership_Fee_Bills_Unpaid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Membership_Fee_Bills_Unpaid.Rows(x).Item("First_Name").ToString & ", " & dt_Membership_Fee_Bills_Unpaid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Membership_Fee_Total_Unpaid As New DataTable
                                LoadDB("select sum(Amount) as total_Membership_Fee_Unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Membership_Fee_Total_Unpaid, connection)
                                If IsDBNull(dt_Membership_Fee_Total_Unpaid.Rows(0).Item("total_Membership_Fee_Unpaid")) Then
                                    dt_Membership_Fee_Total_Unpaid.Rows(0).Item("total_Membership_Fee_Unpaid") = 0
                                End If
                                ' This box feeds total_Membership_Fee_Unpaid in the
                                ' not-yet-collected sum.
                                TextBox_Membership_Fee_Unpaid.Text = CDec(dt_Membership_Fee_Total_Unpaid.Rows(0).Item("total_Membership_Fee_Unpaid")).ToString("n2")
                                Log("Total Unpaid Membership Fee Bill: " & CDec(dt_Membership_Fee_Total_Unpaid.Rows(0).Item("total_Membership_Fee_Unpaid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Membership_Fee_Total_Unpaid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Membership_Fee_Bills_Unpaid.Dispose()

                            Log("============================")
                            Log("Paid Membership Fee BILLS:")
                            Dim dt_Membership_Fee_Bills_Paid As New DataTable
                            ' Paid membership fees are picked by payment date.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Membership_Fee_Bills_Paid, connection)
                            If dt_Membership_Fee_Bills_Paid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Membership_Fee_Bills_Paid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Membership_Fee_Bills_Paid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Membership_Fee_Bills_Paid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Membership Fee Bill of Unit No. " & dt_Membership_Fee_Bills_Paid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Membership_Fee_Bills_Paid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Membership_Fee_Bills_Paid.Rows(x).Item("First_Name").ToString & ", " & dt_Membership_Fee_Bills_Paid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Membership_Fee_Total_Paid As New DataTable
                                LoadDB("select sum(Amount) as total_Membership_Fee_Paid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Membership_Fee_Total_Paid, connection)
                                If IsDBNull(dt_Membership_Fee_Total_Paid.Rows(0).Item("total_Membership_Fee_Paid")) Then
                                    dt_Membership_Fee_Total_Paid.Rows(0).Item("total_Membership_Fee_Paid") = 0
                                End If
                                ' This box feeds total_Membership_Fee_Paid in the collected sum.
                                TextBox_Membership_Fee_Paid.Text = CDec(dt_Membership_Fee_Total_Paid.Rows(0).Item("total_Membership_Fee_Paid")).ToString("n2")
                                Log("Total Paid Membership Fee Bill: " & CDec(dt_Membership_Fee_Total_Paid.Rows(0).Item("total_Membership_Fee_Paid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Membership_Fee_Total_Paid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Membership_Fee_Bills_Paid.Dispose()

                            ' Membership uses the Membership_Bill flag.
                            If dt_mainTable.Rows(0).Item("Membership_Bill").ToString = "Yes" Then
                                ' Membership_Bill controls only these two boxes and
                                ' Label_Membership.
                                TextBox_Membership_Fee_Paid.Enabled = True
                                TextBox_Membership_Fee_Unpaid.Enabled = True
                                Label_Membership.Enabled = True
                            Else
                                TextBox_Membership_Fee_Paid.Enabled = False
                                TextBox_Membership_Fee_Unpaid.Enabled = False
                                Label_Membership.Enabled = False
                            End If

                        ' New tenant fees use the same unpaid and paid date rules as every other
                        ' bill type.
                        Case "New Tenant Fee bill"

                            Log("============================")
                            Log("Unpaid New Tenant Fee BILLS:")
                            Dim dt_New_Tenant_Fee_Bills_Unpaid As New DataTable
                            ' New tenant fees print no billing month.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_New_Tenant_Fee_Bills_Unpaid, connection)
                            If dt_New_Tenant_Fee_Bills_Unpaid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_New_Tenant_Fee_Bills_Unpaid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_New_Tenant_Fee_Bills_Unpaid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_New_Tenant_Fee_Bills_Unpaid.Rows(x).Item("Transaction_Reference_Number").ToString & " (New Tenant Fee Bill of Unit No. " & dt_New_Tenant_Fee_Bills_Unpaid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_New_Tenant_Fee_Bills_Unpaid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_New_Tenant_Fee_Bills_Unpaid.Rows(x).Item("First_Name").ToString & ", " & dt_New_Tenant_Fee_Bills_Unpaid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_New_Tenant_Fee_Total_Unpaid As New DataTable
                                LoadDB("select sum(Amount) as total_New_Tenant_Fee_Unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_New_Tenant_Fee_Total_Unpaid, connection)
                                If IsDBNull(dt_New_Tenant_Fee_Total_Unpaid.Rows(0).Item("total_New_Tenant_Fee_Unpaid")) Then
                                    dt_New_Tenant_Fee_Total_Unpaid.Rows(0).Item("total_New_Tenant_Fee_Unpaid") = 0
                                End If
                                ' This box feeds total_New_Tenant_Fee_Unpaid in the
                                ' not-yet-collected sum.
                                TextBox_New_Tenant_Fee_Unpaid.Text = CDec(dt_New_Tenant_Fee_Total_Unpaid.Rows(0).Item("total_New_Tenant_Fee_Unpaid")).ToString("n2")
                                Log("Total Unpaid New Tenant Fee Bill: " & CDec(dt_New_Tenant_Fee_Total_Unpaid.Rows(0).Item("total_New_Tenant_Fee_Unpaid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_New_Tenant_Fee_Total_Unpaid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_New_Tenant_Fee_Bills_Unpaid.Dispose()

                            Log("============================")
                            Log("Paid New Tenant Fee BILLS:")
                            Dim dt_New_Tenant_Fee_Bills_Paid As New DataTable
                            ' Paid new tenant fees are picked by payment date.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_New_Tenant_Fee_Bills_Paid, connection)
                            If dt_New_Tenant_Fee_Bills_Paid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_New_Tenant_Fee_Bills_Paid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_New_Tenant_Fee_Bills_Paid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_New_Tenant_Fee_Bills_Paid.Rows(x).Item("Transaction_Reference_Number").ToString & " (New Tenant Fee Bill of Unit No. " & dt_New_Tenant_Fee_Bills_Paid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_New_Tenant_Fee_Bills_Paid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_New_Tenant_Fee_Bills_Paid.Rows(x).Item("First_Name").ToString & ", " & dt_New_Tenant_Fee_Bills_Paid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_New_Tenant_Fee_Total_Paid As New DataTable
                                LoadDB("select sum(Amount) as total_New_Tenant_Fee_Paid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_New_Tenant_Fee_Total_Paid, connection)
                                If IsDBNull(dt_New_Tenant_Fee_Total_Paid.Rows(0).Item("total_New_Tenant_Fee_Paid")) Then
                                    dt_New_Tenant_Fee_Total_Paid.Rows(0).Item("total_New_Tenant_Fee_Paid") = 0
                                End If
                                ' This box feeds total_New_Tenant_Fee_Paid in the collected sum.
                                TextBox_New_Tenant_Fee_Paid.Text = CDec(dt_New_Tenant_Fee_Total_Paid.Rows(0).Item("total_New_Tenant_Fee_Paid")).ToString("n2")
                                Log("Total Paid New Tenant Fee Bill: " & CDec(dt_New_Tenant_Fee_Total_Paid.Rows(0).Item("total_New_Tenant_Fee_Paid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_New_Tenant_Fee_Total_Paid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_New_Tenant_Fee_Bills_Paid.Dispose()

                            ' New tenant fees use the New_Tenant_Bill flag.
                            If dt_mainTable.Rows(0).Item("New_Tenant_Bill").ToString = "Yes" Then
                                TextBox_New_Tenant_Fee_Paid.Enabled = True
                                TextBox_New_Tenant_Fee_Unpaid.Enabled = True
                                Label_New_Tenant.Enabled = True
                            Else
                                TextBox_New_Tenant_Fee_Paid.Enabled = False
                                TextBox_New_Tenant_Fee_Unpaid.Enabled = False
                                Label_New_Tenant.Enabled = False
                            End If

                        ' Others is the last bill type. The nine Cases from Water bill through
                        ' this one are the only ones whose boxes are read into the paid and unpaid
                        ' sums.
                        Case "Others bill"

                            Log("============================")
                            Log("Unpaid Others BILLS:")
                            Dim dt_Others_Fee_Bills_Unpaid As New DataTable
                            ' The Others type prints no billing month.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Others_Fee_Bills_Unpaid, connection)
                            If dt_Others_Fee_Bills_Unpaid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Others_Fee_Bills_Unpaid.Rows.Count - 1
                                    ' The line reads Others Bill of Unit No., followed by the
                                    ' account and owner details, with no billing month.
                                    Log(vbTab & CDec(dt_Others_Fee_Bills_Unpaid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Others_Fee_Bills_Unpaid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Others Bill of Unit No. " & dt_Others_Fee_Bills_Unpaid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Others_Fee_Bills_Unpaid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Others_Fee_Bills_Unpaid.Rows(x).Item("First_Name").ToString & ", " & dt_Others_Fee_Bills_Unpaid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Total_Others_Unpaid As New DataTable
                                LoadDB("select sum(Amount) as total_Others_Unpaid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unpaid' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Total_Others_Unpaid, connection)
                                If IsDBNull(dt_Total_Others_Unpaid.Rows(0).Item("total_Others_Unpaid")) Then
                                    dt_Total_Others_Unpaid.Rows(0).Item("total_Others_Unpaid") = 0
                                End If
                                ' This box feeds total_Others_Unpaid in the not-yet-collected sum.
                                TextBox_Others_Unpaid.Text = CDec(dt_Total_Others_Unpaid.Rows(0).Item("total_Others_Unpaid")).ToString("n2")
                                Log("Total Unpaid Others Bill: " & CDec(dt_Total_Others_Unpaid.Rows(0).Item("total_Others_Unpaid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Total_Others_Unpaid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Others_Fee_Bills_Unpaid.Dispose()

                            Log("============================")
                            Log("Paid Others BILLS:")
                            Dim dt_Others_Fee_Bills_Paid As New DataTable
                            ' Paid Others bills are picked by payment date.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Others_Fee_Bills_Paid, connection)
                            If dt_Others_Fee_Bills_Paid.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Others_Fee_Bills_Paid.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Others_Fee_Bills_Paid.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Others_Fee_Bills_Paid.Rows(x).Item("Transaction_Reference_Number").ToString & " (Others Bill of Unit No. " & dt_Others_Fee_Bills_Paid.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Others_Fee_Bills_Paid.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Others_Fee_Bills_Paid.Rows(x).Item("First_Name").ToString & ", " & dt_Others_Fee_Bills_Paid.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_Total_Others_Paid As New DataTable
                                LoadDB("select sum(Amount) as total_Others_Paid from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Paid' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Paid between '" & from_date & "' and '" & to_date & "'", dt_Total_Others_Paid, connection)
                                If IsDBNull(dt_Total_Others_Paid.Rows(0).Item("total_Others_Paid")) Then
                                    dt_Total_Others_Paid.Rows(0).Item("total_Others_Paid") = 0
                                End If
                                ' This box feeds total_Others_Paid in the collected sum.
                                TextBox_Others_Paid.Text = CDec(dt_Total_Others_Paid.Rows(0).Item("total_Others_Paid")).ToString("n2")
                                Log("Total Paid Others Bill: " & CDec(dt_Total_Others_Paid.Rows(0).Item("total_Others_Paid")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Total_Others_Paid.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Others_Fee_Bills_Paid.Dispose()

                            ' The flag is named Other_Bill, not Others_Bill.
                            If dt_mainTable.Rows(0).Item("Other_Bill").ToString = "Yes" Then
                                TextBox_Others_Paid.Enabled = True
                                TextBox_Others_Unpaid.Enabled = True
                                Label_Others.Enabled = True
                            Else
                                TextBox_Others_Paid.Enabled = False
                                TextBox_Others_Unpaid.Enabled = False
                                Label_Others.Enabled = False
                            End If


                        ' The Cases from here on set no Enabled flags, so this method never greys
                        ' out their boxes.
                        Case "Expenses"

                            Log("============================")
                            Log("Expenses:")
                            Dim dt_Expenses As New DataTable
                            ' Expenses have no Bill_Status filter. Every Expenses row whose
                            ' Transaction_Date falls in the period is listed and summed.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Expenses, connection)
                            ' A NULL Amount in any expense row throws in CDec and stops the
                            ' report, whichever Particulars branch the row takes.
                            If dt_Expenses.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Expenses.Rows.Count - 1
                                    ' Particulars is compared as text. A NULL value becomes an
                                    ' empty string and falls to Case Else.
                                    Select Case dt_Expenses.Rows(x).Item("Particulars").ToString

                                        ' Only these recurring payments print a billing month, so
                                        ' only they need a date in For_Month_Year. Any other
                                        ' Particulars value falls to Case Else and shows Remarks
                                        ' alone. A new recurring payment name must be added here
                                        ' exactly as stored.
                                        Case "Monthly Bill Payment (AlbeLia®)", "Monthly Bill Payment (Electricity)", "Monthly Bill Payment (Water)", "Monthly Bill Payment (Security)", "Monthly Bill Payment (Communication)", "Monthly Bill Payment (Internet)", "Monthly Bill Payment (CableTV)"

                                            ' These lines read Expenses : Particulars for yyyy-MM
                                            ' Remarks, so the billing month sits between the
                                            ' payment name and the remarks.
                                            Log(vbTab & CDec(dt_Expenses.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Expenses.Rows(x).Item("Transaction_Reference_Number").ToString & " (Expenses : " & dt_Expenses.Rows(x).Item("Particulars").ToString & " for " & FirstDayOfMonth(CDate(dt_Expenses.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " " & dt_Expenses.Rows(x).Item("Remarks").ToString & ")")
                                        Case Else
                                            ' Other expenses print only their remarks, so
                                            ' Particulars does not appear on these lines.
                                            Log(vbTab & CDec(dt_Expenses.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Expenses.Rows(x).Item("Transaction_Reference_Number").ToString & " (Expenses : " & dt_Expenses.Rows(x).Item("Remarks").ToString & ")")
                                    End Select
                                Next
                                Dim dt_Total_Expenses As New DataTable
                                ' This sum uses the listing's filter, with no Bill_Status
                                ' condition.
                                LoadDB("select sum(Amount) as total_Expenses from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Total_Expenses, connection)
                                If IsDBNull(dt_Total_Expenses.Rows(0).Item("total_Expenses")) Then
                                    dt_Total_Expenses.Rows(0).Item("total_Expenses") = 0
                                End If
                                TextBox_Total_Expenses.Text = CDec(dt_Total_Expenses.Rows(0).Item("total_Expenses")).ToString("n2")
                                Log("Total Expenses: " & CDec(dt_Total_Expenses.Rows(0).Item("total_Expenses")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Total_Expenses.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Expenses.Dispose()

                        ' Other income has no paid or unpaid split. The section lists every row of
                        ' this type whose Transaction_Date falls in the period.
                        Case "Other income"

                            Log("============================")
                            Log("Other income:")
                            Dim dt_Other_income As New DataTable
                            ' Other income has no Bill_Status filter and is dated by
                            ' Transaction_Date.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Other_income, connection)
                            If dt_Other_income.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Other_income.Rows.Count - 1
                                    ' Other income lines show Particulars rather than Remarks,
                                    ' unlike Expenses.
                                    Log(vbTab & CDec(dt_Other_income.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Other_income.Rows(x).Item("Transaction_Reference_Number").ToString & " (Other_income : " & dt_Other_income.Rows(x).Item("Particulars").ToString & ")")
                                Next
                                Dim dt_Total_Other_income As New DataTable
                                ' This sum uses the same filter as the listing, so the section
                                ' total and the summary's other income total are built from the
                                ' same rows.
                                LoadDB("select sum(Amount) as total_Other_income from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Total_Other_income, connection)
                                If IsDBNull(dt_Total_Other_income.Rows(0).Item("total_Other_income")) Then
                                    dt_Total_Other_income.Rows(0).Item("total_Other_income") = 0
                                End If
                                TextBox_Total_Other_Income.Text = CDec(dt_Total_Other_income.Rows(0).Item("total_Other_income")).ToString("n2")
                                Log("Total Other income: " & CDec(dt_Total_Other_income.Rows(0).Item("total_Other_income")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_Total_Other_income.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Other_income.Dispose()

                        ' Officer Monthly Incentive is split by the Bill_Status values 'Unused'
                        ' and 'Used' instead of Unpaid and Paid.
                        Case "Officer Monthly Incentive"

                            Log("============================")
                            Log("Unused Officer Monthly Incentive:")
                            Dim dt_OMI_unused As New DataTable
                            ' Unused incentives are picked by Transaction_Date. The used
                            ' incentives below are picked by Transaction_Date_Used, so an
                            ' incentive issued in one period and used in a later one shows as used
                            ' in the later period.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unused' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_OMI_unused, connection)
                            If dt_OMI_unused.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_OMI_unused.Rows.Count - 1
                                    ' Incentive lines print a billing month, so For_Month_Year
                                    ' must hold a date for every listed incentive, used or unused.
                                    Log(vbTab & CDec(dt_OMI_unused.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_OMI_unused.Rows(x).Item("Transaction_Reference_Number").ToString & " (Officer Monthly Incentive  for " & FirstDayOfMonth(CDate(dt_OMI_unused.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_OMI_unused.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_OMI_unused.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_OMI_unused.Rows(x).Item("First_Name").ToString & ", " & dt_OMI_unused.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_total_OMI_unused As New DataTable
                                ' The unused sum keeps the listing's Transaction_Date filter.
                                LoadDB("select sum(Amount) as total_Officer_Monthly_Incentive_Unused from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unused' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_total_OMI_unused, connection)
                                If IsDBNull(dt_total_OMI_unused.Rows(0).Item("total_Officer_Monthly_Incentive_Unused")) Then
                                    dt_total_OMI_unused.Rows(0).Item("total_Officer_Monthly_Incentive_Unused") = 0
                                End If
                                TextBox_OMI_Unused.Text = CDec(dt_total_OMI_unused.Rows(0).Item("total_Officer_Monthly_Incentive_Unused")).ToString("n2")
                                Log("Total Unused Officer Monthly Incentive: " & CDec(dt_total_OMI_unused.Rows(0).Item("total_Officer_Monthly_Incentive_Unused")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_total_OMI_unused.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_OMI_unused.Dispose()

                            Log("============================")
                            Log("Used Officer Monthly Incentive:")
                            Dim dt_OMI_used As New DataTable
                            ' Only 'Used' incentives enter the balance, counted in the period they
                            ' were used.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Used between '" & from_date & "' and '" & to_date & "'", dt_OMI_used, connection)
                            If dt_OMI_used.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_OMI_used.Rows.Count - 1
                                    Log(vbTab & CDec(dt_OMI_used.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_OMI_used.Rows(x).Item("Transaction_Reference_Number").ToString & " (Officer Monthly Incentive for " & FirstDayOfMonth(CDate(dt_OMI_used.Rows(x).Item("For_Month_Year"))).ToString("yyyy-MM") & " of Unit No. " & dt_OMI_used.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_OMI_used.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_OMI_used.Rows(x).Item("First_Name").ToString & ", " & dt_OMI_used.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_total_OMI_used As New DataTable
                                ' The used sum keeps the Transaction_Date_Used filter. That is the
                                ' same filter as the summary query whose value is subtracted in
                                ' the balance.
                                LoadDB("select sum(Amount) as total_Officer_Monthly_Incentive_Used from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Used between '" & from_date & "' and '" & to_date & "'", dt_total_OMI_used, connection)
                                If IsDBNull(dt_total_OMI_used.Rows(0).Item("total_Officer_Monthly_Incentive_Used")) Then
                                    dt_total_OMI_used.Rows(0).Item("total_Officer_Monthly_Incentive_Used") = 0
                                End If
                                TextBox_OMI_Used.Text = CDec(dt_total_OMI_used.Rows(0).Item("total_Officer_Monthly_Incentive_Used")).ToString("n2")
                                Log("Total Used Officer Monthly Incentive: " & CDec(dt_total_OMI_used.Rows(0).Item("total_Officer_Monthly_Incentive_Used")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_total_OMI_used.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_OMI_used.Dispose()

                        ' Discount lines carry no billing month. Each line names the unit and the
                        ' account the discount was given to.
                        Case "Discount"
                            Log("============================")
                            Log("Discount Given:")
                            Dim dt_Discount_Given As New DataTable
                            ' Only discounts marked 'Used' are listed, and they are picked by the
                            ' date they were applied.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Used between '" & from_date & "' and '" & to_date & "'", dt_Discount_Given, connection)
                            If dt_Discount_Given.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Discount_Given.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Discount_Given.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Discount_Given.Rows(x).Item("Transaction_Reference_Number").ToString & " (Discount given to Unit No. " & dt_Discount_Given.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Discount_Given.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Discount_Given.Rows(x).Item("First_Name").ToString & ", " & dt_Discount_Given.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_total_discounts_given As New DataTable
                                ' This sum uses the same 'Used' status and Transaction_Date_Used
                                ' filter as the summary's discount query.
                                LoadDB("select sum(Amount) as total_Discount_Used from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Used between '" & from_date & "' and '" & to_date & "'", dt_total_discounts_given, connection)
                                If IsDBNull(dt_total_discounts_given.Rows(0).Item("total_Discount_Used")) Then
                                    dt_total_discounts_given.Rows(0).Item("total_Discount_Used") = 0
                                End If
                                TextBox_Total_Discount_Given.Text = CDec(dt_total_discounts_given.Rows(0).Item("total_Discount_Used")).ToString("n2")
                                Log("Total Discount Given: " & CDec(dt_total_discounts_given.Rows(0).Item("total_Discount_Used")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_total_discounts_given.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Discount_Given.Dispose()

                        ' Advance payments, like incentives, are split into an 'Unused' half and a
                        ' 'Used' half.
                        Case "Advance Payment"

                            Log("============================")
                            Log("Unused Advance Payment:")
                            Dim dt_Advance_Payment_Unused As New DataTable
                            ' Unused advance payments are picked by the date received. Used ones
                            ' below are picked by Transaction_Date_Used, and only the used amount
                            ' is subtracted in the balance.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unused' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Advance_Payment_Unused, connection)
                            If dt_Advance_Payment_Unused.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Advance_Payment_Unused.Rows.Count - 1
                                    ' Advance payment lines print no billing month, so
                                    ' For_Month_Year is not read for them.
                                    Log(vbTab & CDec(dt_Advance_Payment_Unused.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Advance_Payment_Unused.Rows(x).Item("Transaction_Reference_Number").ToString & " (Advance Payment of Unit No. " & dt_Advance_Payment_Unused.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Advance_Payment_Unused.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Advance_Payment_Unused.Rows(x).Item("First_Name").ToString & ", " & dt_Advance_Payment_Unused.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_total_advance_Payment_Unused As New DataTable
                                LoadDB("select sum(Amount) as total_Advance_Payment_Unused from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Unused' and Transaction_Type='" & transaction_type & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_total_advance_Payment_Unused, connection)
                                If IsDBNull(dt_total_advance_Payment_Unused.Rows(0).Item("total_Advance_Payment_Unused")) Then
                                    dt_total_advance_Payment_Unused.Rows(0).Item("total_Advance_Payment_Unused") = 0
                                End If
                                TextBox_Advance_Payment_Unused.Text = CDec(dt_total_advance_Payment_Unused.Rows(0).Item("total_Advance_Payment_Unused")).ToString("n2")
                                Log("Total Unused Advance Payment: " & CDec(dt_total_advance_Payment_Unused.Rows(0).Item("total_Advance_Payment_Unused")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_total_advance_Payment_Unused.Reset()
                            Else
                                Log("(none)")
                            End If
                            dt_Advance_Payment_Unused.Reset()

                            Log("============================")
                            Log("Used Advance Payment:")
                            Dim dt_Advance_Payment_Used As New DataTable
                            ' This matches the filter of the summary query for used advance
                            ' payments, so the section total and the summary agree.
                            LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Used between '" & from_date & "' and '" & to_date & "'", dt_Advance_Payment_Used, connection)
                            If dt_Advance_Payment_Used.Rows.Count > 0 Then
                                Dim x As Integer = 0
                                For x = 0 To dt_Advance_Payment_Used.Rows.Count - 1
                                    Log(vbTab & CDec(dt_Advance_Payment_Used.Rows(x).Item("Amount")).ToString("n2").PadLeft(9) & vbTab & vbTab & "TRN:" & dt_Advance_Payment_Used.Rows(x).Item("Transaction_Reference_Number").ToString & " (Advance Payment of Unit No. " & dt_Advance_Payment_Used.Rows(x).Item("Unit_Number").ToString & ", Account No. " & dt_Advance_Payment_Used.Rows(x).Item("Account_Number").ToString & ", Owner:  " & dt_Advance_Payment_Used.Rows(x).Item("First_Name").ToString & ", " & dt_Advance_Payment_Used.Rows(x).Item("Last_Name").ToString & ")")
                                Next
                                Dim dt_total_advance_Payment_Used As New DataTable
                                LoadDB("select sum(Amount) as total_Advance_Payment_Used from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Bill_Status='Used' and Transaction_Type='" & transaction_type & "' and Transaction_Date_Used between '" & from_date & "' and '" & to_date & "'", dt_total_advance_Payment_Used, connection)
                                If IsDBNull(dt_total_advance_Payment_Used.Rows(0).Item("total_Advance_Payment_Used")) Then
                                    dt_total_advance_Payment_Used.Rows(0).Item("total_Advance_Payment_Used") = 0
                                End If
                                TextBox_Advance_Payment_Used.Text = CDec(dt_total_advance_Payment_Used.Rows(0).Item("total_Advance_Payment_Used")).ToString("n2")
                                Log("Total Used Advance Payment: " & CDec(dt_total_advance_Payment_Used.Rows(0).Item("total_Advance_Payment_Used")).ToString("n2"))
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                Log("xxxxxxxxxxxxxxxxxxxxxxxxxxxx")
                                dt_total_advance_Payment_Used.Dispose()
                            Else
                                Log("(none)")
                            End If
                            dt_Advance_Payment_Used.Dispose()

                    End Select
                    ' The next pass overwrites this immediately, so the blank value only matters
                    ' after the last row.
                    transaction_type = String.Empty
                Next

                ' Three blank lines separate the per-type sections from the summary.
                Log(" ")
                Log(" ")
                Log(" ")

                Log("SUMMARY:")
                Log("PERIOD: " & ph)
                Log(" ")

                ' The running totals are Decimal, so amounts with two decimal places add up
                ' exactly, with no binary rounding.
                Dim totalBillsPaymentNotYetCollected As Decimal = 0
                Dim totalBillsPayment_Collected As Decimal = 0
                Dim total_officer_monthly_incentive_used As Decimal = 0
                Dim total_officer_monthly_incentive_unused As Decimal = 0
                Dim total_discount_given As Decimal = 0
                Dim total_expenses As Decimal = 0
                Dim total_advance_payment_unused As Decimal = 0
                Dim total_advance_payment_used As Decimal = 0
                Dim total_other_income As Decimal = 0
                Dim total_balance As Decimal = 0

                ' These nine hold the unpaid bill totals. The If below assigns each one, either
                ' from its box or as zero.
                Dim total_Water_Unpaid As Decimal
                Dim total_Electricity_Unpaid As Decimal
                Dim total_Monthly_Dues_Unpaid As Decimal
                Dim total_Water_Connection_Fee_Unpaid As Decimal
                Dim total_Electricity_Connection_Fee_Unpaid As Decimal
                Dim total_Parking_Fee_Unpaid As Decimal
                Dim total_Membership_Fee_Unpaid As Decimal
                Dim total_New_Tenant_Fee_Unpaid As Decimal
                Dim total_Others_Unpaid As Decimal

                ' The per-type bill totals are not queried again here. They are read back from the
                ' boxes the loop filled. So this block must run after the loop, and a type missing
                ' from DataGridView_Report adds nothing. A box left empty counts as zero. CDec
                ' parses the "n2" text under the same culture that formatted it, so "1,234.50"
                ' reads back as 1234.50.
                If TextBox_Water_Unpaid.Text = String.Empty Then
                    total_Water_Unpaid = 0
                Else
                    ' CDec parses the box text, so 1,500.00 becomes 1500.00. The box was either
                    ' written during this run or blanked by Clear_all at the start.
                    total_Water_Unpaid = CDec(TextBox_Water_Unpaid.Text)
                End If

                ' Each box is tested against String.Empty only, so it must hold either nothing or
                ' text that CDec can parse. The loop above only ever writes n2 text into it.
                If TextBox_Electricity_Unpaid.Text = String.Empty Then
                    total_Electricity_Unpaid = 0
                Else
                    total_Electricity_Unpaid = CDec(TextBox_Electricity_Unpaid.Text)
                End If

                If TextBox_Monthly_Dues_Unpaid.Text = String.Empty Then
                    total_Monthly_Dues_Unpaid = 0
                Else
                    total_Monthly_Dues_Unpaid = CDec(TextBox_Monthly_Dues_Unpaid.Text)
                End If

                If TextBox_Water_Connection_Fee_Unpaid.Text = String.Empty Then
                    total_Water_Connection_Fee_Unpaid = 0
                Else
                    total_Water_Connection_Fee_Unpaid = CDec(TextBox_Water_Connection_Fee_Unpaid.Text)
                End If

                If TextBox_Electricity_Connection_Fee_Unpaid.Text = String.Empty Then
                    total_Electricity_Connection_Fee_Unpaid = 0
                Else
                    total_Electricity_Connection_Fee_Unpaid = CDec(TextBox_Electricity_Connection_Fee_Unpaid.Text)
                End If

                If TextBox_Parking_Fee_Unpaid.Text = String.Empty Then
                    total_Parking_Fee_Unpaid = 0
                Else
                    total_Parking_Fee_Unpaid = CDec(TextBox_Parking_Fee_Unpaid.Text)
                End If

                If TextBox_Membership_Fee_Unpaid.Text = String.Empty Then
                    total_Membership_Fee_Unpaid = 0
                Else
                    total_Membership_Fee_Unpaid = CDec(TextBox_Membership_Fee_Unpaid.Text)
                End If

                If TextBox_New_Tenant_Fee_Unpaid.Text = String.Empty Then
                    total_New_Tenant_Fee_Unpaid = 0
                Else
                    total_New_Tenant_Fee_Unpaid = CDec(TextBox_New_Tenant_Fee_Unpaid.Text)
                End If

                If TextBox_Others_Unpaid.Text = String.Empty Then
                    total_Others_Unpaid = 0
                Else
                    total_Others_Unpaid = CDec(TextBox_Others_Unpaid.Text)
                End If

                ' This is the sum of the nine unpaid per-type totals. If two types are 1,500.00
                ' and 250.00 and the rest are empty, the result is 1,750.00.
                totalBillsPaymentNotYetCollected = total_Water_Unpaid + total_Electricity_Unpaid + total_Monthly_Dues_Unpaid + total_Water_Connection_Fee_Unpaid + total_Electricity_Connection_Fee_Unpaid + total_Parking_Fee_Unpaid + total_Membership_Fee_Unpaid + total_New_Tenant_Fee_Unpaid + total_Others_Unpaid

                ' Both summary boxes show the same unpaid total, one in each group box shown at
                ' the end.
                TextBox_Total_Unpaid.Text = totalBillsPaymentNotYetCollected.ToString("n2")
                TextBox_Total_Not_Yet_Collected.Text = totalBillsPaymentNotYetCollected.ToString("n2")
                ' The tabs only line the amounts up in the log. Their number differs with the
                ' length of each label.
                Log("Total Bills Payment Not Yet Collected: " & vbTab & vbTab & vbTab & totalBillsPaymentNotYetCollected.ToString("n2"))

                ' The nine paid totals mirror the unpaid ones and are read from the paid boxes
                ' that the loop filled.
                Dim total_Water_Paid As Decimal
                Dim total_Electricity_Paid As Decimal
                Dim total_Monthly_Dues_Paid As Decimal
                Dim total_Water_Connection_Fee_Paid As Decimal
                Dim total_Electricity_Connection_Fee_Paid As Decimal
                Dim total_Parking_Fee_Paid As Decimal
                Dim total_Membership_Fee_Paid As Decimal
                Dim total_New_Tenant_Fee_Paid As Decimal
                Dim total_Others_Paid As Decimal

                If TextBox_Water_Paid.Text = String.Empty Then
                    total_Water_Paid = 0
                Else
                    total_Water_Paid = CDec(TextBox_Water_Paid.Text)
                End If

                If TextBox_Electricity_Paid.Text = String.Empty Then
                    total_Electricity_Paid = 0
                Else
                    total_Electricity_Paid = CDec(TextBox_Electricity_Paid.Text)
                End If

                If TextBox_Monthly_Dues_Paid.Text = String.Empty Then
                    total_Monthly_Dues_Paid = 0
                Else
                    total_Monthly_Dues_Paid = CDec(TextBox_Monthly_Dues_Paid.Text)
                End If

                If TextBox_Water_Connection_Fee_Paid.Text = String.Empty Then
                    total_Water_Connection_Fee_Paid = 0
                Else
                    total_Water_Connection_Fee_Paid = CDec(TextBox_Water_Connection_Fee_Paid.Text)
                End If

                If TextBox_Electricity_Connection_Fee_Paid.Text = String.Empty Then
                    total_Electricity_Connection_Fee_Paid = 0
                Else
                    total_Electricity_Connection_Fee_Paid = CDec(TextBox_Electricity_Connection_Fee_Paid.Text)
                End If

                If TextBox_Parking_Fee_Paid.Text = String.Empty Then
                    total_Parking_Fee_Paid = 0
                Else
                    total_Parking_Fee_Paid = CDec(TextBox_Parking_Fee_Paid.Text)
                End If

                If TextBox_Membership_Fee_Paid.Text = String.Empty Then
                    total_Membership_Fee_Paid = 0
                Else
                    total_Membership_Fee_Paid = CDec(TextBox_Membership_Fee_Paid.Text)
                End If

                If TextBox_New_Tenant_Fee_Paid.Text = String.Empty Then
                    total_New_Tenant_Fee_Paid = 0
                Else
                    total_New_Tenant_Fee_Paid = CDec(TextBox_New_Tenant_Fee_Paid.Text)
                End If

                If TextBox_Others_Paid.Text = String.Empty Then
                    total_Others_Paid = 0
                Else
                    total_Others_Paid = CDec(TextBox_Others_Paid.Text)
                End If

                ' The nine paid totals are added up. For example, water paid 2,000.00 plus monthly
                ' dues paid 3,500.00, with the rest empty, gives 5,500.00. This value is the main
                ' positive term of the balance.
                totalBillsPayment_Collected = total_Water_Paid + total_Electricity_Paid + total_Monthly_Dues_Paid + total_Water_Connection_Fee_Paid + total_Electricity_Connection_Fee_Paid + total_Parking_Fee_Paid + total_Membership_Fee_Paid + total_New_Tenant_Fee_Paid + total_Others_Paid

                ' Collected totals likewise go to two boxes with the same value.
                TextBox_Total_Paid.Text = totalBillsPayment_Collected.ToString("n2")
                TextBox_Total_Collected.Text = totalBillsPayment_Collected.ToString("n2")
                Log("Total Bills Payment Collected: " & vbTab & vbTab & vbTab & vbTab & totalBillsPayment_Collected.ToString("n2"))

                ' From here on, each total is queried again regardless of which types the grid
                ' lists. Each result overwrites the box its section may have filled, and only
                ' these values feed the balance. When the sum is NULL (no matching rows), zero is
                ' shown and used instead.
                Dim dt_Expenses_total As New DataTable
                ' The type name is written literally here. Renaming the Expenses type therefore
                ' means changing both its Case text and this query.
                LoadDB("select sum(Amount) as total_expenses from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Expenses' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_Expenses_total, connection)
                If IsDBNull(dt_Expenses_total.Rows(0).Item("total_expenses")) Then
                    ' Both branches write the box and the log line the same way. Only the source
                    ' of total_expenses differs.
                    total_expenses = 0
                    TextBox_Total_Expenses.Text = total_expenses.ToString("n2")
                    Log("Total Expenses: " & vbTab & vbTab & vbTab & vbTab & vbTab & total_expenses.ToString("n2"))
                Else
                    ' CDec converts the database sum directly, without going through formatted
                    ' text as the bill totals do.
                    total_expenses = CDec(dt_Expenses_total.Rows(0).Item("total_expenses"))
                    TextBox_Total_Expenses.Text = total_expenses.ToString("n2")
                    Log("Total Expenses: " & vbTab & vbTab & vbTab & vbTab & vbTab & total_expenses.ToString("n2"))
                End If
                dt_Expenses_total.Dispose()

                Dim dt_OMI_used_total As New DataTable
                ' Same filter as the used-incentive section: Bill_Status 'Used', dated by
                ' Transaction_Date_Used. This is the value subtracted in the balance.
                LoadDB("select sum(Amount) as officer_monthly_incentive_used from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Bill_Status='Used'  and Transaction_Date_Used between '" & from_date & "' and '" & to_date & "'", dt_OMI_used_total, connection)
                ' A NULL sum here means no used incentive fell in the range. Zero is then both
                ' shown and subtracted.
                If IsDBNull(dt_OMI_used_total.Rows(0).Item("officer_monthly_incentive_used")) Then
                    total_officer_monthly_incentive_used = 0
                    TextBox_OMI_Used.Text = total_officer_monthly_incentive_used.ToString("n2")
                    Log("Total Officer's Monthly Incentive Used: " & vbTab & vbTab & vbTab & total_officer_monthly_incentive_used.ToString("n2"))
                Else
                    total_officer_monthly_incentive_used = CDec(dt_OMI_used_total.Rows(0).Item("officer_monthly_incentive_used"))
                    TextBox_OMI_Used.Text = total_officer_monthly_incentive_used.ToString("n2")
                    Log("Total Officer's Monthly Incentive Used: " & vbTab & vbTab & vbTab & total_officer_monthly_incentive_used.ToString("n2"))
                End If
                dt_OMI_used_total.Dispose()

                Dim dt_OMI_unused_total As New DataTable
                ' Unused incentives are logged for information only and are not part of the
                ' balance.
                LoadDB("select sum(Amount) as officer_monthly_incentive_unused from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Bill_Status='Unused'  and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_OMI_unused_total, connection)
                ' A NULL unused-incentive sum is shown as zero. The figure is displayed but does
                ' not affect the balance.
                If IsDBNull(dt_OMI_unused_total.Rows(0).Item("officer_monthly_incentive_unused")) Then
                    total_officer_monthly_incentive_unused = 0
                    TextBox_OMI_Unused.Text = total_officer_monthly_incentive_unused.ToString("n2")
                    Log("Total Officer's Monthly Incentive Unused: " & vbTab & vbTab & total_officer_monthly_incentive_unused.ToString("n2"))
                Else
                    total_officer_monthly_incentive_unused = CDec(dt_OMI_unused_total.Rows(0).Item("officer_monthly_incentive_unused"))
                    TextBox_OMI_Unused.Text = total_officer_monthly_incentive_unused.ToString("n2")
                    Log("Total Officer's Monthly Incentive Unused: " & vbTab & vbTab & total_officer_monthly_incentive_unused.ToString("n2"))
                End If
                dt_OMI_unused_total.Dispose()

                Dim dt_advance_payment_used_total As New DataTable
                ' This is the advance-payment amount subtracted from the balance. Dating by
                ' Transaction_Date_Used matches the section query above.
                LoadDB("select sum(Amount) as total_used_advance_payment from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Advance Payment' and Bill_Status='Used' and Transaction_Date_Used between '" & from_date & "' and '" & to_date & "'", dt_advance_payment_used_total, connection)
                ' Zero when no advance payment was used in the range, so nothing is subtracted for
                ' advance payments.
                If IsDBNull(dt_advance_payment_used_total.Rows(0).Item("total_used_advance_payment")) Then
                    total_advance_payment_used = 0
                    TextBox_Advance_Payment_Used.Text = total_advance_payment_used.ToString("n2")
                    Log("Total Advance Payment Used: " & vbTab & vbTab & vbTab & total_advance_payment_used.ToString("n2"))
                Else
                    total_advance_payment_used = CDec(dt_advance_payment_used_total.Rows(0).Item("total_used_advance_payment"))
                    TextBox_Advance_Payment_Used.Text = total_advance_payment_used.ToString("n2")
                    Log("Total Advance Payment Used: " & vbTab & vbTab & vbTab & total_advance_payment_used.ToString("n2"))
                End If
                dt_advance_payment_used_total.Dispose()

                Dim dt_advance_payment_unused_total As New DataTable
                ' Unused advance payments are reported but never enter the balance.
                LoadDB("select sum(Amount) as total_unused_advance_payment from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Advance Payment' and Bill_Status='Unused' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_advance_payment_unused_total, connection)
                ' Zero when nothing matched. The value is displayed in the box and the log but
                ' never subtracted.
                If IsDBNull(dt_advance_payment_unused_total.Rows(0).Item("total_unused_advance_payment")) Then
                    total_advance_payment_unused = 0
                    TextBox_Advance_Payment_Unused.Text = total_advance_payment_unused.ToString("n2")
                    Log("Total Advance Payment Unused: " & vbTab & vbTab & vbTab & total_advance_payment_unused.ToString("n2"))
                Else
                    total_advance_payment_unused = CDec(dt_advance_payment_unused_total.Rows(0).Item("total_unused_advance_payment"))
                    TextBox_Advance_Payment_Unused.Text = total_advance_payment_unused.ToString("n2")
                    Log("Total Advance Payment Unused: " & vbTab & vbTab & vbTab & total_advance_payment_unused.ToString("n2"))
                End If
                dt_advance_payment_unused_total.Dispose()

                Dim dt_total_discount_given As New DataTable
                ' This total replaces whatever the Discount section wrote to
                ' TextBox_Total_Discount_Given, and it is the value subtracted in the balance.
                LoadDB("select sum(Amount) as total_discount_given from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Discount' and Bill_Status='Used' and Transaction_Date_Used between '" & from_date & "' and '" & to_date & "'", dt_total_discount_given, connection)
                ' A NULL discount sum becomes zero, so discounts reduce the balance by nothing.
                If IsDBNull(dt_total_discount_given.Rows(0).Item("total_discount_given")) Then
                    total_discount_given = 0
                    TextBox_Total_Discount_Given.Text = total_discount_given.ToString("n2")
                    Log("Total Discount Given: " & vbTab & vbTab & vbTab & vbTab & total_discount_given.ToString("n2"))
                Else
                    total_discount_given = CDec(dt_total_discount_given.Rows(0).Item("total_discount_given"))
                    TextBox_Total_Discount_Given.Text = total_discount_given.ToString("n2")
                    Log("Total Discount Given: " & vbTab & vbTab & vbTab & vbTab & total_discount_given.ToString("n2"))
                End If
                dt_total_discount_given.Dispose()


                Dim dt_other_income_total As New DataTable
                ' Same filter as the Other income section, so re-querying here only matters when
                ' the grid doesn't list that type.
                LoadDB("select sum(Amount) as total_other_income from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date between '" & from_date & "' and '" & to_date & "'", dt_other_income_total, connection)
                ' No other income in the range gives zero, which adds nothing to the balance.
                If IsDBNull(dt_other_income_total.Rows(0).Item("total_other_income")) Then
                    total_other_income = 0
                    TextBox_Total_Other_Income.Text = total_other_income.ToString("n2")
                    Log("Total Other Income: " & vbTab & vbTab & vbTab & vbTab & total_other_income.ToString("n2"))
                Else
                    total_other_income = CDec(dt_other_income_total.Rows(0).Item("total_other_income"))
                    TextBox_Total_Other_Income.Text = total_other_income.ToString("n2")
                    Log("Total Other Income: " & vbTab & vbTab & vbTab & vbTab & total_other_income.ToString("n2"))
                End If
                dt_other_income_total.Dispose()

                ' Only money actually received or spent moves the balance. Unpaid bills, unused
                ' advance payments and unused officer incentives are reported but left out.
                ' Example: collected 10,000.00 + other income 500.00 − advance used 1,000.00 −
                ' incentive used 300.00 − discount 200.00 − expenses 4,000.00 = 5,000.00. The
                ' result can go negative.
                total_balance = (totalBillsPayment_Collected + total_other_income) - total_advance_payment_used - total_officer_monthly_incentive_used - total_discount_given - total_expenses
                ' The box gets the same n2 text that is logged as the outstanding balance. A
                ' negative result is shown in the current culture's negative n2 form.
                TextBox_Total_Balance.Text = total_balance.ToString("n2")
                ' A dashed line separates the component totals from the balance line.
                Log("----------------------------")

                Log(" ")
                Log("Total Outstanding Balance: " & vbTab & vbTab & total_balance.ToString("n2"))
                Log(" ")
                Log(" ")
                Log(" ")
                Log(" ")
                ' The formula heading and sentence follow four blank lines at the very end of the
                ' log.
                Log("FORMULA USED:")
                ' This text must be kept in step with the expression that computes total_balance.
                Log("  Total Outstanding Balance = Total Bills Payment Collected + Total Other Income - Total Advance Payment Used - Total Officer's Monthly Incentive Used - Total Discount Given - Total Expenses")

                ' These controls become visible only on a successful run. An error leaves the
                ' Catch path before reaching this point.
                Button_Notepad_Financial.Visible = True
                ' Button_Notepad_Financial is one of the controls the records button hides, so a
                ' successful report brings it back.
                GroupBox_Collection_Status.Visible = True
                GroupBox_Summary.Visible = True
            Catch ex As Exception
                ' The cursor is reset here because Exit Sub skips the reset after End Try.
                Cursor = Cursors.Default
                ' Label_Connecting is hidden here and again in Finally, so it is off before the
                ' message box appears.
                Label_Connecting.Visible = False
                ' The exception message is shown with a hint about the connection whatever the
                ' actual cause, including a missing settings row or a NULL date value.
                MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                connection.Close()
                ' Finally still runs after this Exit Sub, disposing the three tables and closing
                ' the connection again. This method never hides the summary group boxes at the
                ' start, so after a failure they keep their earlier visibility while holding
                ' cleared or partly filled values.
                Exit Sub
            Finally
                ' Finally runs on success, after the Catch and after the manual-date Exit Sub, so
                ' the label and the connection are handled on each of those paths.
                Label_Connecting.Visible = False
                ' Only the three tables declared before Try are disposed here. The section tables
                ' are disposed inside their own Cases.
                dt.Dispose()
                dt_tenant.Dispose()
                dt_mainTable.Dispose()
                ' Closing here leaves the connection closed for the next handler, which opens it
                ' again only when it finds it Closed.
                connection.Close()
            End Try

            ' This is only reached on success. The other exits reset the cursor themselves before
            ' leaving.
            Cursor = Cursors.Default

        Else

            ' This is reached only when no date range option is selected. Nothing has been queried
            ' or cleared at this point.
            Cursor = Cursors.Default
            ' The message uses the same wording as the records button's range check, so both
            ' buttons ask for a range in the same way.
            MsgBox("Please select a DATE RANGE FILTER.", vbExclamation, "AlbeLia®")

        End If

    End Sub

End Class
