' A Windows Forms dialog takes a payment for one unit's account. On load it checks that unpaid
' bills exist, fills a runtime CheckedListBox with them and shows the account's full history in
' DataGridViewPay. The user checks bills and presses Compute, which sums them and subtracts the
' unused advance payments and, when the OMI setting is "Yes", the unused officer incentives; an
' optional discount is subtracted later. Those totals live in shared fields, and Button_Pay_Click
' compares them with the cash entered before calling Button_Paid_Click, which writes the payment,
' bill, discount, credit and log rows through the shared connection. The steps must run in the
' order load, check, compute, optional discount, enter cash, pay, because each one reads fields
' the one before it set.
Imports System.ComponentModel
Imports System.Net.Mail
Imports EASendMail
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices

Public Class Payment
    ''' <summary>
    ''' The nine _Ram fields hold a copy of the row last right-clicked in DataGridViewPay, with
    ''' every cell stored as text, and DataGridViewPay_CellMouseDown fills them.
    ''' </summary>
    Dim Transaction_Reference_Number_Ram As String
    Dim Transaction_Date_Ram As String
    Dim Transaction_Type_Ram As String
    Dim Particulars_Ram As String
    Dim For_Month_Year_Ram As String
    Dim Amount_Ram As String
    Dim Bill_Status_Ram As String
    Dim Payment_Reference_Ram As String
    Dim Discount_Ram As String
    Dim Remarks_Ram As String
    ''' <summary>
    ''' Created at run time by CreateCheckedlistBox. Its DataSource is the table built in
    ''' BindCheckedlistBox, so each checked item is a DataRowView.
    ''' </summary>
    Dim chkListBox As CheckedListBox
    ''' <summary>
    ''' The discount text as accepted by Button_Discount_Accept_Click, after an empty or lone "."
    ''' has been turned into "0".
    ''' </summary>
    Dim discount_entered As String
    ''' <summary>
    ''' The sum of the account's Unused "Advance Payment" rows, read by Button_Compute_Click. It is
    ''' 0 when there are none.
    ''' </summary>
    Dim advance_pay As Decimal
    ''' <summary>
    ''' The cash left over after the net total is covered. Button_Pay_Click sets it, and
    ''' Button_Paid_Click stores it as a new Unused advance payment when it is above zero.
    ''' </summary>
    Dim new_advance_pay As Decimal
    ''' <summary>
    ''' The net amount due: selected bills minus advance payments minus unused incentives minus any
    ''' accepted discount.
    ''' </summary>
    Dim total_needed_cash As Decimal
    ''' <summary>
    ''' The sum of the Amount_Filtered values of the checked list items, set by
    ''' Button_Compute_Click.
    ''' </summary>
    Dim total_selected_unpaid_bill As Decimal
    ''' <summary>
    ''' The sum of the account's Unused "Officer Monthly Incentive" rows. It is 0 when the OMI
    ''' setting is not "Yes" or there are no such rows.
    ''' </summary>
    Dim total_unused_officer_incentive As Decimal
    Dim total_discount As Decimal
    ''' <summary>
    ''' The raw text of TextBox_Money at the moment Pay is pressed. Button_Paid_Click reads this
    ''' field rather than the text box.
    ''' </summary>
    Dim t_money As String
    ''' <summary>
    ''' Button_Paid_Click sets this to True only after every write and the log insert have
    ''' succeeded. Button_Pay_Click reads it to decide whether to report success and close the form.
    ''' </summary>
    Dim payment_recorded As Boolean

    ''' <summary>
    ''' The Win32 SendMessage call, with lParam marshalled as a UTF-16 string. It is used only with
    ''' message 0x1501 to set the grey hint text a text box shows while it is empty.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer

    ''' <summary>
    ''' The key is kept when it is a backspace, a separator such as a space, a letter, a digit or
    ''' one of the four characters named below. Setting Handled to True drops any other key, so
    ''' apostrophes and other punctuation cannot be typed.
    ''' </summary>
    Private Sub Textbox_Particulars_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_Particulars.KeyPress
        e.Handled = Not e.KeyChar = Chr(8) And
                    Not Char.IsSeparator(e.KeyChar) And
                    Not Char.IsLetter(e.KeyChar) And
                    Not Char.IsDigit(e.KeyChar) And
                    Not Asc(e.KeyChar) = 241 And
                    Not Asc(e.KeyChar) = 95 And
                    Not Asc(e.KeyChar) = 209 And
                    Not Asc(e.KeyChar) = 46 'Underscore_Ñ_ñ_.
    End Sub
    ''' <summary>
    ''' Strips apostrophes when focus leaves, before the text can reach the SQL strings, which wrap
    ''' their values in '.
    ''' </summary>
    Private Sub Textbox_Particulars_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Particulars.Validating
        TextBox_Particulars.Text = TextBox_Particulars.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' Uses the same key filter as the Particulars box.
    ''' </summary>
    Private Sub Textbox_Remarks_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox_Remarks.KeyPress
        e.Handled = Not e.KeyChar = Chr(8) And
                    Not Char.IsSeparator(e.KeyChar) And
                    Not Char.IsLetter(e.KeyChar) And
                    Not Char.IsDigit(e.KeyChar) And
                    Not Asc(e.KeyChar) = 241 And
                    Not Asc(e.KeyChar) = 95 And
                    Not Asc(e.KeyChar) = 209 And
                    Not Asc(e.KeyChar) = 46 'Underscore_Ñ_ñ_.
    End Sub
    ''' <summary>
    ''' Strips apostrophes when focus leaves, like the other Validating handlers.
    ''' </summary>
    Private Sub Textbox_Remarks_Validating(sender As Object, e As CancelEventArgs) Handles Textbox_Remarks.Validating
        Textbox_Remarks.Text = Textbox_Remarks.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' Turns the box into a two-decimal amount field that accepts only digits, one dot and
    ''' backspace.
    ''' </summary>
    Private Sub Textbox_Amount_Selected_keypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox_Amount_Selected.KeyPress
        ' Rejects every key except backspace, digits and ".". Backspace passes here and is never
        ' blocked by the checks below.
        If Not e.KeyChar = vbBack And Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." Then
            e.Handled = True
            Exit Sub
        End If
        ' A second dot is refused. With "12.5" already present, typing "." is dropped.
        If e.KeyChar = "." And Not Textbox_Amount_Selected.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Exit Sub
        End If
        ' A first dot is always accepted wherever the caret is, so "123" can become "1.23".
        If e.KeyChar = "." Then
            e.Handled = False
        Else
            If Char.IsDigit(e.KeyChar) Then
                If Not Textbox_Amount_Selected.Text.IndexOf(".") = -1 Then
                    ' Only a caret after the dot is limited. With "12.34" the dot is at 2 and
                    ' 2 + 3 = 5 equals the length, so no further decimal digit is accepted, while
                    ' digits before the dot still are.
                    If Textbox_Amount_Selected.SelectionStart > Textbox_Amount_Selected.Text.IndexOf(".") AndAlso Textbox_Amount_Selected.Text.Length >= Textbox_Amount_Selected.Text.IndexOf(".") + 3 Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Strips apostrophes when focus leaves. The key filter already blocks them, so this mainly
    ''' catches pasted text.
    ''' </summary>
    Private Sub Textbox_Amount_Selected_Validating(sender As Object, e As CancelEventArgs) Handles Textbox_Amount_Selected.Validating
        Textbox_Amount_Selected.Text = Textbox_Amount_Selected.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' Applies the same two-decimal rules as Textbox_Amount_Selected_keypress to the discount box.
    ''' </summary>
    Private Sub Textbox_Discount_keypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_Discount.KeyPress
        If Not e.KeyChar = vbBack And Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." Then
            e.Handled = True
            Exit Sub
        End If
        If e.KeyChar = "." And Not TextBox_Discount.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Exit Sub
        End If
        If e.KeyChar = "." Then
            e.Handled = False
        Else
            If Char.IsDigit(e.KeyChar) Then
                If Not TextBox_Discount.Text.IndexOf(".") = -1 Then
                    If TextBox_Discount.SelectionStart > TextBox_Discount.Text.IndexOf(".") AndAlso TextBox_Discount.Text.Length >= TextBox_Discount.Text.IndexOf(".") + 3 Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Strips apostrophes from the discount text when focus leaves.
    ''' </summary>
    Private Sub Textbox_Discount_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Discount.Validating
        TextBox_Discount.Text = TextBox_Discount.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' Applies the same two-decimal rules to the cash-received box, whose text Button_Pay_Click
    ''' later parses with CDec.
    ''' </summary>
    Private Sub Textbox_Money_keypress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_Money.KeyPress
        If Not e.KeyChar = vbBack And Not Char.IsDigit(e.KeyChar) And Not e.KeyChar = "." Then
            e.Handled = True
            Exit Sub
        End If
        If e.KeyChar = "." And Not TextBox_Money.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Exit Sub
        End If
        If e.KeyChar = "." Then
            e.Handled = False
        Else
            If Char.IsDigit(e.KeyChar) Then
                If Not TextBox_Money.Text.IndexOf(".") = -1 Then
                    If TextBox_Money.SelectionStart > TextBox_Money.Text.IndexOf(".") AndAlso TextBox_Money.Text.Length >= TextBox_Money.Text.IndexOf(".") + 3 Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Strips apostrophes from the cash text when focus leaves.
    ''' </summary>
    Private Sub Textbox_Money_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Money.Validating
        TextBox_Money.Text = TextBox_Money.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' The search box takes only numeric characters, backspace and ".", because it searches by the
    ''' start of Transaction_Reference_Number.
    ''' </summary>
    Private Sub TextboxSearch_keypress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxSearch.KeyPress
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = Chr(8) Or e.KeyChar = "."c)
    End Sub
    ''' <summary>
    ''' Strips apostrophes from the search text when focus leaves.
    ''' </summary>
    Private Sub TextboxSearch_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxSearch.Validating
        TextBoxSearch.Text = TextBoxSearch.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Checks that the cash covers the net total, asks for confirmation, works out the change kept
    ''' as advance payment, and then hands the writes to Button_Paid_Click.
    ''' </summary>
    Private Sub Button_Pay_Click(sender As Object, e As EventArgs) Handles Button_Pay.Click

        Me.Cursor = Cursors.WaitCursor
        Try
            ' Text that is not a number, such as a lone ".", makes CDec throw, and the Catch below
            ' shows the message.
            t_money = TextBox_Money.Text
            ' total_needed_cash can be negative when the credits exceed the bills. For example,
            ' bills of 100.00 against an advance of 300.00 give -200.00, so any amount including 0
            ' passes this check.
            If CDec(t_money) >= total_needed_cash Then
                Dim tx As Integer = MessageBox.Show("will be recorded to the cloud database.. Please confirm.", "Amount: " & Format(Val(TextBox_Money.Text), "0.00") & " as payment", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If tx = vbYes Then
                    ' Works out the change. For example, bills of 1,500.00, an advance of 200.00,
                    ' an incentive of 100.00 and a discount of 50.00 give a need of 1,150.00, and
                    ' paying 1,200.00 leaves 50.00 as the new advance. With a need of -200.00,
                    ' paying 0 leaves 200.00.
                    If CDec(t_money) - total_needed_cash = 0 Then
                        new_advance_pay = 0.0
                    Else
                        new_advance_pay = CDec(t_money) - total_needed_cash
                    End If
                    ' The database writes happen inside Button_Paid_Click, which reports its own
                    ' errors and leaves payment_recorded False if anything fails.
                    Button_Paid_Click(sender, e)
                    ' On failure the form stays open with its entries intact, so the user can try
                    ' again.
                    If Not payment_recorded Then
                        Me.Cursor = Cursors.Default
                        Exit Sub
                    End If
                    Me.Cursor = Cursors.Default
                    MsgBox("New payment record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                    Me.Close()
                ElseIf tx = vbNo Then
                    TextBox_Money.Focus()
                End If
            Else
                Me.Cursor = Cursors.Default
                MsgBox("Enter amount equal or higher than " & total_needed_cash.ToString("n2"), MsgBoxStyle.Information, "AlbeLia®")
                TextBox_Money.Focus()
            End If
        Catch ex As Exception
            ' Exit Sub inside the Catch still runs the Finally, so the connection is closed again
            ' there.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Pay is enabled only while the selected amount has text. Button_Compute_Click disables it
    ''' again right after filling this box.
    ''' </summary>
    Private Sub Textbox_Amount_TextChanged(sender As Object, e As EventArgs) Handles Textbox_Amount_Selected.TextChanged
        If Textbox_Amount_Selected.Text = Nothing Then
            Button_Pay.Enabled = False
        Else
            Button_Pay.Enabled = True
        End If
        ' For a String, comparing with Nothing and with String.Empty both match empty text, so
        ' this check gives the same result as the one above.
        If Textbox_Amount_Selected.Text = String.Empty Then
            Button_Pay.Enabled = False
        Else
            Button_Pay.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the live clock in the date box. The rows written on payment take Date.Now at insert
    ''' time, not this box's text.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Textbox_Transaction_Date.Text = Date.Now.ToString()
    End Sub
    ''' <summary>
    ''' Pay stays disabled until some cash amount has been typed.
    ''' </summary>
    Private Sub TextBox_Money_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Money.TextChanged
        If TextBox_Money.Text = String.Empty Then
            Button_Pay.Enabled = False
        Else
            Button_Pay.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Applies the typed discount to the net total and returns the form to cash entry.
    ''' </summary>
    Private Sub Button_Discount_Accept_Click(sender As Object, e As EventArgs) Handles Button_Discount_Accept.Click
        ' An empty box or a lone "." becomes "0", so the CDec calls here and in Button_Paid_Click
        ' do not throw on those inputs.
        If TextBox_Discount.Text = String.Empty OrElse TextBox_Discount.Text = "." Then TextBox_Discount.Text = "0"
        discount_entered = TextBox_Discount.Text
        ' Subtracts the discount from the bills. For example, 1,500.00 - 200.00 - 100.00 - 50.00 =
        ' 1,150.00. A discount larger than the rest makes the need negative.
        total_needed_cash = total_selected_unpaid_bill - advance_pay - total_unused_officer_incentive - CDec(discount_entered)
        Label_Money.Text = "Enter amount equal or higher than the net total of " & total_needed_cash.ToString("n2") & ":"
        TextBox_Money.Enabled = True
        TextBox_Money.Focus()
        Button_Discount_Accept.Visible = False
        Button_Discount_Cancel.Visible = False
        CheckBox_Discount.Visible = True
        ' Unchecking does nothing in CheckBox_Discount_CheckedChanged, because that handler acts
        ' only on Checked = True, so this simply resets the box for another edit.
        CheckBox_Discount.Checked = False
        TextBox_Discount.Enabled = False
    End Sub
    ''' <summary>
    ''' Drops any discount. The net total is recomputed without it, and the text is reset to "0" so
    ''' Button_Paid_Click inserts no Discount row.
    ''' </summary>
    Private Sub Button_Discount_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Discount_Cancel.Click
        TextBox_Discount.Text = "0"
        total_needed_cash = total_selected_unpaid_bill - advance_pay - total_unused_officer_incentive
        Label_Money.Text = "Enter amount equal or higher than the net total of " & total_needed_cash.ToString("n2") & ":"
        TextBox_Money.Enabled = True
        TextBox_Money.Focus()
        Button_Discount_Accept.Visible = False
        Button_Discount_Cancel.Visible = False
        CheckBox_Discount.Visible = True
        CheckBox_Discount.Checked = False
        TextBox_Discount.Enabled = False
    End Sub

    ''' <summary>
    ''' Puts the hint text back once the box has been emptied.
    ''' </summary>
    Private Sub Textbox_Remarks_TextChanged(sender As Object, e As EventArgs) Handles Textbox_Remarks.TextChanged
        If Textbox_Remarks.Text = Nothing Then
            ' Message 0x1501 shows the given string in grey while the box holds no text.
            SendMessage(Textbox_Remarks.Handle, &H1501, 0, "Type here no special character")
        End If
    End Sub
    ''' <summary>
    ''' Prepares the form for one unit and account. It closes the form when no unit is set, when the
    ''' account has no unpaid bill, or when a query fails.
    ''' </summary>
    Private Sub Payment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dtb As New DataTable
        Dim dtbPay As New DataTable

        Me.Cursor = Cursors.WaitCursor

        ' Label_Unit_Number must already hold a unit before the form loads. When it is empty the
        ' form closes at once with guidance on how to pick a row.
        If Label_Unit_Number.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("To select a particular unit for payment transaction, place the cursor and right-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®")
            Me.Close()
            Exit Sub
        End If

        Me.Size = New Size(1080, 700)
        Button_Search.Enabled = False

        Try

            ' Sets the hint texts. The search box switches to upper-case only when it already has
            ' text.
            If Textbox_Remarks.Text = Nothing Then
                SendMessage(Textbox_Remarks.Handle, &H1501, 0, "Type here no special character")
            End If

            If TextBoxSearch.Text = Nothing Then
                TextBoxSearch.CharacterCasing = CharacterCasing.Normal
                SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
            Else
                TextBoxSearch.CharacterCasing = CharacterCasing.Upper
            End If

            ' A state of 0 is ConnectionState.Closed. The shared connection is opened only when it
            ' is closed.
            If connection.State = 0 Then connection.Open()
            ' This query only tests whether unpaid bills exist for this unit and account. Its rows
            ' are not shown anywhere.
            LoadDB("Select Transaction_Reference_Number,Transaction_Date,Transaction_Type,Amount,For_Month_Year,Particulars,Bill_Status,Payment_Reference,Remarks from " & TableName & " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Unit_Number='" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Bill_Status='Unpaid' order by Transaction_Date", dtbPay, connection)
            If dtbPay.Rows.Count > 0 Then

                ' Draws a fresh nine-digit transaction reference before anything else, using the
                ' same code as the Random button.
                Button_Random_Click(sender, e)

                Timer1.Enabled = True

                ' CreateCheckedlistBox must run first, because BindCheckedlistBox fills the
                ' chkListBox it creates.
                Call CreateCheckedlistBox()
                Call BindCheckedlistBox()

                ' The grid shows every transaction of the unit and account, paid or not, ordered
                ' by date. Only the checked list is limited to unpaid bills.
                LoadDB("select Transaction_Reference_Number,Transaction_Date,Transaction_Type,Amount,For_Month_Year,Particulars,Bill_Status,Payment_Reference,Remarks from " & TableName & " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Unit_Number='" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' order by Transaction_Date", dtb, connection)

                ' The grid is unbound before rebinding so that it rebuilds its columns from the
                ' new table.
                DataGridViewPay.DataSource = Nothing

                DataGridViewPay.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue

                DataGridViewPay.DataSource = dtb
                ' Clears the default first-row selection so that nothing appears chosen until the
                ' user right-clicks.
                DataGridViewPay.ClearSelection()

                'Apply DefaultCellStyle
                DataGridViewPay.Columns("Amount").DefaultCellStyle.Format = "0.00"
                DataGridViewPay.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
                DataGridViewPay.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridViewPay.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter '*dont forget TRN is index 0.
                DataGridViewPay.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            Else
                ' With no unpaid bill there is nothing to pay, so the form reports this and
                ' closes.
                Me.Cursor = Cursors.Default
                MsgBox("Account No. " & Textbox_Account_Number.Text & " of Unit No. " & Label_Unit_Number.Text & " has no unpaid bill.", MsgBoxStyle.Information, "AlbeLia®")
                Me.Close()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Me.Close()
        Finally
            dtb.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Checking the box switches to discount entry: the discount box and its buttons become active
    ''' and cash entry is locked. Only Accept or Cancel leaves this mode.
    ''' </summary>
    Private Sub CheckBox_Discount_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Discount.CheckedChanged
        If CheckBox_Discount.Checked Then
            TextBox_Discount.Enabled = True
            TextBox_Money.Enabled = False
            CheckBox_Discount.Visible = False
            Button_Discount_Accept.Visible = True
            Button_Discount_Cancel.Visible = True
            TextBox_Discount.Focus()
        End If
    End Sub

    ''' <summary>
    ''' A click on the form background clears the grid selection and restores the search hint.
    ''' </summary>
    Private Sub Payment_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        Me.DataGridViewPay.ClearSelection()
        SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
    End Sub

    ''' <summary>
    ''' Lists the account's transactions whose reference starts with the search text.
    ''' </summary>
    Private Sub Button_Search_Click(sender As Object, e As EventArgs) Handles Button_Search.Click

        Me.Cursor = Cursors.WaitCursor
        Dim dtb As New DataTable
        Try

            If connection.State = 0 Then connection.Open()
            ' The LIKE pattern is the text followed by %, so "1234" matches every reference
            ' beginning with 1234. These results are not ordered by date.
            LoadDB("select Transaction_Reference_Number,Transaction_Date,Transaction_Type,Amount,For_Month_Year,Particulars,Bill_Status,Payment_Reference,Remarks from " & TableName & " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Unit_Number='" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Reference_Number like'" & MySqlHelper.EscapeString(TextBoxSearch.Text) & "%'", dtb, connection)
            ' When nothing matches, the grid keeps its previous contents and only a message is
            ' shown.
            If dtb.Rows.Count > 0 Then
                DataGridViewPay.DataSource = Nothing
                DataGridViewPay.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridViewPay.ClearSelection()
                DataGridViewPay.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DataGridViewPay.DataSource = dtb

                'Apply DefaultCellStyle
                DataGridViewPay.Columns("Amount").DefaultCellStyle.Format = "0.00"
                DataGridViewPay.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
                DataGridViewPay.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridViewPay.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter 'TRN

            Else
                ' The cursor is reset here because the Finally block does not reset it.
                Me.Cursor = Cursors.Default
                MsgBox(TextBoxSearch.Text & " not found.", MsgBoxStyle.Exclamation, "AlbeLia®")
                TextBoxSearch.Focus()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            connection.Close()
            dtb.Dispose()
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Empties the search box and reloads the full history, ordered by date, as at load time.
    ''' </summary>
    Private Sub Button_Clear_Click(sender As Object, e As EventArgs) Handles Button_Clear.Click

        Me.Cursor = Cursors.WaitCursor
        TextBoxSearch.Clear()
        TextBoxSearch.CharacterCasing = CharacterCasing.Normal
        SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        Button_Search.Enabled = False

        Dim dtb As New DataTable
        Try

            If connection.State = 0 Then connection.Open()
            ' Uses the same query and grid formatting as Payment_Load, so the grid looks the same
            ' after a search is cleared.
            LoadDB("select Transaction_Reference_Number,Transaction_Date,Transaction_Type,Amount,For_Month_Year,Particulars,Bill_Status,Payment_Reference,Remarks from " & TableName & " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Unit_Number='" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' order by Transaction_Date", dtb, connection)

            DataGridViewPay.DataSource = Nothing
            DataGridViewPay.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridViewPay.DataSource = dtb
            DataGridViewPay.ClearSelection()
            'Apply DefaultCellStyle
            DataGridViewPay.Columns("Amount").DefaultCellStyle.Format = "0.00"
            DataGridViewPay.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
            DataGridViewPay.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewPay.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            DataGridViewPay.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dtb.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Label_Search_Click(sender As Object, e As EventArgs) Handles Label_Search.Click

    End Sub

    Private Sub Button_Close_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Puts a random nine-digit reference into the reference box, drawing again until no row under
    ''' this KB_ID already uses it.
    ''' </summary>
    Private Sub Button_Random_Click(sender As Object, e As EventArgs) Handles Button_Random.Click
        Dim dtb As New DataTable

        Try
            ' Next(1, 999999999) returns a value from 1 to 999,999,998.
            Dim Now_Time_String As String = New Random().Next(1, 999999999).ToString
            ' Short values are padded with leading zeros to nine characters, so 4567 becomes
            ' "000004567".
            If Now_Time_String.Length < 9 Then Now_Time_String = Now_Time_String.PadLeft(9, "0").PadRight(9, "0")
            Textbox_Transaction_Reference_Number.Text = Now_Time_String
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try

        Try

            If connection.State = 0 Then connection.Open()
            ' Looks up the drawn reference across the whole KB_ID, not only this account.
            LoadDB("Select Transaction_Reference_Number from " & TableName & " where KB_ID='" + My.Settings.KB_ID + "' and Transaction_Reference_Number='" & Textbox_Transaction_Reference_Number.Text & "'", dtb, connection)
            ' A clash calls this method again. Each call draws a new number and checks it in turn,
            ' until one is free or a query fails.
            If dtb.Rows.Count > 0 Then
                Button_Random_Click(sender, e)
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            dtb.Dispose()
            connection.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Search is enabled only while there is text, and typing switches the box to upper-case.
    ''' </summary>
    Private Sub TextBoxSearch_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSearch.TextChanged
        If TextBoxSearch.Text = String.Empty Or TextBoxSearch.Text = Nothing Then
            Button_Search.Enabled = False
        Else
            TextBoxSearch.CharacterCasing = CharacterCasing.Upper
            Button_Search.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A right-click on a data cell makes that cell current and copies the row into the _Ram
    ''' fields. Clicks on headers carry an index of -1 and are ignored.
    ''' </summary>
    Private Sub DataGridViewPay_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewPay.CellMouseDown
        ' Making the right-clicked cell current first means CurrentRow below is the row that was
        ' clicked, not the one selected earlier.
        If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            Me.DataGridViewPay.CurrentCell = Me.DataGridViewPay.Item(e.ColumnIndex, e.RowIndex)
            With DataGridViewPay
                Dim DataGridViewPayIndex As Integer
                If (e.RowIndex >= 0) Then
                    DataGridViewPayIndex = .CurrentRow.Index

                    ' Cells are read by column name, so this depends on the column names of the
                    ' query in Payment_Load. ToString turns database NULLs into empty text.
                    Transaction_Reference_Number_Ram = .Rows(DataGridViewPayIndex).Cells("Transaction_Reference_Number").Value.ToString()
                    Transaction_Date_Ram = .Rows(DataGridViewPayIndex).Cells("Transaction_Date").Value.ToString()
                    Transaction_Type_Ram = .Rows(DataGridViewPayIndex).Cells("Transaction_Type").Value.ToString()
                    Particulars_Ram = .Rows(DataGridViewPayIndex).Cells("Particulars").Value.ToString()
                    For_Month_Year_Ram = .Rows(DataGridViewPayIndex).Cells("For_Month_Year").Value.ToString()
                    Amount_Ram = .Rows(DataGridViewPayIndex).Cells("Amount").Value.ToString()
                    Bill_Status_Ram = .Rows(DataGridViewPayIndex).Cells("Bill_Status").Value.ToString()
                    Payment_Reference_Ram = .Rows(DataGridViewPayIndex).Cells("Payment_Reference").Value.ToString()
                    Remarks_Ram = .Rows(DataGridViewPayIndex).Cells("Remarks").Value.ToString()

                End If
            End With
        End If
    End Sub
    ''' <summary>
    ''' Builds the bill list in code and places it inside GroupBox_Checked_Listbox. Each call
    ''' creates a new list, so it runs once per load.
    ''' </summary>
    Private Sub CreateCheckedlistBox()
        chkListBox = New CheckedListBox()
        chkListBox.FormattingEnabled = True
        chkListBox.Location = New Point(5, 15)
        chkListBox.Name = "CheckedListBox1"
        chkListBox.Size = New System.Drawing.Size(400, 170)
        chkListBox.CheckOnClick = True

        ' Add ItemCheck event handler at runtime using AddHandler  
        AddHandler chkListBox.ItemCheck, New ItemCheckEventHandler(AddressOf ChkListBox_ItemCheck)
        ' The list has to be inside the group box before it is bound, so that its items can be
        ' seen.
        GroupBox_Checked_Listbox.Controls.Add(chkListBox)
    End Sub
    ''' <summary>
    ''' Fills chkListBox with the account's unpaid bills, using its own parameterised connection
    ''' rather than the shared one.
    ''' </summary>
    Private Sub BindCheckedlistBox()

        ' DB_Path opens a second connection that is separate from the shared one, so closing this
        ' one does not affect the shared connection.
        Dim conn As New MySqlConnection(DB_Path)

        Dim cmd As New MySqlCommand
        Try
            If conn.State = 0 Then
                conn.Open()
            End If

            ' Filters by KB_ID, account and Unpaid status only. Unit_Number is not part of this
            ' filter.
            cmd = New MySqlCommand("Select * from " & TableName & " where KB_ID=@kb_id and Account_Number=@account_number and Bill_Status='Unpaid'", conn)
            cmd.Parameters.AddWithValue("@kb_id", My.Settings.KB_ID)
            cmd.Parameters.AddWithValue("@account_number", Textbox_Account_Number.Text)

            Dim reader = cmd.ExecuteReader()
            ' Clears the items first so that a repeated bind does not add to the old ones.
            chkListBox.Items.Clear()
            Dim mmyy As String
            Dim dt As New DataTable
            ' The DataTable columns are, in order, amount, reference, type and month text. The
            ' rows added below are given their values in this same order.
            dt.Columns.Add(New DataColumn() With {.ColumnName = "Amount_Filtered", .DataType = GetType(Decimal)})
            dt.Columns.Add(New DataColumn() With {.ColumnName = "TRN_Filtered", .DataType = GetType(String)})
            dt.Columns.Add(New DataColumn() With {.ColumnName = "Transaction_Type_Filtered", .DataType = GetType(String)})
            dt.Columns.Add(New DataColumn() With {.ColumnName = "Month_Year", .DataType = GetType(String)})
            ' Display_Text is a computed expression column. Each item reads "Unpaid--> <amount>
            ' TRN<reference>  <type>  <month text>" and is never stored.
            dt.Columns.Add(New DataColumn() With {.ColumnName = "Display_Text", .DataType = GetType(String), .Expression = "'Unpaid--> ' + Amount_Filtered + '  TRN' + TRN_Filtered + '  ' + Transaction_Type_Filtered + '  ' + Month_Year"})
            chkListBox.DataSource = dt
            chkListBox.DisplayMember = "Display_Text"

            ' The table is already bound to the list, so each row added in the loop appears
            ' straight away.
            If reader.HasRows Then

                While (reader.Read())

                    ' The four recurring bill types are labelled by their billing month. Any other
                    ' type is labelled by its transaction day.
                    Select Case reader("Transaction_Type").ToString
                        Case "Monthly Dues bill", "Parking Fee bill", "Water bill", "Electricity bill"
                            ' The date picker is used to turn the database value into a Date. A
                            ' NULL or out-of-range date makes the assignment throw, which ends the
                            ' loop in the Catch with the list only partly filled.
                            DateTimePickerLong.Value = reader("For_Month_Year")
                            ' Gives the month number, a dash and the year, with no leading zero on
                            ' the month.
                            mmyy = DateTimePickerLong.Value.Month.ToString & "-" & DateTimePickerLong.Value.Year.ToString
                        Case Else
                            ' Other bill types have no billing month, so the full month-day-year
                            ' of Transaction_Date is used instead.
                            DateTimePickerLong.Value = reader("Transaction_Date")
                            mmyy = DateTimePickerLong.Value.Month.ToString & "-" & DateTimePickerLong.Value.Day.ToString & "-" & DateTimePickerLong.Value.Year.ToString
                    End Select

                    ' The amount is passed in as its "n2" text, and the Decimal column holds it as
                    ' a number.
                    Call dt.Rows.Add(CDec(reader.Item("Amount")).ToString("n2"), reader("Transaction_Reference_Number"), reader.Item("Transaction_Type"), mmyy)

                End While

            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            cmd.Dispose()
            conn.Close()
        Finally
            cmd.Dispose()
            conn.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Any check or uncheck of a bill shows Compute, so the totals can be worked out again.
    ''' </summary>
    Private Sub ChkListBox_ItemCheck(sender As Object, e As ItemCheckEventArgs)
        Button_Compute.Visible = True
        Button_Compute.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes the whole payment through the shared connection, one statement after another.
    ''' Button_Pay_Click normally calls it after setting t_money and new_advance_pay.
    ''' </summary>
    Private Sub Button_Paid_Click(sender As Object, e As EventArgs) Handles Button_Paid.Click

        Dim dtbOMI As New DataTable
        Dim dtbAdvance As New DataTable
        Dim dtbOMIPayExist As New DataTable
        Dim dtbTui As New DataTable
        Dim dtnRemarks As New DataTable
        Dim dtbLog As New DataTable

        Dim AdvancePayNewUsed, AdvancePayRemainingUsed, CurrentPaymentRef, LastPMnt As String
        ' Every credit consumed by this payment is stamped "Used under TRN<reference>", so it can
        ' be traced back to the payment.
        CurrentPaymentRef = "Used under TRN" & Textbox_Transaction_Reference_Number.Text.ToString
        LastPMnt = "Given under TRN" & Textbox_Transaction_Reference_Number.Text.ToString
        ' Reset first, so that any exception below leaves the flag False for Button_Pay_Click.
        payment_recorded = False

        Try
            If connection.State = 0 Then
                connection.Open()
            End If

            ' Inserts the received cash as a Payment row under the new reference. It is inserted
            ' even when the amount is 0.
            If CDec(t_money) >= 0.0 Then
                ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type) values ('" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "','" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_First_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Last_Name.Text) & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(t_money) & "','" & MySqlHelper.EscapeString(Textbox_Transaction_Reference_Number.Text) & "','Payment')", connection)
            End If

            ' Every checked bill is marked Paid with today's date and a "Paid under TRN"
            ' reference. The update matches on KB_ID and the bill's own reference.
            For Each drv As DataRowView In chkListBox.CheckedItems
                Dim Trn_Filtered As String = drv.Row.Field(Of String)("TRN_Filtered")
                Dim TransactionTypeFiltered As String = drv.Row.Field(Of String)("Transaction_Type_Filtered")
                Dim Month_Year_Filtered As String = drv.Row.Field(Of String)("Month_Year")
                Dim AmountFiltered As Decimal = drv.Row.Field(Of Decimal)("Amount_Filtered")

                Dim Particular As String = "Paid under TRN" & Textbox_Transaction_Reference_Number.Text.ToString
                ExecuteNonQuery("update " & TableName & " set Bill_Status='Paid',Transaction_Date_Paid='" & Date.Now.ToString("yyyy-MM-dd") & "',Payment_Reference='" & MySqlHelper.EscapeString(Particular) & "' where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(Trn_Filtered) & "'", connection)
            Next

            ' The discount is stored as a row already marked Used under the same reference, so it
            ' is not offered again as a credit.
            If CDec(TextBox_Discount.Text) > 0.0 Then
                ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Remarks,Transaction_Date_Used,Bill_Status,Payment_Reference) values ('" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "','" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_First_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Last_Name.Text) & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(TextBox_Discount.Text) & "','" & MySqlHelper.EscapeString(Textbox_Transaction_Reference_Number.Text) & "','Discount', '" & MySqlHelper.EscapeString(Textbox_Remarks.Text) & "','" & Date.Now.ToString("yyyy-MM-dd") & "','Used', '" & MySqlHelper.EscapeString(LastPMnt) & "')", connection)
            End If

            ' CDec reads the "n2" text written by Button_Compute_Click, group separators included,
            ' so "1,200.00" gives 1200. Every Unused advance row of the account is then marked
            ' Used, matching the full sum subtracted in Compute.
            If CDec(TextBox_Advance_Payment.Text) > 0.0 Then
                AdvancePayNewUsed = "update " & TableName & " set Bill_Status='Used',Transaction_Date_Used='" & Date.Now.ToString("yyyy-MM-dd") & "',Payment_Reference='" & MySqlHelper.EscapeString(CurrentPaymentRef) & "' where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Advance Payment' and Bill_Status='Unused'"
                ExecuteNonQuery(AdvancePayNewUsed, connection)
            End If

            ' Rows(0) throws when the settings table has no row for this KB_ID, and the Catch then
            ' reports the failure.
            LoadDB("select OMI from " & TableName2 & " where KB_ID='" + My.Settings.KB_ID + "'", dtbTui, connection)
            ' The incentive credits are consumed only when the OMI setting is "Yes", which mirrors
            ' the check in Button_Compute_Click.
            If dtbTui.Rows(0).Item("OMI").ToString = "Yes" Then
                LoadDB("select * from " & TableName & " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Bill_Status='Unused' and Transaction_Type='Officer Monthly Incentive' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dtbOMIPayExist, connection)
                If dtbOMIPayExist.Rows.Count > 0 Then
                    ' Each pass updates by account rather than by row, so the first pass already
                    ' marks every Unused incentive row of this account Used.
                    For I = 0 To dtbOMIPayExist.Rows.Count - 1 Step 1
                        AdvancePayRemainingUsed = "update " & TableName & " set Bill_Status='Used',Transaction_Date_Used='" & Date.Now.ToString("yyyy-MM-dd") & "', Payment_Reference='" & MySqlHelper.EscapeString(CurrentPaymentRef) & "' where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Account_Number='" & MySqlHelper.EscapeString(dtbOMIPayExist.Rows(I).Item("Account_Number").ToString) & "'and Bill_Status='Unused' and Transaction_Type='Officer Monthly Incentive'"
                        ExecuteNonQuery(AdvancePayRemainingUsed, connection)
                    Next
                End If
            End If

            ' The change worked out in Button_Pay_Click becomes a new Unused advance payment,
            ' including any credit that went beyond the bills. Button_Compute_Click will offer it
            ' on the next payment.
            If new_advance_pay > 0.0 Then
                ExecuteNonQuery("insert into " & TableName & " (KB_ID,Unit_Number,Account_Number,First_Name,Last_Name,Transaction_Date,Amount,Transaction_Reference_Number,Transaction_Type,Bill_Status,Remarks) values ('" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "','" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "','" & MySqlHelper.EscapeString(Textbox_First_Name.Text) & "','" & MySqlHelper.EscapeString(Textbox_Last_Name.Text) & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(new_advance_pay) & "','" & MySqlHelper.EscapeString(Textbox_Transaction_Reference_Number.Text) & "','Advance Payment','Unused', '" & MySqlHelper.EscapeString(Textbox_Remarks.Text) & "')", connection)
            End If

            ' Log appends to TextBox_Log, and the next statement stores the box's whole text as
            ' one log row.
            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " Payment")
            ' The log time uses the full date and time, while the transaction rows above store
            ' only the date.
            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(TextBox_Log.Text) & "')", connection)
            TextBox_Log.Clear()
            ' Reached only when every statement above succeeded.
            payment_recorded = True

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then connection.Close()
        Finally
            dtbOMI.Dispose()
            dtbAdvance.Dispose()
            dtbOMIPayExist.Dispose()
            dtbTui.Dispose()
            dtnRemarks.Dispose()
            dtbLog.Dispose()

            If connection.State = ConnectionState.Open Then
                connection.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sums the checked bills, loads the account's credits, shows the breakdown and fixes the net
    ''' total the cash is checked against.
    ''' </summary>
    Private Sub Button_Compute_Click(sender As Object, e As EventArgs) Handles Button_Compute.Click
        Dim dtb As New DataTable
        Dim dtbOMI As New DataTable
        Dim dtbTui As New DataTable
        Dim dt As DataTable
        ' Clone copies the columns, including the Display_Text expression, but no rows. Each
        ' checked amount becomes one row of this copy.
        dt = DirectCast(chkListBox.DataSource, DataTable).Clone()
        For Each item As DataRowView In chkListBox.CheckedItems
            dt.Rows.Add(item.Row.Field(Of Decimal)("Amount_Filtered"))
        Next
        ' Adds the checked amounts. For example, bills of 1,000.00 and 500.00 give 1,500.00.
        total_selected_unpaid_bill = dt.AsEnumerable().Select(Function(T) T.Field(Of Decimal)("Amount_Filtered")).Sum

        Try
            ' A zero total, whether nothing is checked or only zero-amount bills are, stops here
            ' with a message and leaves the form as it was.
            If total_selected_unpaid_bill > 0.0 Then
                Textbox_Amount_Selected.Text = total_selected_unpaid_bill.ToString("n2")
                If connection.State = 0 Then
                    connection.Open()
                End If
                LoadDB("Select sum(Amount) as advance_payment from " & TableName & " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Advance Payment' and Bill_Status='Unused'", dtb, connection)
                ' All Unused advance rows are summed into one row, and a NULL sum counts as
                ' zero.
                If dtb.Rows.Count > 0 Then
                    ' A NULL sum, meaning no Unused advance rows, counts as 0 and is shown as
                    ' "0.00".
                    If IsDBNull(dtb.Rows(0)("advance_payment")) Then
                        advance_pay = 0.0
                        TextBox_Advance_Payment.Text = advance_pay.ToString("n2")
                    Else
                        advance_pay = CDec(dtb.Rows(0)("advance_payment"))
                        TextBox_Advance_Payment.Text = advance_pay.ToString("n2")
                    End If
                Else
                    advance_pay = 0.0
                    TextBox_Advance_Payment.Text = advance_pay.ToString("n2")
                End If

                ' Rows(0) throws when the settings table has no row for this KB_ID, and the Catch
                ' then shows the error.
                LoadDB("select OMI from " & TableName2 & " where KB_ID='" + My.Settings.KB_ID + "'", dtbTui, connection)
                ' Incentives are subtracted only when OMI is "Yes". Any other value shows "not
                ' applicable" and counts as 0.
                If dtbTui.Rows(0).Item("OMI").ToString = "Yes" Then
                    LoadDB("select sum(Amount) as total_unused_OMI from " & TableName & " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Officer Monthly Incentive' and Bill_Status='Unused'", dtbOMI, connection)
                    If IsDBNull(dtbOMI.Rows(0)("total_unused_OMI")) Then
                        total_unused_officer_incentive = 0.0
                        TextBox_AOMI.Text = total_unused_officer_incentive.ToString("n2")
                    Else
                        total_unused_officer_incentive = CDec(dtbOMI.Rows(0)("total_unused_OMI"))
                        TextBox_AOMI.Text = total_unused_officer_incentive.ToString("n2")
                    End If
                Else
                    ' Sets the incentive total to 0 explicitly, so a value from an earlier Compute
                    ' cannot carry over.
                    total_unused_officer_incentive = 0.0
                    TextBox_AOMI.Text = "not applicable"
                End If

                Textbox_Amount_Selected.Visible = True
                Label_Amount.Visible = True
                TextBox_Advance_Payment.Visible = True
                Label_AP.Visible = True
                TextBox_AOMI.Visible = True
                Label_AOMI.Visible = True
                If TextBox_Discount.Text = String.Empty Then TextBox_Discount.Text = "0"
                CheckBox_Discount.Visible = True
                TextBox_Discount.Visible = True
                Label_Discount.Visible = True
                Textbox_Remarks.Visible = True
                Label_Remarks.Visible = True
                ' Locks the list and hides Check all and Compute, so the bills cannot change
                ' between the computed total and the writes in Button_Paid_Click.
                chkListBox.Enabled = False
                CheckBox_CheckAll.Visible = False
                Button_Compute.Visible = False
                ' The net total before any discount. For example, 1,500.00 - 200.00 - 100.00 =
                ' 1,200.00.
                total_needed_cash = total_selected_unpaid_bill - advance_pay - total_unused_officer_incentive
                Label_Money.Text = "Enter amount equal or higher than the net total of " & total_needed_cash.ToString("n2") & ":"
                Label_Money.Visible = True
                TextBox_Money.Visible = True
                TextBox_Money.Focus()
                Button_Pay.Visible = True
                ' Pay stays disabled until cash is typed, because TextBox_Money_TextChanged
                ' enables it.
                Button_Pay.Enabled = False

            Else
                ' Nothing is shown or locked, so the user can check bills and press Compute again.
                MsgBox("Please Select an unpaid bill.")
                Exit Sub

            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            dtb.Dispose()
            dtbOMI.Dispose()
            dtbTui.Dispose()
            connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Checks or unchecks every bill. With an empty list the loop body never runs, so Compute keeps
    ''' whatever state it had.
    ''' </summary>
    Private Sub CheckBox_CheckAll_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_CheckAll.CheckedChanged
        If CheckBox_CheckAll.Checked = True Then
            ' Each SetItemChecked raises ItemCheck, which also shows Compute.
            For i As Integer = 0 To chkListBox.Items.Count - 1
                chkListBox.SetItemChecked(i, True)
                Button_Compute.Visible = True
                Button_Compute.Enabled = True
                Button_Compute.Focus()
            Next
        Else
            ' Unchecking everything hides Compute and empties the amount box, and that in turn
            ' disables Pay.
            For i As Integer = 0 To chkListBox.Items.Count - 1
                chkListBox.SetItemChecked(i, False)
                Button_Compute.Visible = False
                Button_Compute.Enabled = False
                Textbox_Amount_Selected.Text = String.Empty
            Next
        End If
    End Sub
    ''' <summary>
    ''' The delegate has the same signature as Log, so Log can pass itself to Invoke.
    ''' </summary>
    Delegate Sub dLogger(ByVal str As String)
    ''' <summary>
    ''' Appends a line to TextBox_Log from any thread, moving the call onto the UI thread first when
    ''' it comes from another thread.
    ''' </summary>
    Private Sub Log(ByVal str As String)
        ' Invoke runs this same method again on the thread that owns the text box, and on that
        ' call the Else branch runs.
        If TextBox_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            TextBox_Log.Invoke(d, New Object() {str})
        Else
            ' Each entry ends with a newline. The caret is then moved to the end and scrolled into
            ' view, so the latest line is visible.
            TextBox_Log.AppendText(str & vbNewLine)
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            TextBox_Log.ScrollToCaret()
        End If
    End Sub
End Class
