' Three button handlers on the Generate form switch it between output modes: one writes a
' plain-text statement of account for each ticked row of DataGridView_Generate through Log, and
' the other two reveal e-mail panels for billing statements or memoranda. The statement path loads
' the association row once, then for each selected account loads its transactions and utility
' rows, prints a header and a line per listed transaction, and closes with totals from two sum
' queries. Every query is built by string concatenation, with values passed through Sql_Value and
' table names inserted as they are. The shared connection is opened on demand and closed in the
' Finally block.
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

#Region "BUTTON FOR STATEMENT OF ACCOUNT ON SCREEN"
    ''' <summary>
    ''' Builds the statements in one pass over the grid, reusing six DataTables across accounts and
    ''' resetting them after each one. The wait cursor set first is restored on the empty-selection
    ''' prompt, in the Catch block and again after the Try, so it never stays on after an error.
    ''' </summary>
    Private Sub Button_Generate_SOA_Screen_Click(sender As Object, e As EventArgs) Handles Button_Generate_SOA_Screen.Click
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Generate (AlbeLia®) - Statement of Account (to screen)"
        TextBox_To_Notepad.Text = "Statement Of Account Screen"
        Button_Export_To_Notepad.Visible = True
        ' These two calls are the counterparts of the show calls made by the e-mail buttons
        ' further down, so the form leaves either e-mail mode before the statement is written.
        Email_BS_hide()
        Email_memo_hide()

        ' None of the queries below filter by date, so every period option is unticked to show
        ' that the statement always covers the account's full history.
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

        Dim Account_Number, Last_Name, First_Name, Unit_Number As String
        Dim dt_payment_utility As New DataTable
        Dim dt_transactions As New DataTable
        Dim dt_tenant As New DataTable
        Dim dt_hoa_name As New DataTable
        Dim dt_unpaid As New DataTable
        Dim dt_advance_payment As New DataTable
        Dim rowIndex As Integer
        ' Both counters are compared after the loop to find out whether any row was ticked at all.
        Dim selected_not_true = 0
        Dim selected_false = 0
        ' Output from an earlier run is cleared so the log holds only the statements produced by
        ' this click.
        TextBox_Log.Clear()

        Try
            ' Opening a connection that is already open throws, so Open is called only when the
            ' shared connection is closed.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Loaded once outside the loop because every statement uses the same title row. If no
            ' row matches KB_ID, Rows(0) below throws and the Catch block reports it, so no
            ' statements are written.
            LoadDB("Select * from " & TableName2 & " where KB_ID='" & Sql_Value(My.Settings.KB_ID) & "'", dt_hoa_name, connection)

            For Each row As DataGridViewRow In DataGridView_Generate.Rows

                If row.Cells("Selected").Value = True Then
                    Account_Number = row.Cells("Account_Number").Value
                    Last_Name = row.Cells("Last_name").Value
                    First_Name = row.Cells("First_Name").Value
                    Unit_Number = row.Cells("Unit_Number").Value

                    ' Both tables are reset at the end of each account, so these loads hold only
                    ' the current account's rows and not the earlier accounts' rows.
                    LoadDB("select * from " & TableName & " where KB_ID='" & Sql_Value(My.Settings.KB_ID) & "' and Account_Number='" & Sql_Value(Account_Number) & "'", dt_transactions, connection)
                    LoadDB("select * from " & TableName5 & " where KB_ID='" & Sql_Value(My.Settings.KB_ID) & "' and Account_Number='" & Sql_Value(Account_Number) & "'", dt_payment_utility, connection)

                    ' An account with transactions gets the full listing and totals, while one
                    ' with none gets the same header and a placeholder line, with no totals.
                    If dt_transactions.Rows.Count > 0 Then
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log(dt_hoa_name.Rows(0)("HOA_Name").ToString())
                        Log("Statement Of Account")
                        Log(" ")
                        Log("As of " & DateTime.Now.ToString)
                        Log(" ")
                        Log("Unit Number: " & Unit_Number)
                        Log("Account Number: " & Account_Number)
                        Log("Owner's Name: " & Last_Name & ", " & First_Name)
                        ' The tenant is matched by unit rather than account, and only the first
                        ' 'Present Tenant' row is printed if several match.
                        LoadDB("Select * from " & TableName6 & " where KB_ID='" & Sql_Value(My.Settings.KB_ID) & "' and Unit_Number='" & Sql_Value(Unit_Number) & "' and Status='Present Tenant'", dt_tenant, connection)
                        If dt_tenant.Rows.Count > 0 Then
                            Log("Tenant's Name: " & dt_tenant.Rows(0)("Last_Name").ToString & ", " & dt_tenant.Rows(0)("First_Name").ToString)
                        Else
                            Log("Tenant's Name: (no tenant)")
                        End If
                        Log(" ")
                        Log("Transactions:")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' Tabs and the eight spaces line up these headings with the columns of the
                        ' transaction lines, and the two lines below stack "Reference Number"
                        ' under "Transaction".
                        Log("Date" & vbTab & vbTab & "Transaction" & vbTab & "        " & "Amount" & vbTab & vbTab & "Particulars")
                        Log("    " & vbTab & vbTab & "Reference")
                        Log("    " & vbTab & vbTab & "Number")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        For rowIndex = 0 To dt_transactions.Rows.Count - 1
                            ' The two date pickers serve only to hold dates for formatting.
                            ' Setting Value to a date outside a picker's MinDate or MaxDate
                            ' throws, which ends the whole run through the Catch block.
                            DateTimePickerTD.Value = dt_transactions.Rows(rowIndex)("Transaction_Date")
                            ' When a bill has no billing month, its transaction date stands in, so
                            ' the "for yyyy-MM" text still has a value.
                            If IsDBNull(dt_transactions.Rows(rowIndex)("For_Month_Year")) Then
                                DateTimePickerFMY.Value = dt_transactions.Rows(rowIndex)("Transaction_Date")
                            Else
                                DateTimePickerFMY.Value = dt_transactions.Rows(rowIndex)("For_Month_Year")
                            End If

                            ' Payments always show their transaction date as the month, whatever
                            ' For_Month_Year holds.
                            If dt_transactions.Rows(rowIndex)("Transaction_Type") = "Payment" Then
                                DateTimePickerFMY.Value = dt_transactions.Rows(rowIndex)("Transaction_Date")
                            End If

                            ' Each line has the date, the reference number, the amount
                            ' right-aligned in 14 characters and then a description. For example,
                            ' an amount of 1234.5 is formatted by FormatNumber as 1,234.50 in a
                            ' culture that uses commas for grouping, which is padded with six
                            ' leading spaces to width 14.
                            Select Case dt_transactions.Rows(rowIndex)("Transaction_Type").ToString

                                Case "Water bill", "Electricity bill", "Monthly Dues bill", "Officer Monthly Incentive"
                                    ' A paid bill shows its month and the payment reference, a
                                    ' used one shows the reference without a month, and any other
                                    ' status, such as Unpaid, shows its month followed by the
                                    ' status text.
                                    If dt_transactions.Rows(rowIndex)("Bill_Status").ToString = "Paid" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " for " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString & " : " & dt_transactions.Rows(rowIndex)("Payment_Reference").ToString)
                                    ElseIf dt_transactions.Rows(rowIndex)("Bill_Status").ToString = "Used" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " : " & dt_transactions.Rows(rowIndex)("Payment_Reference").ToString)
                                    Else
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " for " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString & " : " & dt_transactions.Rows(rowIndex)("Bill_Status").ToString)
                                    End If

                                ' Credits carry no billing month. Once used, they show the payment
                                ' reference, and otherwise they show their status.
                                Case "Advance Payment", "Discount"
                                    If dt_transactions.Rows(rowIndex)("Bill_Status").ToString = "Used" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " : " & dt_transactions.Rows(rowIndex)("Payment_Reference").ToString)
                                    Else
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " : " & dt_transactions.Rows(rowIndex)("Bill_Status").ToString)
                                    End If

                                Case "Parking Fee bill"
                                    ' Parking fee bills are listed only when the account's first
                                    ' utility row exists and has more than zero vehicles. The unpaid
                                    ' total below does not filter by transaction type, so unlisted
                                    ' parking bills still count in it.
                                    If HasVehicles(dt_payment_utility) Then
                                        ' Apart from the vehicle check above, this follows the
                                        ' paid and unpaid layout of the utility bills, but a Used
                                        ' status is printed as a plain status here.
                                        If dt_transactions.Rows(rowIndex)("Bill_Status").ToString = "Paid" Then
                                            Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " for " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString & " : " & dt_transactions.Rows(rowIndex)("Payment_Reference").ToString)
                                        Else
                                            Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " for " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString & " : " & dt_transactions.Rows(rowIndex)("Bill_Status").ToString)
                                        End If
                                    End If

                                ' Others bills add the Particulars column after the type and never
                                ' show a month.
                                Case "Others bill"
                                    If dt_transactions.Rows(rowIndex)("Bill_Status").ToString = "Paid" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " : " & dt_transactions.Rows(rowIndex)("Particulars").ToString & " : " & dt_transactions.Rows(rowIndex)("Payment_Reference").ToString)
                                    Else
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " : " & dt_transactions.Rows(rowIndex)("Particulars").ToString & " : " & dt_transactions.Rows(rowIndex)("Bill_Status").ToString)
                                    End If

                                ' A payment line ends at the type name, with no status or
                                ' reference after it.
                                Case "Payment"
                                    Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString)

                                ' Types not named above use the paid or status layout without a
                                ' month.
                                Case Else
                                    If dt_transactions.Rows(rowIndex)("Bill_Status").ToString = "Paid" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " : " & dt_transactions.Rows(rowIndex)("Payment_Reference").ToString)
                                    Else
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt_transactions.Rows(rowIndex)("Amount"), 2)) & vbTab & vbTab & dt_transactions.Rows(rowIndex)("Transaction_Type").ToString & " : " & dt_transactions.Rows(rowIndex)("Bill_Status").ToString)
                                    End If

                            End Select

                        Next
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        'Unpaid bills total amount
                        LoadDB("select sum(Amount) as total_unpaid from " & TableName & " where KB_ID='" & Sql_Value(My.Settings.KB_ID) & "' and Bill_Status='Unpaid' and Account_Number='" & Sql_Value(Account_Number) & "'", dt_unpaid, connection)
                        ' SUM over zero matching rows still returns one row, whose total is NULL.
                        ' The IsDBNull branch turns that into 0.00, and the Else branch covers the
                        ' case of no row coming back.
                        If dt_unpaid.Rows.Count > 0 Then
                            If IsDBNull(dt_unpaid.Rows(0)("total_unpaid")) Then
                                Dim zero As Decimal
                                zero = 0.0
                                TextBox_Total_Unpaid.Text = zero.ToString("n2")
                            Else
                                ' The sum is converted to Decimal so that "n2" gives two decimals
                                ' with group separators, such as 2,450.00.
                                Dim total As Decimal = dt_unpaid.Rows(0)("total_unpaid")
                                TextBox_Total_Unpaid.Text = total.ToString("n2")
                            End If
                        Else
                            Dim zero As Decimal
                            zero = 0.0
                            TextBox_Total_Unpaid.Text = zero.ToString("n2")
                        End If

                        'Advance Payment
                        LoadDB("Select sum(Amount) as advance_payment from " & TableName & " where KB_ID='" & Sql_Value(My.Settings.KB_ID) & "' and Account_Number='" & Sql_Value(Account_Number) & "' and Transaction_Type='Advance Payment' and Bill_Status='Unused'", dt_advance_payment, connection)
                        If dt_advance_payment.Rows.Count > 0 Then
                            If IsDBNull(dt_advance_payment.Rows(0)("advance_payment")) Then
                                Dim zero As Decimal
                                zero = 0.0
                                TextBox_Advance_Payment.Text = zero.ToString("n2")
                            Else
                                Dim total As Decimal = dt_advance_payment.Rows(0)("advance_payment")
                                TextBox_Advance_Payment.Text = total.ToString("n2")
                            End If
                        Else
                            Dim zero As Decimal
                            zero = 0.0
                            TextBox_Advance_Payment.Text = zero.ToString("n2")
                        End If

                        ' The balance is parsed back from the formatted text, and CDec accepts the
                        ' group separators that "n2" added. For example, an unpaid total of
                        ' 1,500.00 minus an advance of 200.00 gives 1,300.00, while 100.00 minus
                        ' 250.00 gives -150.00, which is a net credit.
                        Dim balance As Decimal = CDec(TextBox_Total_Unpaid.Text) - CDec(TextBox_Advance_Payment.Text)
                        TextBox_Balance.Text = balance.ToString("n2")

                        Log("Unpaid Bills Total: " & TextBox_Total_Unpaid.Text)
                        Log("Advance Payment: " & TextBox_Advance_Payment.Text)
                        Log("Balance: " & TextBox_Balance.Text)
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' These boxes are cleared so that the next account starts blank, while
                        ' TextBox_Balance keeps the last account's balance after the loop ends.
                        TextBox_Advance_Payment.Text = String.Empty
                        TextBox_Account_Number.Text = String.Empty
                        TextBox_Total_Unpaid.Text = String.Empty

                        ' Reset clears both the rows and the columns, so the next account's loads
                        ' start from empty tables.
                        dt_payment_utility.Reset()
                        dt_transactions.Reset()
                        dt_unpaid.Reset()
                        dt_tenant.Reset()
                        dt_advance_payment.Reset()
                    Else
                        ' This branch repeats the header block above but labels the section
                        ' "Details:" and prints a placeholder instead of transactions and totals.
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log(dt_hoa_name.Rows(0)("HOA_Name").ToString())
                        Log("Statement Of Account")
                        Log(" ")
                        Log("As of " & DateTime.Now.ToString)
                        Log(" ")
                        Log("Unit Number: " & Unit_Number)
                        Log("Account Number: " & Account_Number)
                        Log("Owner's Name: " & Last_Name & ", " & First_Name)
                        LoadDB("Select * from " & TableName6 & " where KB_ID='" & Sql_Value(My.Settings.KB_ID) & "' and Unit_Number='" & Sql_Value(Unit_Number) & "' and Status='Present Tenant'", dt_tenant, connection)
                        If dt_tenant.Rows.Count > 0 Then
                            Log("Tenant's Name: " & dt_tenant.Rows(0)("Last_Name").ToString & ", " & dt_tenant.Rows(0)("First_Name").ToString)
                        Else
                            Log("Tenant's Name: (no tenant)")
                        End If
                        Log(" ")
                        Log("Details:")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log("Date" & vbTab & vbTab & "Transaction" & vbTab & "        " & "Amount" & vbTab & vbTab & "Particulars")
                        Log("    " & vbTab & vbTab & "Reference")
                        Log("    " & vbTab & vbTab & "Number")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log("(No transaction record.)")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")

                        ' This is the same per-account reset as in the branch with transactions,
                        ' so an account without records does not leave tenant rows behind for the
                        ' next one.
                        dt_payment_utility.Reset()
                        dt_transactions.Reset()
                        dt_unpaid.Reset()
                        dt_tenant.Reset()
                        dt_advance_payment.Reset()
                    End If
                Else
                    ' This counter is incremented only for unticked rows, while selected_false
                    ' below is incremented for every row.
                    selected_not_true += 1
                End If
                selected_false += 1
            Next

            ' The counts are equal only when no row was ticked. With an empty grid both are 0, so
            ' the prompt still appears.
            If selected_false = selected_not_true Then
                Me.Cursor = Cursors.Default
                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", vbInformation, "AlbeLia®")
            End If

        Catch ex As Exception
            ' Any failure stops the remaining accounts, so the log may hold statements for some of
            ' the selected accounts but not the rest.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
        Finally
            ' The Finally block runs on both success and failure. Calling Close on a connection
            ' that the Catch block has already closed does nothing.
            dt_payment_utility.Dispose()
            dt_transactions.Dispose()
            dt_unpaid.Dispose()
            dt_hoa_name.Dispose()
            dt_tenant.Dispose()
            dt_advance_payment.Dispose()
            connection.Close()
        End Try
        ' Setting the cursor again here covers the normal path, where neither the prompt nor the
        ' Catch block has restored it.
        Me.Cursor = Cursors.Default

    End Sub

#End Region

#Region "BUTTON FOR BILLING STATEMENT E-MAIL"
    ''' <summary>
    ''' This handler only switches the form into billing e-mail mode: it hides the export button and
    ''' the memo panel, shows the billing panel and clears Label_ES and Label_SR.
    ''' </summary>
    Private Sub Button_Email_Billing_Click(sender As Object, e As EventArgs) Handles Button_Email_Billing.Click

        Me.Text = "Generate (AlbeLia®) - Billing Statement (E-mail)"
        Button_Export_To_Notepad.Visible = False
        Email_memo_hide()

        Email_BS_show()
        Label_ES.Text = String.Empty
        Label_SR.Text = String.Empty

    End Sub
#End Region

#Region "BUTTON FOR MEMORANDUM E-MAIL"
    ''' <summary>
    ''' This handler switches to memo mode and proposes the next memo number from the stored
    ''' counter. It does not open the connection itself, and if no association row exists for KB_ID,
    ''' the Rows(0) access throws with no local handler.
    ''' </summary>
    Private Sub Button_Email_Memo_Click(sender As Object, e As EventArgs) Handles Button_Email_Memo.Click

        Me.Text = "Generate (AlbeLia®) - Memorandum (E-mail)"
        Button_Export_To_Notepad.Visible = False

        Email_BS_hide()
        ' The log box is hidden here, but the billing button does not hide it.
        TextBox_Log.Visible = False
        Email_memo_show()

        Dim dt_memo As New DataTable
        LoadDB("Select Memo from " & TableName2 & " where KB_ID='" & Sql_Value(My.Settings.KB_ID) & "'", dt_memo, connection)
        ' A NULL counter means no memo has been numbered yet, so numbering starts at 1. Otherwise
        ' the stored value plus one is used, so a stored 7 gives 8. The integer is converted
        ' implicitly to the text box's string.
        If IsDBNull(dt_memo.Rows(0)("Memo")) Then
            TextBox_Memo_Number.Text = 1
        Else
            TextBox_Memo_Number.Text = CInt(dt_memo.Rows(0)("Memo")) + 1
        End If

        ' The date is prefilled in year-month-day form, the same format the statement lines use.
        TextBox_Date.Text = DateTime.Now.ToString("yyyy-MM-dd")
        Label_ES.Text = String.Empty
        Label_SR.Text = String.Empty

    End Sub
#End Region

    ''' <summary>
    ''' Nothing is turned into an empty string before escaping, so a missing grid value becomes an
    ''' empty quoted literal instead of throwing. EscapeString escapes quotes and backslashes so
    ''' that a value can sit inside the single-quoted literals above, but it does not apply to the
    ''' table names concatenated beside it.
    ''' </summary>
    Private Shared Function Sql_Value(value As String) As String
        Return MySqlHelper.EscapeString(If(value, String.Empty))
    End Function

End Class
