Imports System.ComponentModel
Imports MySql.Data.MySqlClient
''' <summary>
''' A password prompt that must succeed before the expense row chosen on the expenses form is
''' deleted; afterwards it restores that form's entry controls and reloads it.
''' </summary>
Public Class LoginFormExpensesDelete
    Private Sub PasswordTextBox_keypress(sender As Object, e As KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        ' Only digits, backspace and the period get through. Setting Handled to True discards any
        ' other key, so typing "a" leaves the text unchanged.
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = ".")
    End Sub
    Private Sub PasswordTextBox_Validating(sender As Object, e As CancelEventArgs) Handles PasswordTextBox.Validating
        ' Apostrophes are removed when focus leaves the box, so "12'3" becomes "123" before OK
        ' compares it with the stored password.
        PasswordTextBox.Text = PasswordTextBox.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Steps, in order: check the password for the current KB_ID, load the chosen row, reset that
    ''' bill type's monthly marker if needed, delete the row, record a log entry, then refresh the
    ''' expenses form.
    ''' </summary>
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click

        Dim dt0 = New DataTable
        Dim dt1 = New DataTable
        Dim dt2 = New DataTable
        Dim dt3 = New DataTable

        Try
            ' Every query below uses one shared connection. It is opened only when closed, and
            ' Finally closes it on every path.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' A Nothing setting becomes an empty string before escaping. Both values are escaped
            ' because they are placed inside quoted SQL literals.
            Dim kbId As String = MySqlHelper.EscapeString(If(My.Settings.KB_ID, ""))
            Dim trn As String = MySqlHelper.EscapeString(expenses.Label_TRN_To_Be_Deleted.Text)

            'PASSWORD VALIDATION
            LoadDB("Select Password from " & TableName2 & " where KB_ID='" & kbId & "'", dt0, connection)
            ' Rows(0) expects one stored row for this KB_ID. With no row, indexing throws, and
            ' Catch shows the message. The match is exact and case-sensitive.
            If PasswordTextBox.Text = dt0.Rows(0).Item("Password").ToString Then


                LoadDB("Select * from " & TableName & " where KB_ID='" & kbId & "' and Transaction_Reference_Number='" & trn & "'", dt1, connection)
                ' dt2 gets the expense's month as year-dash-month text, the same shape the marker
                ' query produces in each branch, so the two compare as plain strings and the day
                ' is ignored.
                LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as expenses_month_year from " & TableName & " where KB_ID='" & kbId & "' and Transaction_Reference_Number='" & trn & "'", dt2, connection) 'IF EXPENSES MONTH IS EQUAL TO CURRENT MONTH, EXECUTE EXPENSES UPDATE TO UPDATE THE CURRENT DATE PROPERTY IN ORDER TO NOT REPEAT THE DELETED EXPENSE   
                'MONTHLY BILLS ONLY
                If dt1.Rows(0).Item("Particulars").ToString = "Monthly Bill Payment (Electricity)" Then 'IF PARTICULAR IS ELECTRICITY
                    ' Only one branch runs, so dt3 never holds rows from a different bill type. A
                    ' Particulars value outside these six skips every branch and goes straight to
                    ' the delete.
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_Expense_Electricity, '%Y-%m') as previous_month_year_expense from " & TableName2 & " where KB_ID='" & kbId & "'", dt3, connection)
                    ' If the marker column is NULL, ToString on the DBNull gives an empty string.
                    ' That never equals a year-month value, so the marker is left alone.
                    If dt2.Rows(0).Item("expenses_month_year").ToString = dt3.Rows(0).Item("previous_month_year_expense").ToString Then 'if deleted expense month is equal to previous month of expense
                        ' The marker is set to the first day of the current month in yyyy-MM-dd
                        ' form. The same pattern repeats for each bill type, each with its own
                        ' column.
                        ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Electricity='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & kbId & "'", connection) ' update current datetime to dateadd to delete monthly bill payments
                    End If
                ElseIf dt1.Rows(0).Item("Particulars").ToString = "Monthly Bill Payment (Water)" Then
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_Expense_Water, '%Y-%m') as previous_month_year_expense from " & TableName2 & " where KB_ID='" & kbId & "'", dt3, connection)
                    If dt2.Rows(0).Item("expenses_month_year").ToString = dt3.Rows(0).Item("previous_month_year_expense").ToString Then
                        ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Water='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & kbId & "'", connection) ' update current datetime to dateadd to delete monthly bill payments
                    End If
                ElseIf dt1.Rows(0).Item("Particulars").ToString = "Monthly Bill Payment (Security)" Then
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_Expense_Security, '%Y-%m') as previous_month_year_expense from " & TableName2 & " where KB_ID='" & kbId & "'", dt3, connection)
                    If dt2.Rows(0).Item("expenses_month_year").ToString = dt3.Rows(0).Item("previous_month_year_expense").ToString Then
                        ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Security='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & kbId & "'", connection) ' update current datetime to dateadd to delete monthly bill payments
                    End If
                ElseIf dt1.Rows(0).Item("Particulars").ToString = "Monthly Bill Payment (Communication)" Then
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_Expense_Communication, '%Y-%m') as previous_month_year_expense from " & TableName2 & " where KB_ID='" & kbId & "'", dt3, connection)
                    If dt2.Rows(0).Item("expenses_month_year").ToString = dt3.Rows(0).Item("previous_month_year_expense").ToString Then
                        ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Communication='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & kbId & "'", connection) ' update current datetime to dateadd to delete monthly bill payments
                    End If
                ElseIf dt1.Rows(0).Item("Particulars").ToString = "Monthly Bill Payment (Internet)" Then
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_Expense_Internet, '%Y-%m') as previous_month_year_expense from " & TableName2 & " where KB_ID='" & kbId & "'", dt3, connection)
                    If dt2.Rows(0).Item("expenses_month_year").ToString = dt3.Rows(0).Item("previous_month_year_expense").ToString Then
                        ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Internet='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & kbId & "'", connection) ' update current datetime to dateadd to delete monthly bill payments
                    End If
                ElseIf dt1.Rows(0).Item("Particulars").ToString = "Monthly Bill Payment (CableTV)" Then
                    LoadDB("Select DATE_FORMAT(Previous_Month_Year_Expense_CableTV, '%Y-%m') as previous_month_year_expense from " & TableName2 & " where KB_ID='" & kbId & "'", dt3, connection)
                    If dt2.Rows(0).Item("expenses_month_year").ToString = dt3.Rows(0).Item("previous_month_year_expense").ToString Then
                        ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_CableTV='" & FirstDayOfMonth(Date.Now).ToString("yyyy-MM-dd") & "' where KB_ID='" & kbId & "'", connection) ' update current datetime to dateadd to delete monthly bill payments
                    End If
                End If

                ' The delete runs after any marker reset and matches on both KB_ID and TRN, so
                ' every row with that TRN under this account is removed.
                ExecuteNonQuery("delete from " & TableName & " where KB_ID='" & kbId & "' and Transaction_Reference_Number='" & trn & "'", connection) ' delete expenses
                ' Log only appends to the expenses form's text box. The next line saves that box's
                ' whole contents as one timestamped row, and the line after clears it so later
                ' entries are not saved twice.
                Log("TRN " & expenses.Label_TRN_To_Be_Deleted.Text & " " & expenses.Label_Particular_To_Be_Deleted.Text & "  EXPENSES deleted.")
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & kbId & "','" + Date.Now.ToString("yyyy-MM-dd HH:mm:ss") + "','" & MySqlHelper.EscapeString(expenses.TextBox_Log.Text) & "')", connection)
                expenses.TextBox_Log.Clear()
                MsgBox("Record deleted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                ' Close raises the Closing handler before the expenses controls are shown again.
                ' Expenses_Load is called directly with this click's sender and e to refresh the
                ' list.
                Me.Close()
                expenses.Button_Expense.Visible = True
                expenses.Textbox_Amount.Visible = True
                expenses.Label_Amount.Visible = True
                expenses.Textbox_Transaction_Date.Visible = True
                expenses.Label_Transaction_Date.Visible = True
                expenses.GroupBox_Expenses.Visible = True
                expenses.TextBox_Remarks.Visible = True
                expenses.Label_Particulars.Visible = True
                expenses.Expenses_Load(sender, e)
            Else
                ' A wrong password closes the prompt with no retry, and focus goes back to the
                ' Delete button.
                MsgBox("Wrong Password!", MsgBoxStyle.Exclamation, "AlbeLia®")
                Me.Close()
                expenses.Button_Delete.Focus()
            End If
        Catch ex As Exception
            ' Any failure ends here, including a missing password row or a missing expense row.
            ' Close on an already closed connection does nothing, so the second Close in Finally
            ' is harmless.
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            ' The four tables are disposed whether the delete succeeded, the password was wrong or
            ' an exception occurred.
            dt0.Dispose()
            dt1.Dispose()
            dt2.Dispose()
            dt3.Dispose()
            connection.Close()
        End Try
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        ' Cancel changes no data; it only closes the prompt and reloads the expenses form.
        Me.Close()
        expenses.Expenses_Load(sender, e)
    End Sub

    Private Sub LoginFormExpensesDelete_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        ' Closing by any path (OK, Cancel or the window's close button) centres the main form and
        ' restores its window state.
        Main.StartPosition = FormStartPosition.CenterScreen
        Main.WindowState = FormWindowState.Normal
    End Sub

    Private Sub LoginFormExpensesDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Remember is compared with the literal "Yes". Any other value clears the box and focuses
        ' it.
        If My.Settings.Remember = "Yes" Then
            PasswordTextBox.Text = My.Settings.Password
        Else
            PasswordTextBox.Text = String.Empty
            PasswordTextBox.Focus()
        End If
    End Sub

    Delegate Sub dLogger([str] As String)
    ''' <summary>
    ''' Log may be called from a non-UI thread. In that case it re-invokes itself through the
    ''' delegate on the text box's thread, and that second call takes the Else branch.
    ''' </summary>
    Private Sub Log(ByVal [str] As String)
        If (expenses.TextBox_Log.InvokeRequired) Then
            Dim d = New dLogger(AddressOf Me.Log)
            expenses.TextBox_Log.Invoke(d, New Object() {[str]})
        Else
            expenses.TextBox_Log.AppendText([str] & vbCrLf)
            ' After the append the text ends with a CRLF, so TextLength - 1 is at least 1. Moving
            ' the caret there and calling ScrollToCaret keeps the newest line in view.
            expenses.TextBox_Log.Select(expenses.TextBox_Log.TextLength - 1, 0)
            expenses.TextBox_Log.ScrollToCaret()
        End If
    End Sub

    Private Sub CheckBox_Show_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Show.CheckedChanged
        ' A checked box shows the password as typed; an unchecked box masks each character with an
        ' asterisk.
        If CheckBox_Show.Checked Then
            PasswordTextBox.PasswordChar = ""
        Else
            PasswordTextBox.PasswordChar = "*"
        End If
    End Sub
End Class
