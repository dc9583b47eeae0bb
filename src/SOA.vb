' Shows one unit's statement of account on a form, reading its rows from MySQL through the shared
' connection and LoadDB helper. The load handler fills the grid and works out three totals: unused
' OMI, unused advance payments and the balance. Button_Generate_SOA_Click rebuilds a printable
' text statement line by line through Log. Both handlers open the shared connection only if it is
' closed, and close it again in Finally. Every user or settings value is passed through EscapeSql
' before it is joined into SQL text.
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient

Imports EASendMail

Public Class SOA

    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer,
                                    <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer
    End Function

    ''' <summary>
    ''' A missing value becomes an empty string, so the surrounding quotes still form a valid
    ''' literal. Anything else goes through MySqlHelper.EscapeString, which escapes quote and
    ''' backslash characters so the value stays inside its single-quoted literal.
    ''' </summary>
    Private Shared Function EscapeSql(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        Return MySqlHelper.EscapeString(value)
    End Function

    ''' <summary>
    ''' Expects the caller to have set Label_Unit_Number and Textbox_Account_Number before the form
    ''' loads, because every query filters on them.
    ''' </summary>
    Private Sub SOA_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        ' An empty unit label means no row was picked, so the form explains how to pick one and
        ' closes itself without touching the database.
        If Label_Unit_Number.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("To select a particular unit for statement of account viewing, place the cursor and right-click inside the bounding lines of its corresponding row.", vbInformation, "AlbeLia®")
            Close()
        Else
            Size = New Size(1080, 700)

            Dim dt As New DataTable
            Dim dt1 As New DataTable
            Dim dt2 As New DataTable
            Dim dt4 As New DataTable
            Dim dt5 As New DataTable

            Dim AOMI As Decimal

            Try
                ' The connection is shared, so it may already be open. Opening an open connection
                ' would throw.
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If


                ' The settings row for this KB_ID decides whether OMI rows belong in the
                ' statement.
                LoadDB("select OMI from " & TableName2 & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "'", dt4, connection)

                ' Rows(0) assumes the settings row exists. With zero rows this throws, and the
                ' Catch below reports it as a connection problem.
                If dt4.Rows(0)("OMI").ToString = "Yes" Then

                    ' With OMI on, every transaction type for this unit and account is listed,
                    ' oldest first.
                    LoadDB("select Transaction_Reference_Number,Transaction_Date,Transaction_Type,Particulars,For_Month_Year,Amount,Bill_Status,Payment_Reference,Remarks from " & TableName & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Unit_Number='" & EscapeSql(Label_Unit_Number.Text) & "' and Account_Number='" & EscapeSql(Textbox_Account_Number.Text) & "' order by Transaction_Date", dt1, connection)

                    ' SUM over no matching rows gives NULL, not zero. The IsDBNull check below
                    ' turns that into 0.
                    LoadDB("select sum(Amount) as total_unused_OMI from " & TableName & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Account_Number='" & EscapeSql(Textbox_Account_Number.Text) & "' and Transaction_Type='Officer Monthly Incentive' and Bill_Status='Unused'", dt5, connection)

                    If IsDBNull(dt5.Rows(0)("total_unused_OMI")) Then
                        AOMI = 0
                    Else
                        AOMI = dt5.Rows(0)("total_unused_OMI")
                    End If

                    TextBox_AOMI.Text = AOMI.ToString("n2")

                Else

                    ' With OMI off, the same list is built, but 'Officer Monthly Incentive' rows
                    ' are filtered out and the OMI box shows text instead of a number.
                    LoadDB("select Transaction_Reference_Number,Transaction_Date,Transaction_Type,Particulars,For_Month_Year,Amount,Bill_Status,Payment_Reference,Remarks from " & TableName & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Unit_Number='" & EscapeSql(Label_Unit_Number.Text) & "' and Account_Number='" & EscapeSql(Textbox_Account_Number.Text) & "' and Transaction_Type<>'Officer Monthly Incentive' order by Transaction_Date", dt1, connection)

                    TextBox_AOMI.Text = "not applicable"
                    AOMI = 0

                End If

                ' The grid and totals are shown only when the unit has at least one listed
                ' transaction. Otherwise the user is told and the form closes.
                If dt1.Rows.Count > 0 Then

                    ' Clearing DataSource first makes the grid rebuild its columns from dt1 rather
                    ' than keep the old binding.
                    DataGridViewSOA.DataSource = Nothing
                    DataGridViewSOA.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                    DataGridViewSOA.DataSource = dt1
                    DataGridViewSOA.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                    ' The column lookups by name depend on the select list above. Renaming a
                    ' column there breaks these lines.
                    DataGridViewSOA.Columns("Amount").DefaultCellStyle.Format = "0.00"
                    DataGridViewSOA.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
                    DataGridViewSOA.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                    DataGridViewSOA.ClearSelection()
                    Dim advance_payment As Decimal

                    ' The query returns one row holding the sum of all unused advance payments.
                    LoadDB("Select sum(Amount) as advance_payment from " & TableName & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Account_Number='" & EscapeSql(Textbox_Account_Number.Text) & "' and Transaction_Type='Advance Payment' and Bill_Status='Unused'", dt2, connection)

                    ' The aggregate query always returns one row, so in practice the NULL check
                    ' decides the value. The zero-row branch is a fallback.
                    If dt2.Rows.Count > 0 Then
                        If IsDBNull(dt2.Rows(0)("advance_payment")) Then
                            advance_payment = 0
                            TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                        Else
                            advance_payment = dt2.Rows(0)("advance_payment")
                            TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                        End If
                    Else
                        advance_payment = 0
                        TextBox_Advance_Payment.Text = advance_payment.ToString("n2")
                    End If

                    Dim balance As Decimal

                    ' The balance sums all unpaid amounts for the whole account, not just this
                    ' unit, and then subtracts the unused advance payments. For example, 1,500.00
                    ' unpaid and 400.00 advance gives 1,100.00. With no unpaid rows the result is
                    ' -400.00, which shows a credit.
                    LoadDB("select sum(Amount) as total_unpaid from " & TableName & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Bill_Status='Unpaid' and Account_Number='" & EscapeSql(Textbox_Account_Number.Text) & "'", dt, connection)

                    If IsDBNull(dt.Rows(0)("total_unpaid")) Then
                        balance = 0 - advance_payment
                        Textbox_Balance.Text = balance.ToString("n2")
                    Else
                        balance = CDec(dt.Rows(0)("total_unpaid")) - advance_payment
                        Textbox_Balance.Text = balance.ToString("n2")
                    End If
                Else
                    MsgBox("No record available.", vbInformation, "AlbeLia®")
                    Me.Close()
                End If

            Catch ex As Exception
                ' The cursor is reset before the message box so the user does not see a wait
                ' cursor while reading the error.
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                connection.Close()

            Finally
                ' Finally runs after both success and failure, so the tables are freed and the
                ' connection closed either way. Closing an already closed connection does nothing.
                dt.Dispose()
                dt1.Dispose()
                dt2.Dispose()
                dt4.Dispose()
                dt5.Dispose()

                connection.Close()
            End Try
        End If
        ' Reached on every path, including the early close when no unit was picked.
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Delegate used so Log can pass itself to Control.Invoke.
    ''' </summary>
    Delegate Sub dLogger(ByVal str As String)

    ' write to log textbox '
    Private Sub Log(ByVal str As String)
        ' When called from a thread other than the one that owns TextBox_Log, the call is sent to
        ' the UI thread through Invoke, which waits until the same method has run there.
        If (TextBox_Log.InvokeRequired) Then

            Dim syncLog As New dLogger(AddressOf Log)
            TextBox_Log.Invoke(syncLog, New Object() {(str)})

        Else

            TextBox_Log.AppendText(str & vbNewLine)
            ' Putting the caret at the end and scrolling keeps the newest line in view.
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            TextBox_Log.ScrollToCaret()
        End If
    End Sub

    ''' <summary>
    ''' Builds the statement in TextBox_Log and also refreshes the advance, unpaid and balance
    ''' boxes. Log clears the box first, so each click starts a fresh statement.
    ''' </summary>
    Private Sub Button_Generate_SOA_Click(sender As Object, e As EventArgs) Handles Button_Generate_SOA.Click

        Dim dt As New DataTable
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        Dim dt3 As New DataTable
        Dim dt4 As New DataTable
        Dim dt5 As New DataTable

        TextBox_Log.Clear()

        Try

            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Loads every transaction for the account, with no unit filter. Whether any rows come
            ' back decides between the detailed statement and the short "no unpaid bill" one.
            LoadDB("select * from " & TableName & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Account_Number='" & EscapeSql(Textbox_Account_Number.Text) & "'", dt1, connection)

            If dt1.Rows.Count > 0 Then

                ' Like the load handler, this needs the settings row to exist, because HOA_Name is
                ' read from Rows(0).
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "'", dt4, connection)

                Log(dt4.Rows(0)("HOA_Name").ToString)
                Log("Statement of Account")
                Log(" ")
                Log("As of " + DateTime.Now.ToString)
                Log(" ")
                Log("Unit Number: " + dt1.Rows(0)("Unit_Number").ToString)
                Log("Account Number: " + dt1.Rows(0)("Account_Number").ToString)
                ' Owner details are taken from the first transaction row, not from the form's name
                ' boxes.
                Log("Owner's Name: " + dt1.Rows(0)("Last_Name").ToString + ", " + dt1.Rows(0)("First_Name").ToString)

                ' Only the first 'Present Tenant' row for the unit is printed. If there are none,
                ' the text "(no tenant)" is printed instead.
                LoadDB("Select * from " & TableName6 & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Unit_Number='" & EscapeSql(Label_Unit_Number.Text) & "' and Status='Present Tenant'", dt5, connection)

                If dt5.Rows.Count > 0 Then
                    Log("Tenant's Name:   " + dt5.Rows(0)("Last_Name").ToString + ", " + dt5.Rows(0)("First_Name").ToString)
                Else
                    Log("Tenant's Name: (no tenant)")
                End If

                Log(" ")
                Log("Details:")
                Log("------------------------------------------------------------------------------------------------------------------------------------------")
                Log("Date" & Chr(9) & Chr(9) & "Transaction" & Chr(9) & "        Amount" & Chr(9) & Chr(9) & "Particulars")
                Log("                                Reference")
                Log("                                Number")
                Log("------------------------------------------------------------------------------------------------------------------------------------------")

                ' DateTimePickerTD and DateTimePickerFMY are used as holders for each row's dates,
                ' so their values change as the loop runs.
                For i As Integer = 0 To dt1.Rows.Count - 1

                    DateTimePickerTD.Value = CDate(dt1.Rows(i)("Transaction_Date"))

                    ' A row without a For_Month_Year falls back to its transaction date, so the
                    ' month column is never empty.
                    If IsDBNull(dt1.Rows(i)("For_Month_Year")) Then
                        DateTimePickerFMY.Value = CDate(dt1.Rows(i)("Transaction_Date"))
                    Else
                        DateTimePickerFMY.Value = CDate(dt1.Rows(i)("For_Month_Year"))
                    End If

                    ' Payment rows always show the month they were paid, whatever For_Month_Year
                    ' holds.
                    If dt1.Rows(i)("Transaction_Type") = "Payment" Then
                        DateTimePickerFMY.Value = CDate(dt1.Rows(i)("Transaction_Date"))
                    End If

                    ' Each amount is formatted with two decimals and right-aligned in 14
                    ' characters. For example, 1234.5 becomes "1,234.50" with six leading spaces,
                    ' so the tab-separated columns line up.
                    Log(DateTimePickerTD.Value.ToString("yyyy-MM-dd").ToString + Chr(9) + dt1.Rows(i)("Transaction_Reference_Number").ToString + Chr(9) + String.Format("{0,14}", FormatNumber(dt1.Rows(i)("Amount"), 2)) + Chr(9) + Chr(9) + dt1.Rows(i)("Transaction_Type").ToString + " : " + DateTimePickerFMY.Value.ToString("yyyy-MM").ToString)

                Next

                Log("------------------------------------------------------------------------------------------------------------------------------------------")

                Dim balance As Decimal
                Dim advance_payment As Decimal
                Dim total_unpaid As Decimal

                ' The unpaid total is the same whole-account sum the load handler uses.
                LoadDB("select sum(Amount) as total_unpaid from " & TableName & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Bill_Status='Unpaid' and Account_Number='" & EscapeSql(Textbox_Account_Number.Text) & "'", dt, connection)

                ' Here the advance payment comes from the Advance_Payment column of TableName1 for
                ' the account, not from summing 'Advance Payment' transactions as the load handler
                ' does. Rows(0) needs that account row to exist.
                LoadDB("select Advance_Payment from " & TableName1 & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Account_Number='" & EscapeSql(Textbox_Account_Number.Text) & "'", dt2, connection)

                If IsDBNull(dt2.Rows(0)("Advance_Payment")) Then
                    advance_payment = 0
                Else
                    advance_payment = dt2.Rows(0)("Advance_Payment")
                End If

                TextBox_Advance_Payment.Text = advance_payment.ToString("n2")

                ' A NULL sum means nothing is unpaid. Then the balance is just the negative of the
                ' advance, for example 0 - 250.00 = -250.00.
                If IsDBNull(dt.Rows(0)("total_unpaid")) Then
                    total_unpaid = 0
                    balance = 0 - advance_payment
                    TextBox_Total_Unpaid.Text = total_unpaid.ToString("n2")
                    Textbox_Balance.Text = balance.ToString("n2")
                Else
                    total_unpaid = dt.Rows(0)("total_unpaid")
                    balance = CDec(dt.Rows(0)("total_unpaid")) - advance_payment
                    TextBox_Total_Unpaid.Text = total_unpaid.ToString("n2")
                    Textbox_Balance.Text = balance.ToString("n2")
                End If

                ' The footer reads the text boxes just filled above, so the printed totals match
                ' the form exactly.
                Log("Total Advance Payment: " + TextBox_Advance_Payment.Text)
                Log("Total Unpaid Bills: " + TextBox_Total_Unpaid.Text)
                Log("Total Balance: " + Textbox_Balance.Text)
                Log(" ")
                Log(" ")
                Log("Verified by:_______________________                  Received by:_______________________")
            Else

                ' With no transactions, the header uses the form's own fields because there is no
                ' transaction row to read from.
                LoadDB("Select * from " & TableName2 & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "'", dt4, connection)

                Log(dt4.Rows(0)("HOA_Name").ToString)
                Log("Statement of Account")
                Log(" ")
                Log("As of " + DateTime.Now.ToString)
                Log(" ")
                Log("Unit Number: " + Label_Unit_Number.Text)
                Log("Account Number: " + Textbox_Account_Number.Text)
                Log("Owner's Name: " + Textbox_Last_Name.Text + ", " + Textbox_First_Name.Text)

                ' The same tenant lookup as the detailed branch, so both statement versions show a
                ' tenant line.
                LoadDB("Select * from " & TableName6 & " where KB_ID='" & EscapeSql(My.Settings.KB_ID) & "' and Unit_Number='" & EscapeSql(Label_Unit_Number.Text) & "' and Status='Present Tenant'", dt5, connection)

                If dt5.Rows.Count > 0 Then
                    Log("Tenant's Name:   " + dt5.Rows(0)("Last_Name").ToString + ", " + dt5.Rows(0)("First_Name").ToString)
                Else
                    Log("Tenant's Name: (no tenant)")
                End If

                Log(" ")
                Log(" ")
                Log("------------------------------------------------------------------------------------------------------------------------------------------")
                Log("(No unpaid bill. Thank you.)")
                Log("------------------------------------------------------------------------------------------------------------------------------------------")
                Log(" ")
                Log(" ")
                Log("Verified by:_______________________                  Received by:_______________________")
            End If

        Catch ex As Exception
            ' Any failure, including a missing settings or account row, ends up here. The
            ' statement text may then be only partly written.
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()

        Finally
            dt1.Dispose()
            dt2.Dispose()
            dt3.Dispose()
            dt4.Dispose()
            dt5.Dispose()

            ' Closing here gives the load handler and later clicks the same closed starting state
            ' that their open checks expect.
            connection.Close()
        End Try
    End Sub

End Class
