' For each ticked row of the generate grid, this handler builds a plain-text statement of account
' and writes it to a text file under a dated folder in My Documents. It then lists the file names
' it produced. It opens the shared connection and loads the association row once into dt4. For
' every selected account it loads the transactions into dt2 and the TableName5 rows into dt,
' composes the header, tenant line, transaction lines and totals, and saves the current
' TextBox_Log text as that account's file. Each file holds only its own account because the log
' box is cleared after every grid row. The totals pass through the total and advance textboxes and
' are parsed back to compute the balance.
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports System.IO
Imports EASendMail

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Nothing here depends on the date-range radio buttons. Every data table, including dt4, is
    ''' disposed and the connection closed in Finally, whether the run completes or fails.
    ''' </summary>
    Private Sub Button_Generate_SOA_Click(sender As Object, e As EventArgs) Handles Button_Generate_SOA.Click
        ' unselected and total count grid rows and are never reset between the two loops, so both
        ' loops add to them. y counts ticked rows in the second loop only and is the number
        ' reported to the user.
        Dim unselected, total, y As Integer
        Me.Cursor = Cursors.WaitCursor

        Me.Text = "Generate (AlbeLia®) - Statement Of Account (To file)"
        TextBox_To_Notepad.Text = "Statement Of Account File"
        Button_Export_To_Notepad.Visible = True
        Email_BS_hide()
        Email_memo_hide()
        ' All ten period options are unchecked so that none stays selected while the
        ' file-generation mode is shown.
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
        Dim account_number, last_name, first_name, unit_number As String
        ' dt4 holds the association row for the whole run. The other five tables are reused for
        ' each account and emptied with Reset after each one.
        Dim dt, dt2, dt3, dt4, dt5, dt6 As New DataTable
        ' Clearing here keeps any earlier text out of the first account's file, because the file
        ' body is whatever TextBox_Log holds.
        TextBox_Log.Clear()
        Try
            ' The connection is opened only when it is Closed. Finally closes it again, so every
            ' click starts from this check.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Only Rows(0) of dt4 is read later. If no row matches KB_ID, that read raises an
            ' exception, which ends the run in Catch with a message box.
            LoadDB("Select * from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt4, connection)
            Dim x As Integer

            For Each dr As DataGridViewRow In Me.DataGridView_Generate.Rows
                If dr.Cells("Selected").Value = True Then
                    account_number = dr.Cells("Account_Number").Value
                    last_name = dr.Cells("Last_name").Value
                    first_name = dr.Cells("First_Name").Value
                    unit_number = dr.Cells("Unit_Number").Value
                    ' dt2 receives the account's transaction rows and decides which branch below
                    ' is used. dt receives the TableName5 rows that HasVehicles inspects for
                    ' parking lines.
                    LoadDB("select * from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(account_number) & "'", dt2, connection)
                    LoadDB("select * from " & TableName5 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(account_number) & "'", dt, connection)
                    ' Accounts with transactions get a transaction list and totals. Accounts
                    ' without any get the same header, a "(No transaction record.)" line and no
                    ' totals.
                    If dt2.Rows.Count > 0 Then

                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log(dt4.Rows(0).Item("HOA_Name").ToString)
                        Log("Statement Of Account")
                        Log(" ")
                        ' Date.Now.ToString uses the current culture's date and time format,
                        ' unlike the fixed yyyy-MM-dd formats used for transaction lines and
                        ' folder names.
                        Log("As of " & Date.Now.ToString)
                        Log(" ")
                        Log("Unit Number: " & unit_number)
                        Log("Account Number: " & account_number)
                        Log("Owner's Name: " & last_name & ", " & first_name)
                        ' Only the first matching 'Present Tenant' row for the unit is printed;
                        ' any further matches are ignored.
                        LoadDB("Select * from " & TableName6 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Unit_Number='" & MySqlHelper.EscapeString(unit_number) & "' and Status='Present Tenant'", dt6, connection)
                        If dt6.Rows.Count > 0 Then
                            Log("Tenant's Name: " & dt6.Rows(0).Item("Last_Name").ToString & ", " & dt6.Rows(0).Item("First_Name").ToString)
                        Else
                            Log("Tenant's Name: (no tenant)")
                        End If
                        Log(" ")
                        Log("Transactions:")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' The column heading spans three log lines so that "Transaction Reference
                        ' Number" stacks under its column.
                        Log("Date" & vbTab & vbTab & "Transaction" & vbTab & "        " & "Amount" & vbTab & vbTab & "Particulars")
                        Log("    " & vbTab & vbTab & "Reference")
                        Log("    " & vbTab & vbTab & "Number")
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' Rows are printed in the order the query returns them, since the select
                        ' has no ORDER BY.
                        For x = 0 To dt2.Rows.Count - 1
                            ' The two date pickers act only as holders for the transaction date
                            ' and the billing month-year that the lines below format.
                            DateTimePickerTD.Value = CDate(dt2.Rows(x).Item("Transaction_Date"))
                            ' When For_Month_Year is null, the billing month falls back to the
                            ' transaction's own date.
                            If IsDBNull(dt2.Rows(x).Item("For_Month_Year")) Then
                                DateTimePickerFMY.Value = CDate(dt2.Rows(x).Item("Transaction_Date"))
                            Else
                                DateTimePickerFMY.Value = CDate(dt2.Rows(x).Item("For_Month_Year"))
                            End If
                            ' For Payment rows the month-year is forced to the transaction date,
                            ' whatever For_Month_Year holds.
                            If dt2.Rows(x).Item("Transaction_Type") = "Payment" Then
                                DateTimePickerFMY.Value = CDate(dt2.Rows(x).Item("Transaction_Date"))
                            End If
                            ' Every line starts with the date as yyyy-MM-dd, a tab, the reference
                            ' number, a tab and the amount. The amount is right-aligned in 14
                            ' characters with two decimals: 1234.5 becomes "1,234.50", padded with
                            ' 6 leading spaces. The transaction type then picks what follows.
                            Select Case dt2.Rows(x).Item("Transaction_Type").ToString
                                ' Paid bills show the billing month and the payment reference.
                                ' Used bills drop the month and show the payment reference. Any
                                ' other status shows the month and the status itself.
                                Case "Water bill", "Electricity bill", "Monthly Dues bill", "Officer Monthly Incentive"
                                    If dt2.Rows(x).Item("Bill_Status").ToString = "Paid" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " for " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString & " : " & dt2.Rows(x).Item("Payment_Reference").ToString)
                                    ElseIf dt2.Rows(x).Item("Bill_Status").ToString = "Used" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " : " & dt2.Rows(x).Item("Payment_Reference").ToString)
                                    Else
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " for " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString & " : " & dt2.Rows(x).Item("Bill_Status").ToString)
                                    End If
                                ' Advance Payment and Discount lines never show a billing month.
                                ' They end with the payment reference when Used and with
                                ' Bill_Status otherwise.
                                Case "Advance Payment", "Discount"
                                    If dt2.Rows(x).Item("Bill_Status").ToString = "Used" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " : " & dt2.Rows(x).Item("Payment_Reference").ToString)
                                    Else
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " : " & dt2.Rows(x).Item("Bill_Status").ToString)
                                    End If
                                Case "Parking Fee bill"
                                    ' Parking fee rows are printed only when the account has a
                                    ' TableName5 row whose Vehicles value is above zero.
                                    If HasVehicles(dt) Then
                                        ' When no vehicle row qualifies, the bill gets no line at
                                        ' all. An Unpaid parking bill still adds to the Unpaid
                                        ' Bills Total, because that sum does not filter on
                                        ' transaction type.
                                        If dt2.Rows(x).Item("Bill_Status").ToString = "Paid" Then
                                            Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " for " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString & " : " & dt2.Rows(x).Item("Payment_Reference").ToString)
                                        Else
                                            Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " for " & DateTimePickerFMY.Value.ToString("yyyy-MM").ToString & " : " & dt2.Rows(x).Item("Bill_Status").ToString)
                                        End If
                                    End If
                                ' Others bill lines insert the Particulars text between the type
                                ' and the reference or status.
                                Case "Others bill"
                                    If dt2.Rows(x).Item("Bill_Status").ToString = "Paid" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " : " & dt2.Rows(x).Item("Particulars").ToString & " : " & dt2.Rows(x).Item("Payment_Reference").ToString)
                                    Else
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " : " & dt2.Rows(x).Item("Particulars").ToString & " : " & dt2.Rows(x).Item("Bill_Status").ToString)
                                    End If
                                ' Payment lines end right after the type, with no reference or
                                ' status.
                                Case "Payment"
                                    Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString)
                                ' Any type not listed above prints the payment reference when Paid
                                ' and the status otherwise, with no billing month.
                                Case Else
                                    If dt2.Rows(x).Item("Bill_Status").ToString = "Paid" Then
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " : " & dt2.Rows(x).Item("Payment_Reference").ToString)
                                    Else
                                        Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString & vbTab & dt2.Rows(x).Item("Transaction_Reference_Number").ToString & vbTab & String.Format("{0,14}", FormatNumber(dt2.Rows(x).Item("Amount"), 2)) & vbTab & vbTab & dt2.Rows(x).Item("Transaction_Type").ToString & " : " & dt2.Rows(x).Item("Bill_Status").ToString)
                                    End If
                            End Select
                        Next
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        'unpaid bill total
                        LoadDB("select sum(Amount) as total_unpaid from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Bill_Status='Unpaid' and Account_Number='" & MySqlHelper.EscapeString(account_number) & "'", dt3, connection)
                        ' SUM over no matching rows still returns one row whose value is NULL, so
                        ' the DBNull branch is how an account with no unpaid bills shows 0.00.
                        If dt3.Rows.Count > 0 Then
                            If IsDBNull(dt3.Rows(0).Item("total_unpaid")) Then
                                Dim total_unpaid As Decimal = 0.0
                                TextBox_Total_Unpaid.Text = total_unpaid.ToString("n2")
                            Else
                                Dim total_unpaid As Decimal = dt3.Rows(0).Item("total_unpaid")
                                TextBox_Total_Unpaid.Text = total_unpaid.ToString("n2")
                            End If
                        Else
                            Dim total_unpaid As Decimal = 0.0
                            TextBox_Total_Unpaid.Text = total_unpaid.ToString("n2")
                        End If
                        ' All Unused advance payment rows for the account are summed into one
                        ' returned row, which enters the balance.
                        LoadDB("Select sum(Amount) as advance_payment from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Account_Number='" & MySqlHelper.EscapeString(account_number) & "' and Transaction_Type='Advance Payment' and Bill_Status='Unused'", dt5, connection)
                        ' Same null handling as the unpaid total: no Unused advance payments shows
                        ' as 0.00.
                        If dt5.Rows.Count > 0 Then
                            If IsDBNull(dt5.Rows(0).Item("advance_payment")) Then
                                Dim advance_payment As Decimal = 0.0
                                TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                            Else
                                Dim advance_payment As Decimal = dt5.Rows(0).Item("advance_payment")
                                TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                            End If
                        Else
                            Dim advance_payment As Decimal = 0.0
                            TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                        End If
                        ' The balance is computed from the two n2-formatted texts parsed back with
                        ' CDec. For example, "1,500.00" minus "200.50" gives 1,299.50. If the
                        ' advance exceeds the unpaid total the balance goes negative, so 100 minus
                        ' 250 gives -150.00.
                        Dim balance As Decimal = CDec(TextBox_Total_Unpaid.Text) - CDec(TextBox_Advance_Payment.Text)
                        TextBox_Balance.Text = balance.ToString("n2")
                        Log("Unpaid Bills Total: " & TextBox_Total_Unpaid.Text)
                        Log("Advance Payment: " & TextBox_Advance_Payment.Text)
                        Log("Balance: " & TextBox_Balance.Text)
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        ' These boxes are emptied so the next account cannot show stale values.
                        ' TextBox_Balance is not cleared and keeps the last computed balance.
                        TextBox_Advance_Payment.Text = String.Empty
                        TextBox_Account_Number.Text = String.Empty
                        TextBox_Total_Unpaid.Text = String.Empty
                        ' Reset drops both rows and columns, so each table is empty before it is
                        ' filled again for the next account.
                        dt.Reset()
                        dt2.Reset()
                        dt3.Reset()
                        dt6.Reset()
                        dt5.Reset()

                        Dim SOA_folder As String
                        ' Statements go to a folder named for today's date, so runs on different
                        ' days land in separate folders.
                        SOA_folder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\Statement_Of_Account\" & Date.Now.ToString("yyyy-MM-dd"))
                        ' Directory.CreateDirectory also creates any missing parent folders along
                        ' the path.
                        If Not IO.Directory.Exists(SOA_folder) Then
                            System.IO.Directory.CreateDirectory(SOA_folder)
                        End If
                        Dim SOA_filename As String
                        ' The name is built only from owner names and unit number. Two selected
                        ' rows with the same three values write the same file, and the later row's
                        ' text replaces the earlier one.
                        SOA_filename = IO.Path.Combine(SOA_folder, last_name & "_" & first_name & "_Unit_No._" & unit_number & ".txt")
                        If IO.File.Exists(SOA_filename) = False Then
                            IO.File.Create(SOA_filename).Dispose()
                        End If
                        ' Opening with append False truncates the file, so a second run on the
                        ' same day replaces each earlier statement instead of adding to it.
                        Dim objWriter As New System.IO.StreamWriter(SOA_filename, False)
                        ' WriteLine adds one trailing line break after the whole log text.
                        objWriter.WriteLine(TextBox_Log.Text)
                        objWriter.Close()
                    Else
                        ' The header here matches the transaction branch, but the section is
                        ' titled "Details:" and the total textboxes are not touched.
                        Log("-------------------------------------------------------------------------------------------------------------------------------")
                        Log(dt4.Rows(0).Item("HOA_Name").ToString)
                        Log("Statement Of Account")
                        Log(" ")
                        Log("As of " & Date.Now.ToString)
                        Log(" ")
                        Log("Unit Number: " & unit_number)
                        Log("Account Number: " & account_number)
                        Log("Owner's Name: " & last_name & ", " & first_name)
                        LoadDB("Select * from " & TableName6 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Unit_Number='" & MySqlHelper.EscapeString(unit_number) & "' and Status='Present Tenant'", dt6, connection)
                        If dt6.Rows.Count > 0 Then
                            Log("Tenant's Name: " & dt6.Rows(0).Item("Last_Name").ToString & ", " & dt6.Rows(0).Item("First_Name").ToString)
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
                        ' The tables are reset here too, even though dt3 and dt5 were not filled
                        ' in this branch, so every account starts from empty tables.
                        dt.Reset()
                        dt2.Reset()
                        dt3.Reset()
                        dt6.Reset()
                        dt5.Reset()

                        ' The folder and file naming are the same as in the transaction branch, so
                        ' both kinds of statement end up side by side.
                        Dim SOA_folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\Statement_Of_Account\" & Date.Now.ToString("yyyy-MM-dd"))
                        If Not IO.Directory.Exists(SOA_folder) Then
                            System.IO.Directory.CreateDirectory(SOA_folder)
                        End If
                        Dim SOA_filename As String = IO.Path.Combine(SOA_folder, last_name & "_" & first_name & "_Unit_No._" & unit_number & ".txt")
                        If IO.File.Exists(SOA_filename) = False Then
                            IO.File.Create(SOA_filename).Dispose()
                        End If
                        Dim objWriter As New System.IO.StreamWriter(SOA_filename, False)
                        objWriter.WriteLine(TextBox_Log.Text)
                        objWriter.Close()

                    End If
                Else
                    ' Unticked rows are only counted; they are used to detect a run where nothing
                    ' was selected.
                    unselected = unselected + 1
                End If
                total = total + 1
                ' Clearing after every row, selected or not, is what limits each file to one
                ' account's lines.
                TextBox_Log.Clear()
            Next

            ' total equals unselected only when no row was ticked. The cursor is reset first so
            ' the message box does not appear under the wait cursor.
            If total = unselected Then
                Me.Cursor = Cursors.Default
                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", MsgBoxStyle.Information, "AlbeLia®")
                TextBox_Log.Clear()
            End If
            TextBox_Log.Clear()

            ' This second pass reports file names rebuilt from the grid and does not check the
            ' disk. It can only be reached when every write in the first pass finished, because
            ' any exception jumps to Catch and leaves the sub.
            For Each dr As DataGridViewRow In Me.DataGridView_Generate.Rows
                If dr.Cells("Selected").Value = True Then
                    last_name = dr.Cells("Last_name").Value
                    first_name = dr.Cells("First_Name").Value
                    unit_number = dr.Cells("Unit_Number").Value
                    Log(last_name & "_" & first_name & "_Unit_No._" & unit_number & ".txt")
                    y = y + 1
                Else
                    unselected = unselected + 1
                End If
                total = total + 1
            Next

            Dim stringFolder As String
            ' The reported folder is built the same way as the folder the files were written to.
            stringFolder = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\Statement_Of_Account\" & Date.Now.ToString("yyyy-MM-dd"))
            Log("")
            Log(y.ToString & " account/s successfully generated with Statement Of Account file and saved in: ")
            Log("")
            Log(stringFolder)
            ' The counters double across both loops. With three rows and none ticked they end at 6
            ' and 6, so the summary is cleared. With one of three ticked they end at 6 and 4, so
            ' the summary stays.
            If total = unselected Then
                TextBox_Log.Clear()
            End If

        Catch ex As Exception
            ' Any failure, from the database or the file system, lands here with the same message
            ' and hint text. Exit Sub still runs Finally before returning.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            ' Finally runs on both the normal and the Catch path, so the tables are always
            ' disposed and the connection is closed after every click.
            dt.Dispose()
            dt2.Dispose()
            dt3.Dispose()
            dt4.Dispose()
            dt6.Dispose()
            dt5.Dispose()
            connection.Close()
        End Try
        ' This line is reached only on success; the Catch path has already restored the cursor
        ' itself.
        Me.Cursor = Cursors.Default
    End Sub

End Class
