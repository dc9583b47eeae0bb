' Builds a plain-text "Total Cash Received" report for a chosen date range and writes it line by
' line through Log. The click handler first makes sure one of the date-range radio buttons is
' checked. It then loads the association record and the period's 'Other income' rows. Next it
' walks the grid: for each ticked account it loads that account's 'Payment' rows, and for each
' payment it looks up any 'Advance Payment' row with the same reference number. Per-account sums
' feed two grand totals, and the other-income sum is added to the cash total before the closing
' lines. The shared connection is opened on entry and closed in Finally, where the four DataTables
' are also disposed.
Imports MySql.Data.MySqlClient
Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The cursor goes back to default on every exit path: the reversed-range warning, the Catch,
    ''' the no-selection message, the normal end and the no-filter Else.
    ''' </summary>
    Private Sub Button_Payment_History_Click(sender As Object, e As EventArgs) Handles Button_Payment_History.Click
        Me.Cursor = Cursors.WaitCursor
        ' All ten date-range buttons are tested here. If none is checked, nothing is queried and
        ' the Else branch only shows a message.
        If RadioButton_Today.Checked = True Or RadioButton_Yesterday.Checked = True Or RadioButton_This_Week.Checked = True Or RadioButton_Last_Week.Checked = True Or RadioButton_This_Month.Checked = True Or RadioButton_Last_Month.Checked = True Or RadioButton_This_Year.Checked = True Or RadioButton_Last_Year.Checked = True Or RadioButton_FTVB.Checked = True Or RadioButton_Manual.Checked = True Then
            Text = "Generate (AlbeLia®) - Total Cash Received" 'for title purposes
            TextBox_To_Notepad.Text = "Total Cash Received"
            Button_Export_To_Notepad.Visible = True
            Email_BS_hide()
            Email_memo_hide()
            ' Dim with As New across several names gives each name its own instance, so the four
            ' tables are separate objects.
            Dim dt_pay, dt_adv_pay, dt_other_inc, dt_info As New DataTable
            Dim period_str As String = ""
            Dim Payor_AN, Payor_Lastname, Payor_Firstname, Payor_Unitnumber As String
            ' Both counters start at zero. num_Row counts every grid row and num_Unselected counts
            ' the unticked ones, so the two being equal at the end means nothing was ticked.
            Dim num_Unselected, num_Row As Integer
            Dim Tot_Rcv_All, Tot_Adv_All As Decimal
            Tot_Rcv_All = Decimal.Zero
            Tot_Adv_All = Decimal.Zero
            ' Each click starts the report from an empty log.
            TextBox_Log.Clear()
            Try 'try this code, if there an error in executing any line of code, vb.net will skip to 'Catch' block.
                ' The connection is opened only when it is closed, so an already open connection
                ' is reused. Finally closes it either way.
                If connection.State = ConnectionState.Closed Then connection.Open()

                ' dt_info is read only once, for the HOA_Name heading.
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_info, connection) 'populate the dt_info then use it to retrieve hoa name

                ' Each branch below sets the date condition for the 'Other income' query and the
                ' matching period label. The same condition is repeated later for the per-account
                ' 'Payment' query, so a new range must be added in both places.
                If RadioButton_Today.Checked = True Then
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date= '" & this_day & "')", dt_other_inc, connection)
                    period_str = "within today (" & this_day & ")"
                End If
                If RadioButton_Yesterday.Checked = True Then
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date= '" & yesterday & "')", dt_other_inc, connection)
                    period_str = "within yesterday (" & yesterday & ")"
                End If
                If RadioButton_This_Week.Checked = True Then
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date between '" & start_of_this_week & "' and '" & end_of_this_week & "')", dt_other_inc, connection)
                    period_str = "from " & start_of_this_week & " to " & end_of_this_week
                End If
                If RadioButton_Last_Week.Checked = True Then
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date between '" & start_of_last_week & "' and '" & end_of_last_week & "')", dt_other_inc, connection)
                    period_str = "from " & start_of_last_week & " to " & end_of_last_week
                End If
                If RadioButton_This_Month.Checked = True Then
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date between '" & start_of_this_month & "' and '" & end_of_this_month & "')", dt_other_inc, connection)
                    period_str = "from " & start_of_this_month & " to " & end_of_this_month
                End If
                If RadioButton_Last_Month.Checked = True Then
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date between '" & start_of_last_month & "' and '" & end_of_last_month & "')", dt_other_inc, connection)
                    period_str = "from " & start_of_last_month & " to " & end_of_last_month
                End If
                If RadioButton_This_Year.Checked = True Then
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date between '" & start_of_this_year & "' and '" & end_of_this_year & "')", dt_other_inc, connection)
                    period_str = "from " & start_of_this_year & " to " & end_of_this_year
                End If
                If RadioButton_Last_Year.Checked = True Then
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date between '" & start_of_last_year & "' and '" & end_of_last_year & "')", dt_other_inc, connection)
                    period_str = "from " & start_of_last_year & " to " & end_of_last_year
                End If
                If RadioButton_FTVB.Checked = True Then
                    ' FTVB adds no date condition, so every 'Other income' row for this KB_ID is
                    ' loaded, and the period is labelled with the current date and time.
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income')", dt_other_inc, connection)
                    period_str = "as of " & Date.Now.ToString
                End If
                If RadioButton_Manual.Checked = True Then
                    ' BETWEEN keeps rows on both the start and end dates. The yyyy-MM-dd format
                    ' drops the pickers' time of day, so only the calendar dates take part.
                    LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' and Transaction_Date between '" & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & "' and '" & DateTimePicker_End.Value.ToString("yyyy-MM-dd") & "')", dt_other_inc, connection)
                    period_str = "from " & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & " to " & DateTimePicker_End.Value.ToString("yyyy-MM-dd") 'format yyyy-MM-dd must conform with what is inserted in the mysql
                    ' This check runs after the query. Leaving through Exit Sub inside the Try
                    ' still runs Finally, which disposes the tables and closes the connection.
                    If DateTimePicker_End.Value.Date < DateTimePicker_Start.Value.Date Then
                        Me.Cursor = Cursors.Default
                        MsgBox("Warning! The TO date is earlier than the FROM date in DATE RANGE FILTER.", vbInformation, "AlbeLia®")
                        Exit Sub
                    End If
                End If

                ' The heading uses the first dt_info row. If no row matched KB_ID, Rows(0) throws
                ' and control moves to the Catch.
                Log(dt_info.Rows(0).Item("HOA_Name").ToString)
                Log("Total Cash Received")
                Log(" ")
                Log("Period: " & period_str)
                Log(" ")
                ' Every grid row is visited. Only rows whose Selected cell is True are reported;
                ' the others just raise num_Unselected.
                For Each row As DataGridViewRow In DataGridView_Generate.Rows
                    If row.Cells("Selected").Value = True Then
                        Payor_AN = row.Cells("Account_Number").Value
                        Payor_Lastname = row.Cells("Last_name").Value
                        Payor_Firstname = row.Cells("First_Name").Value
                        Payor_Unitnumber = row.Cells("Unit_Number").Value
                        ' A Nothing account number becomes an empty string before escaping. The
                        ' escaped value is used only inside the SQL, while the raw Payor_AN is
                        ' what the report prints.
                        Dim Payor_AN_Sql As String = MySqlHelper.EscapeString(If(Payor_AN, ""))

                        If RadioButton_Today.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Payor_AN_Sql & "' and Transaction_Type='Payment' and Transaction_Date= '" & this_day & "')", dt_pay, connection)
                        End If
                        If RadioButton_Yesterday.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Payment' and Account_Number='" & Payor_AN_Sql & "' and Transaction_Date= '" & yesterday & "')", dt_pay, connection)
                        End If
                        If RadioButton_This_Week.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Payment' and Account_Number='" & Payor_AN_Sql & "' and Transaction_Date between '" & start_of_this_week & "' and '" & end_of_this_week & "')", dt_pay, connection)
                        End If
                        If RadioButton_Last_Week.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Payment' and Account_Number='" & Payor_AN_Sql & "' and Transaction_Date between '" & start_of_last_week & "' and '" & end_of_last_week & "')", dt_pay, connection)
                        End If
                        If RadioButton_This_Month.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Payment' and Account_Number='" & Payor_AN_Sql & "' and Transaction_Date between '" & start_of_this_month & "' and '" & end_of_this_month & "')", dt_pay, connection)
                        End If
                        If RadioButton_Last_Month.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Payment' and Account_Number='" & Payor_AN_Sql & "' and Transaction_Date between '" & start_of_last_month & "' and '" & end_of_last_month & "')", dt_pay, connection)
                        End If
                        If RadioButton_This_Year.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Payment' and Account_Number='" & Payor_AN_Sql & "' and Transaction_Date between '" & start_of_this_year & "' and '" & end_of_this_year & "')", dt_pay, connection)
                        End If
                        If RadioButton_Last_Year.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Payment' and Account_Number='" & Payor_AN_Sql & "' and Transaction_Date between '" & start_of_last_year & "' and '" & end_of_last_year & "')", dt_pay, connection)
                        End If
                        If RadioButton_FTVB.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Payment' and Account_Number='" & Payor_AN_Sql & "')", dt_pay, connection)
                        End If
                        If RadioButton_Manual.Checked = True Then
                            LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Payment' and Account_Number='" & Payor_AN_Sql & "' and Transaction_Date between '" & DateTimePicker_Start.Value.ToString("yyyy-MM-dd") & "' and '" & DateTimePicker_End.Value.ToString("yyyy-MM-dd") & "')", dt_pay, connection) 'db format = "yyyy-MM-dd"
                        End If
                        ' dt_pay is reset at the end of every grid row, so this count reflects
                        ' only the current account's payments in the period.
                        If dt_pay.Rows.Count > 0 Then 'if true then the account number in the code above is a payor
                            Log("Unit No. " & Payor_Unitnumber)
                            Log("Owner name " & Payor_Lastname & ", " & Payor_Firstname & " under Account No. " & Payor_AN & " has a following payment record in this particular period: ")
                            Log("--------------------------------------------------------------------------------------------")
                            Log("Transaction" & vbTab & "Transaction" & vbTab & "        Amount Of Cash Received" & vbTab & "Advance Payment")
                            Log("Date       " & vbTab & vbTab & "Reference")
                            Log("           " & vbTab & vbTab & "Number")
                            Log("--------------------------------------------------------------------------------------------")
                            Dim index1 As Integer
                            Dim Amt_R As Decimal = Decimal.Zero 'amount received per transaction
                            Dim Tot_Rcv_By_RN As Decimal = Decimal.Zero 'total amount received by the account in this period
                            ' Tot_Adv_By_RN holds a single payment's advance amount and is zeroed
                            ' after each payment. Tot_Rcv_By_RN, despite its name, sums every
                            ' payment of this account.
                            Dim Tot_Adv_By_RN As Decimal = Decimal.Zero
                            Dim Tot_Adv_By_AN As Decimal = Decimal.Zero 'total advance payment of the account in this period
                            ' Example: payments of 1,000.00 and 500.00, where only the second has
                            ' an advance row of 200.00, give Tot_Rcv_By_RN = 1,500.00 and
                            ' Tot_Adv_By_AN = 200.00. Both are then added to the grand totals.
                            For index1 = 0 To dt_pay.Rows.Count - 1
                                Amt_R = CDec(dt_pay.Rows(index1).Item("Amount")) 'convert the string value to decimal
                                Tot_Rcv_By_RN = Decimal.Add(Tot_Rcv_By_RN, Amt_R) 'addup all the amount received

                                ' The advance lookup matches on KB_ID and reference number only.
                                ' Neither the account nor the period narrows it.
                                LoadDB("Select * from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Advance Payment' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(dt_pay.Rows(index1).Item("Transaction_Reference_Number").ToString) & "')", dt_adv_pay, connection)

                                ' With no advance row, the Else line ends with Tot_Adv_By_RN,
                                ' which is zero at that point. It prints as "0" rather than in the
                                ' 14-wide, two-decimal column.
                                If dt_adv_pay.Rows.Count > 0 Then
                                    ' Only the first matching advance row is counted; further rows
                                    ' with the same reference number do not change the totals.
                                    Tot_Adv_By_RN = CDec(dt_adv_pay.Rows(0).Item("Amount"))
                                    Tot_Adv_By_AN = Decimal.Add(Tot_Adv_By_AN, Tot_Adv_By_RN)
                                    'on existing advance pay
                                    Log(CDate(dt_pay.Rows(index1).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt_pay.Rows(index1).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0, 14}", FormatNumber(dt_pay.Rows(index1).Item("Amount").ToString, 2)) & vbTab & vbTab & vbTab & String.Format("{0, 14}", FormatNumber(dt_adv_pay.Rows(0).Item("Amount").ToString, 2)))
                                Else
                                    'on charges only, no advance
                                    Log(CDate(dt_pay.Rows(index1).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt_pay.Rows(index1).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0, 14}", FormatNumber(dt_pay.Rows(index1).Item("Amount").ToString, 2)) & vbTab & vbTab & vbTab & vbTab & Tot_Adv_By_RN.ToString)
                                End If
                                ' Reset clears both rows and columns. The next payment's lookup
                                ' therefore starts empty, and Rows(0) cannot pick up a previous
                                ' payment's advance.
                                dt_adv_pay.Reset()
                                Tot_Adv_By_RN = Decimal.Zero
                            Next
                            ' This sum covers every payment of this account in the period,
                            ' including those that carry an advance.
                            Log("Total Cash Received: " & Tot_Rcv_By_RN.ToString("n2"))
                            Log("with Total Advance Payment of: " & Tot_Adv_By_AN.ToString("n2"))
                            Log(" ")
                            Log(" ")
                            ' Only accounts that have payments reach this point, so accounts
                            ' without any add nothing to the grand totals.
                            Tot_Rcv_All = Decimal.Add(Tot_Rcv_All, Tot_Rcv_By_RN)
                            Tot_Adv_All = Decimal.Add(Tot_Adv_All, Tot_Adv_By_AN)
                        Else 'not a payor
                            Log("Unit No. " & Payor_Unitnumber)
                            ' Ticked accounts without payments are still listed, so every ticked
                            ' account appears in the report.
                            Log("Owner name " & Payor_Lastname & ", " & Payor_Firstname & " under Account No. " & Payor_AN & " has no payment record in this particular period.")
                            Log(" ")
                            Log(" ")
                        End If
                    Else : num_Unselected = num_Unselected + 1
                    End If
                    num_Row += 1
                    ' This runs for every grid row, ticked or not, so the next account's payment
                    ' query fills an empty table.
                    dt_pay.Reset()
                Next
                'other Income record region
                If dt_other_inc.Rows.Count > 0 Then
                    Dim index1 As Integer
                    Dim Amt_R As Decimal = Decimal.Zero 'amount received per transaction
                    Dim Tot_Rcv_All0 As Decimal = Decimal.Zero
                    Log("Other Income:")
                    Log("--------------------------------------------------------------------------------------------")
                    Log("Transaction" & vbTab & "Transaction" & vbTab & "        Amount Of Cash Received" & vbTab & "Particulars")
                    Log("Date       " & vbTab & vbTab & "Reference")
                    Log("           " & vbTab & vbTab & "Number")
                    Log("--------------------------------------------------------------------------------------------")
                    For index1 = 0 To dt_other_inc.Rows.Count - 1
                        ' Amount goes through CDec, the same conversion used for payments.
                        Amt_R = CDec(dt_other_inc.Rows(index1).Item("Amount"))
                        Tot_Rcv_All0 = Decimal.Add(Tot_Rcv_All0, Amt_R)
                        ' FormatNumber gives two decimals with digit grouping, and {0, 14}
                        ' right-aligns the result in 14 characters so amounts line up. For
                        ' example, 1234.5 becomes 1,234.50 with six leading spaces under comma
                        ' grouping.
                        Log(CDate(dt_other_inc.Rows(index1).Item("Transaction_Date").ToString).ToString("yyyy-MM-dd") & " " & vbTab & dt_other_inc.Rows(index1).Item("Transaction_Reference_Number").ToString & vbTab & vbTab & String.Format("{0, 14}", FormatNumber(dt_other_inc.Rows(index1).Item("Amount").ToString, 2)) & vbTab & vbTab & dt_other_inc.Rows(index1).Item("Particulars").ToString)
                    Next
                    Log("Total Cash Received: " & Tot_Rcv_All0.ToString("n2"))
                    Log(" ")
                    ' Other income raises the grand cash total but never the advance total.
                    Tot_Rcv_All = Decimal.Add(Tot_Rcv_All, Tot_Rcv_All0)
                Else
                    Log("Other Income:")
                    Log("--------------------------------------------------------------------------------------------")
                    Log("Transaction" & vbTab & "Transaction" & vbTab & "        Amount Of Cash Received" & vbTab & "Particulars")
                    Log("Date       " & vbTab & vbTab & "Reference")
                    Log("           " & vbTab & vbTab & "Number")
                    Log("--------------------------------------------------------------------------------------------")
                    ' An empty period still prints the header, so the section always appears in
                    ' the report.
                    Log("No Other Income record in this particular period.")
                    Log(" ")
                End If

                Log(" ")
                Log("--------------------------------------------------------------------------------------------")
                Log("--------------------------------------------------------------------------------------------")
                ' The grand total is the ticked accounts' payments plus other income. The advance
                ' total is shown beside it, not added to it.
                Log("Grand Total Cash Received:  " & Tot_Rcv_All.ToString("n2"))
                Log("(with Grand Total Advance Payment of:  " & Tot_Adv_All.ToString("n2") & ")")

                ' This is also true when the grid has no rows (0 = 0). The report already built,
                ' including other income, is cleared and the user is asked to tick an account.
                If num_Row = num_Unselected Then 'all the checkboxes did not check
                    TextBox_Log.Clear()
                    Me.Cursor = Cursors.Default
                    MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", vbInformation, "AlbeLia®")
                End If
            Catch ex As Exception
                ' Exit Sub skips the cursor reset after End Try, so it is done here. Finally still
                ' runs after this Exit Sub.
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally 'this region runs regardless of error
                ' The tables are disposed on every exit from the Try, including the reversed-range
                ' Exit Sub and the Catch. They are local to this click, so nothing else holds them
                ' afterwards.
                dt_pay.Dispose()
                dt_adv_pay.Dispose()
                dt_other_inc.Dispose()
                dt_info.Dispose()
                connection.Close()
            End Try
            ' This is reached only after a normal finish, including the no-selection case, which
            ' has already reset the cursor.
            Me.Cursor = Cursors.Default
        Else
            Me.Cursor = Cursors.Default
            ' No queries have run on this path, so the connection is left as it was.
            MsgBox("Please select a DATE RANGE FILTER.", vbExclamation, "AlbeLia®")
        End If
    End Sub
End Class
