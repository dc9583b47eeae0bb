' Imports the MySQL client used by the reports form's record view, which loads one account's
' transactions for a chosen date range into a grid and shows the details of a clicked row. The
' Generate handler turns the selected range option into from_date and to_date strings, runs a
' parameterised query through LoadDB_Parameters, and binds the result to DataGridViewReports. The
' cell-click handler reads key values from the clicked grid row, runs a second query for that one
' transaction, and fills the detail labels. Both handlers open the shared connection only if it is
' closed, and close it in their Finally blocks.
Imports MySql.Data.MySqlClient

Partial Public Class reports
    Inherits System.Windows.Forms.Form

    Public Delegate Sub dLogger(ByVal str As String)

    ''' <summary>
    ''' Fills the caller's table from a query on the shared connection, binding each supplied
    ''' parameter by name, so every placeholder in the query text needs a matching MySqlParameter.
    ''' Fill appends rows to whatever the table already holds and does not clear it first; callers
    ''' pass a new table each time.
    ''' </summary>
    Private Sub LoadDB_Parameters(ByVal query As String, ByVal table As DataTable, ByVal ParamArray parameters() As MySqlParameter)
        Using command As New MySqlCommand(query, connection)
            command.Parameters.AddRange(parameters)
            Using adapter As New MySqlDataAdapter(command)
                ' If the connection is already open, Fill leaves it open. The callers open it
                ' beforehand and close it themselves in their Finally blocks.
                adapter.Fill(table)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Validates that a range option is chosen, resolves it into from_date and to_date, queries the
    ''' matching records, binds them to the grid, and resets the detail and search controls. Any
    ''' failure in the Try shows a message box and leaves the grid as it was.
    ''' </summary>
    Private Sub Button_Generate_Records_Click_1(sender As Object, e As EventArgs) Handles Button_Generate_Records.Click

        Cursor = Cursors.WaitCursor

        ' Or evaluates every check, which is harmless here because the checks have no side
        ' effects. If none is set, the Else branch warns and nothing is queried.
        If RadioButton_Today.Checked = True Or
       RadioButton_Yesterday.Checked = True Or
           RadioButton_This_Week.Checked = True Or
           RadioButton_Last_Week.Checked = True Or
           RadioButton_This_Month.Checked = True Or
           RadioButton_Last_Month.Checked = True Or
           RadioButton_This_Year.Checked = True Or
           RadioButton_Last_Year.Checked = True Or
           RadioButton_FTVB.Checked = True Or
           RadioButton_Manual.Checked = True Then

            ' Hides the log and summary panels so the grid and its search and detail controls are
            ' what remain on screen after a successful run.
            TextBox_Log.Visible = False
            Button_Notepad_Financial.Visible = False
            GroupBox_Collection_Status.Visible = False
            GroupBox_Summary.Visible = False

            Dim dt_search = New DataTable
            Dim dt_first_to_validate_balance = New DataTable

            Try
                ' Opens the connection only when it is closed. The Finally block closes it again
                ' on every path out of the Try.
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If

                'get oldest_transaction_date.
                LoadDB_Parameters("Select min(Transaction_Date) as oldest_transaction_date from " & TableName & " where KB_ID=@KB_ID", dt_first_to_validate_balance, New MySqlParameter("@KB_ID", My.Settings.KB_ID))

                ' These checks run one after another, so if more than one option were checked, the
                ' last matching block would set the dates.
                If RadioButton_Today.Checked = True Then
                    from_date = this_day
                    to_date = this_day
                End If

                If RadioButton_Yesterday.Checked = True Then
                    from_date = yesterday
                    to_date = yesterday
                End If

                If RadioButton_This_Week.Checked = True Then
                    from_date = start_of_this_week
                    to_date = end_of_this_week
                End If

                If RadioButton_Last_Week.Checked = True Then
                    from_date = start_of_last_week
                    to_date = end_of_last_week
                End If

                If RadioButton_This_Month.Checked = True Then
                    from_date = start_of_this_month
                    to_date = end_of_this_month
                End If

                If RadioButton_Last_Month.Checked = True Then
                    from_date = start_of_last_month
                    to_date = end_of_last_month
                End If

                If RadioButton_This_Year.Checked = True Then
                    from_date = start_of_this_year
                    to_date = end_of_this_year
                End If

                If RadioButton_Last_Year.Checked = True Then
                    from_date = start_of_last_year
                    to_date = end_of_last_year
                End If

                If RadioButton_FTVB.Checked = True Then
                    ' The range runs from the earliest Transaction_Date for this KB_ID up to
                    ' today. If that KB_ID has no rows, min() returns NULL, CDate fails, and the
                    ' Catch below shows the error message.
                    from_date = CDate(dt_first_to_validate_balance.Rows(0)!oldest_transaction_date).ToString("yyyy-MM-dd")
                    to_date = Date.Now.ToString("yyyy-MM-dd")
                End If

                If RadioButton_Manual.Checked = True Then

                    ' Compares only the date parts, so a From and To on the same day passes. Exit
                    ' Sub here still runs the Finally block, which disposes both tables and closes
                    ' the connection.
                    If DateTimePicker_To.Value.Date < DateTimePicker_From.Value.Date Then
                        Cursor = Cursors.Default
                        MsgBox("Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER.", MsgBoxStyle.Information, "AlbeLia®")
                        Exit Sub
                    Else
                        ' Both bounds go to the query as yyyy-MM-dd strings. BETWEEN includes both
                        ' ends, so From equal to To returns that single day if Transaction_Date
                        ' holds dates without a time part.
                        from_date = DateTimePicker_From.Value.ToString("yyyy-MM-dd")
                        to_date = DateTimePicker_To.Value.ToString("yyyy-MM-dd")
                    End If
                End If

                ' The table name is joined into the text because identifiers cannot be parameters,
                ' while KB_ID and both dates are bound. Ordering by Transaction_Type and then date
                ' groups the grid by type, with each group in date order.
                LoadDB_Parameters("Select Transaction_Date,Transaction_Reference_Number,Transaction_Type,Bill_Status,Amount,Particulars,For_Month_Year,Remarks,Payment_Reference,Transaction_Date_Paid,Transaction_Date_Used,Last_Name,First_Name,Unit_Number,Account_Number from " & TableName & " where KB_ID=@KB_ID and Transaction_Date between @From_Date and @To_Date order by Transaction_Type, Transaction_Date", dt_search, New MySqlParameter("@KB_ID", My.Settings.KB_ID), New MySqlParameter("@From_Date", from_date), New MySqlParameter("@To_Date", to_date))

                ' Clearing DataSource before rebinding drops the previously generated columns, so
                ' the grid's columns come from the new query.
                DataGridViewReports.DataSource = Nothing
                DataGridViewReports.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridViewReports.DataSource = dt_search
                DataGridViewReports.ClearSelection()
                ' These column lookups use the names selected in the query above; renaming a
                ' selected column makes the lookup fail and sends control to the Catch. For
                ' example, 1234.5 shows as 1234.50 with no digit grouping.
                DataGridViewReports.Columns("Amount").DefaultCellStyle.Format = "0.00"
                ' Shows For_Month_Year as a full month name and year, the same pattern the detail
                ' label uses.
                DataGridViewReports.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
                DataGridViewReports.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridViewReports.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells

                GroupBox_Transaction.Visible = True

                ' Blanks the detail labels so nothing from an earlier click remains beside the
                ' newly loaded grid.
                Label_TD.Text = ""
                Label_TRN.Text = ""
                Label_TT.Text = ""
                Label_BS.Text = ""
                Label_A.Text = ""
                Label_P.Text = ""
                Label_FMY.Text = ""
                Label_R.Text = ""
                Label_PR.Text = ""
                Label_TDP.Text = ""
                Label_TDU.Text = ""
                Label_LN.Text = ""
                Label_FN.Text = ""
                Label_UN.Text = ""
                Label_AN.Text = ""

                Label_Leftclick.Visible = True
                Button_Search.Visible = True
                Button_Search.Enabled = False
                Button_Clear.Visible = True
                Label_Search.Visible = True
                DataGridViewReports.Visible = True
                Label_help.Visible = True
                TextBoxSearch.Visible = True
                'placeholder
                SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
                Button_Export_To_Excel.Visible = True

            Catch ex As Exception
                ' Catches connection, query, conversion and column-lookup failures alike. The
                ' cursor is reset here because Exit Sub skips the reset after End Try.
                Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                ' Runs on success, after the Catch, and after the early Exit Sub for a reversed
                ' manual range.
                dt_search.Dispose()
                dt_first_to_validate_balance.Dispose()
                connection.Close()
            End Try

            Cursor = Cursors.Default

        Else

            ' Reached only when no range option is checked; the WaitCursor set at entry is
            ' restored before the warning.
            Cursor = Cursors.Default
            MsgBox("Please select a DATE RANGE FILTER.", MsgBoxStyle.Exclamation, "AlbeLia®")

        End If

    End Sub

    ''' <summary>
    ''' Showing the manual group resets both pickers to the current moment each time the option is
    ''' chosen, so From and To start on the same day and pass the order check.
    ''' </summary>
    Private Sub RadioButton_Manual_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Manual.CheckedChanged

        If RadioButton_Manual.Checked = True Then
            GroupBox_Select_Manually.Visible = True

            ' The custom yyyy-MM-dd format with up-down spinners matches the string form that the
            ' Generate handler sends to the query.
            DateTimePicker_From.Format = DateTimePickerFormat.Custom
            DateTimePicker_From.CustomFormat = "yyyy-MM-dd"
            DateTimePicker_From.ShowUpDown = True
            DateTimePicker_From.Value = Date.Now

            DateTimePicker_To.Format = DateTimePickerFormat.Custom
            DateTimePicker_To.CustomFormat = "yyyy-MM-dd"
            DateTimePicker_To.ShowUpDown = True
            DateTimePicker_To.Value = Date.Now

        Else
            GroupBox_Select_Manually.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Blanks every total and paid or unpaid box in the summary panel, leaving the labels and
    ''' layout unchanged.
    ''' </summary>
    Private Sub Clear_all()

        TextBox_Total_Balance.Text = ""
        TextBox_Total_Paid.Text = ""
        TextBox_Total_Unpaid.Text = ""
        TextBox_Total_Collected.Text = ""
        TextBox_Total_Not_Yet_Collected.Text = ""
        TextBox_OMI_Used.Text = ""
        TextBox_OMI_Unused.Text = ""
        TextBox_Advance_Payment_Used.Text = ""
        TextBox_Advance_Payment_Unused.Text = ""
        TextBox_Total_Expenses.Text = ""
        TextBox_Total_Other_Income.Text = ""
        TextBox_Total_Discount_Given.Text = ""
        TextBox_Monthly_Dues_Paid.Text = ""
        TextBox_Monthly_Dues_Unpaid.Text = ""
        TextBox_Water_Paid.Text = ""
        TextBox_Water_Unpaid.Text = ""
        TextBox_Electricity_Paid.Text = ""
        TextBox_Electricity_Unpaid.Text = ""
        TextBox_Parking_Fee_Paid.Text = ""
        TextBox_Parking_Fee_Unpaid.Text = ""
        TextBox_Membership_Fee_Paid.Text = ""
        TextBox_Membership_Fee_Unpaid.Text = ""
        TextBox_New_Tenant_Fee_Paid.Text = ""
        TextBox_New_Tenant_Fee_Unpaid.Text = ""
        TextBox_Others_Paid.Text = ""
        TextBox_Others_Unpaid.Text = ""
        TextBox_Water_Connection_Fee_Paid.Text = ""
        TextBox_Water_Connection_Fee_Unpaid.Text = ""
        TextBox_Electricity_Connection_Fee_Paid.Text = ""
        TextBox_Electricity_Connection_Fee_Unpaid.Text = ""

    End Sub

    ''' <summary>
    ''' Shows the full record for a clicked grid row by querying it again by type and reference
    ''' number and writing each field into its detail label.
    ''' </summary>
    Private Sub DataGridViewReports_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewReports.CellClick

        Cursor = Cursors.WaitCursor

        ' The panel is shown and its labels cleared before the row check, so a click on a header
        ' cell leaves an empty detail panel.
        Label_Leftclick.Visible = False
        GroupBox_Transaction.Visible = True
        Label_help.Visible = True
        GroupBox_Collection_Status.Visible = False
        GroupBox_Summary.Visible = False

        GroupBox_Transaction.Visible = True

        Label_TD.Text = ""
        Label_TRN.Text = ""
        Label_TT.Text = ""
        Label_BS.Text = ""
        Label_A.Text = ""
        Label_P.Text = ""
        Label_FMY.Text = ""
        Label_R.Text = ""
        Label_PR.Text = ""
        Label_TDP.Text = ""
        Label_TDU.Text = ""
        Label_LN.Text = ""
        Label_FN.Text = ""
        Label_UN.Text = ""
        Label_AN.Text = ""

        Dim search2 = New DataTable

        ' RowIndex is -1 for header clicks, and the new-row placeholder has no data, so both are
        ' skipped.
        If e.RowIndex >= 0 AndAlso Not DataGridViewReports.Rows(e.RowIndex).IsNewRow Then

            Dim row As DataGridViewRow

            row = DataGridViewReports.Rows(e.RowIndex)

            ' Copies each cell of the clicked row into the form-level _Ram fields as text. A
            ' DBNull cell becomes an empty string, and the type and reference values become the
            ' next query's parameters.
            Label_TD_Ram = row.Cells("Transaction_Date").Value.ToString
            Label_TRN_Ram = row.Cells("Transaction_Reference_Number").Value.ToString
            Label_TT_Ram = row.Cells("Transaction_Type").Value.ToString
            Label_BS_Ram = row.Cells("Bill_Status").Value.ToString
            Label_A_Ram = row.Cells("Amount").Value.ToString
            Label_P_Ram = row.Cells("Particulars").Value.ToString
            Label_FMY_Ram = row.Cells("For_Month_Year").Value.ToString
            Label_R_Ram = row.Cells("Remarks").Value.ToString
            Label_PR_Ram = row.Cells("Payment_Reference").Value.ToString
            Label_TDP_Ram = row.Cells("Transaction_Date_Paid").Value.ToString
            Label_TDU_Ram = row.Cells("Transaction_Date_Used").Value.ToString
            Label_LN_Ram = row.Cells("Last_Name").Value.ToString
            Label_FN_Ram = row.Cells("First_Name").Value.ToString
            Label_UN_Ram = row.Cells("Unit_Number").Value.ToString
            Label_AN_Ram = row.Cells("Account_Number").Value.ToString

            Try
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If

                ' Looks the record up by KB_ID, type and reference number, and only the first
                ' returned row is read. If none matches, Rows(0) throws and the Catch shows the
                ' error message.
                LoadDB_Parameters("select * from " & TableName & " where KB_ID=@KB_ID and Transaction_Type=@Transaction_Type and Transaction_Reference_Number=@Transaction_Reference_Number", search2, New MySqlParameter("@KB_ID", My.Settings.KB_ID), New MySqlParameter("@Transaction_Type", Label_TT_Ram), New MySqlParameter("@Transaction_Reference_Number", Label_TRN_Ram))

                ' The branches differ only in For_Month_Year. When it is NULL, Label_FMY keeps the
                ' empty text set above, because CDate cannot convert DBNull.
                If IsDBNull(search2.Rows(0)!For_Month_Year) = True Then
                    ' Converts the value to text and back through CDate, which parses it with the
                    ' current culture before reformatting it as yyyy-MM-dd.
                    Label_TD.Text = CDate((search2.Rows(0)!Transaction_Date).ToString).ToString("yyyy-MM-dd")
                    Label_TRN.Text = search2.Rows(0)!Transaction_Reference_Number.ToString
                    Label_TT.Text = search2.Rows(0)!Transaction_Type.ToString
                    Label_BS.Text = search2.Rows(0)!Bill_Status.ToString
                    ' FormatNumber rounds to two decimals and groups digits by regional settings,
                    ' so 1234.5 typically shows as 1,234.50. The {0,0} alignment adds no padding.
                    Label_A.Text = String.Format("{0,0}", FormatNumber((search2.Rows(0)!Amount), 2))
                    Label_P.Text = search2.Rows(0)!Particulars.ToString
                    Label_R.Text = search2.Rows(0)!Remarks.ToString
                    Label_PR.Text = search2.Rows(0)!Payment_Reference.ToString
                    Label_TDP.Text = search2.Rows(0)!Transaction_Date_Paid.ToString
                    Label_TDU.Text = search2.Rows(0)!Transaction_Date_Used.ToString
                    Label_LN.Text = search2.Rows(0)!Last_Name.ToString
                    Label_FN.Text = search2.Rows(0)!First_Name.ToString
                    Label_UN.Text = search2.Rows(0)!Unit_Number.ToString
                    Label_AN.Text = search2.Rows(0)!Account_Number.ToString
                Else
                    Label_TD.Text = CDate((search2.Rows(0)!Transaction_Date).ToString).ToString("yyyy-MM-dd")
                    Label_TRN.Text = search2.Rows(0)!Transaction_Reference_Number.ToString
                    Label_TT.Text = search2.Rows(0)!Transaction_Type.ToString
                    Label_BS.Text = search2.Rows(0)!Bill_Status.ToString
                    Label_A.Text = String.Format("{0,0}", FormatNumber((search2.Rows(0)!Amount), 2))
                    Label_P.Text = search2.Rows(0)!Particulars.ToString
                    ' Shows the billing month as a full month name and year.
                    Label_FMY.Text = CDate((search2.Rows(0)!For_Month_Year).ToString).ToString("MMMM yyyy")
                    Label_R.Text = search2.Rows(0)!Remarks.ToString
                    Label_PR.Text = search2.Rows(0)!Payment_Reference.ToString
                    Label_TDP.Text = search2.Rows(0)!Transaction_Date_Paid.ToString
                    Label_TDU.Text = search2.Rows(0)!Transaction_Date_Used.ToString
                    Label_LN.Text = search2.Rows(0)!Last_Name.ToString
                    Label_FN.Text = search2.Rows(0)!First_Name.ToString
                    Label_UN.Text = search2.Rows(0)!Unit_Number.ToString
                    Label_AN.Text = search2.Rows(0)!Account_Number.ToString
                End If

            Catch ex As Exception
                ' The cursor is reset here because Exit Sub skips the reset at the end of the
                ' method.
                Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                ' Disposes the lookup table and closes the connection after both success and
                ' failure.
                search2.Dispose()
                connection.Close()
            End Try

        End If

        ' Also restores the cursor after header clicks, which skip the query entirely.
        Cursor = Cursors.Default

    End Sub

End Class
