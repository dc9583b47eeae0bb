Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Imports System.ComponentModel

''' <summary>
''' Records and lists expense-type transactions for the KB_ID in My.Settings, using tables
''' TableName, TableName2 and TableName4 through the shared connection, LoadDB and ExecuteNonQuery.
''' Expenses_Load is the reset point: it formats the month pickers, draws an unused reference
''' number, restores the entry panels and refills the grid, and successful saves, refused deletes
''' and cancelled deletes all end by calling it. A radio button picks the expense kind; for the six
''' monthly bills its handler proposes the next month from a marker in TableName2, and the picker's
''' ValueChanged handler blocks months already recorded. A right-click caches the row that the
''' delete menu then checks.
''' </summary>
Public Class expenses
    Private Sub Textbox_Particulars_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Particulars.KeyPress
        ' A key is dropped when e.Handled ends True, which happens only when the character is none
        ' of: Backspace, a Char.IsSeparator character such as a space, a letter, a digit, or one
        ' of the four characters whose Asc codes are 241, 95, 209 and 46. Asc maps the character
        ' through the current ANSI code page, so the two codes above 127 depend on that page.
        ' Apostrophes are refused here, but KeyPress only sees typed keys, so pasted text reaches
        ' Validating, which removes apostrophes only.
        e.Handled = Not (e.KeyChar = ChrW(Keys.Back)) And Not (Char.IsSeparator(e.KeyChar)) And Not (Char.IsLetter(e.KeyChar)) And Not (Char.IsDigit(e.KeyChar)) And Not (Asc(e.KeyChar) = 241) And Not (Asc(e.KeyChar) = 95) And Not (Asc(e.KeyChar) = 209) And Not (Asc(e.KeyChar) = 46)
    End Sub
    Private Sub Textbox_Particulars_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Particulars.Validating
        ' Removes every apostrophe when the box validates on losing focus. Button_Expense_Click
        ' still passes this text through MySqlHelper.EscapeString when building its inserts, and
        ' shows it unchanged in the confirmation caption.
        TextBox_Particulars.Text = TextBox_Particulars.Text.Replace("'", "")
    End Sub
    Private Sub Textbox_Remarks_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Remarks.KeyPress
        ' Same character filter as TextBox_Particulars' KeyPress, code for code; both boxes feed
        ' quoted SQL text in Button_Expense_Click, so a change to one list should be mirrored in
        ' the other.
        e.Handled = Not (e.KeyChar = ChrW(Keys.Back)) And Not (Char.IsSeparator(e.KeyChar)) And Not (Char.IsLetter(e.KeyChar)) And Not (Char.IsDigit(e.KeyChar)) And Not (Asc(e.KeyChar) = 241) And Not (Asc(e.KeyChar) = 95) And Not (Asc(e.KeyChar) = 209) And Not (Asc(e.KeyChar) = 46)
    End Sub
    Private Sub Textbox_Remarks_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Remarks.Validating
        ' Strips apostrophes on validation, as for Particulars. The remarks text is stored only by
        ' the six monthly-bill inserts; the four free-text kinds put TextBox_Particulars into the
        ' Remarks column instead.
        TextBox_Remarks.Text = TextBox_Remarks.Text.Replace("'", "")
    End Sub
    Private Sub Textbox_Amount_keypress(sender As Object, e As KeyPressEventArgs) Handles Textbox_Amount.KeyPress
        ' The branches run in order and the first match decides. This one drops anything that is
        ' not Backspace, a digit or a period. Backspace matches no branch at all, so it always
        ' passes with e.Handled at its default False.
        If (e.KeyChar <> ChrW(Keys.Back)) AndAlso ((Not Char.IsDigit(e.KeyChar)) AndAlso (e.KeyChar <> ".")) Then
            e.Handled = True
        ElseIf (e.KeyChar = ".") AndAlso ((Textbox_Amount.Text.IndexOf(".") <> -1)) Then
            ' A second period is refused: once Text already holds one, IndexOf returns its
            ' position instead of -1. The test looks at the current Text, not at what the key
            ' would produce, so the check does not account for any selected text that would be
            ' replaced.
            e.Handled = True
        ElseIf (e.KeyChar = ".") Then
            ' A first period is accepted wherever the caret is, so a value may start with one,
            ' such as .5, or end with one, such as 12.; Button_Expense_Click trims a trailing
            ' period before parsing.
            e.Handled = False
            ' the below code will restrict input to currency format.
        ElseIf (Char.IsDigit(e.KeyChar)) AndAlso (Textbox_Amount.Text.IndexOf(".") <> -1) AndAlso (Textbox_Amount.SelectionStart > Textbox_Amount.Text.IndexOf(".") AndAlso Textbox_Amount.Text.Length >= (Textbox_Amount.Text.IndexOf(".") + 3)) Then
            e.Handled = True
        End If
    End Sub
    Private Sub Textbox_Amount_Validating(sender As Object, e As CancelEventArgs) Handles Textbox_Amount.Validating
        ' Typed input cannot contain an apostrophe, since the KeyPress filter above admits only
        ' digits, periods and Backspace; this only changes text that arrives some other way, such
        ' as pasting.
        Textbox_Amount.Text = Textbox_Amount.Text.Replace("'", "")
    End Sub
    Private Sub TextboxSearch_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBoxSearch.KeyPress
        ' Lets through only characters for which Char.IsNumber holds, plus Backspace and the
        ' character that ChrW(Keys.Delete) yields; everything else is dropped. Reference numbers
        ' written by Button_Random_Click are nine digits, and Button_Search_Click matches the
        ' typed text as a prefix of them.
        e.Handled = Not ((Char.IsNumber(e.KeyChar) Or e.KeyChar = ChrW(Keys.Back) Or e.KeyChar = ChrW(Keys.Delete)))
    End Sub
    Private Sub TextboxSearch_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxSearch.Validating
        ' Strips apostrophes on validation; Button_Search_Click also passes the text through
        ' MySqlHelper.EscapeString before putting it in the query.
        TextBoxSearch.Text = TextBoxSearch.Text.Replace("'", "")
    End Sub

    Private Sub Textbox_Amount_TextChanged(sender As Object, e As EventArgs) Handles Textbox_Amount.TextChanged
        ' In Visual Basic, comparing a String with Nothing using = treats Nothing as an empty
        ' string, so this If and the next one test the same condition and the second one decides.
        ' The button is enabled whenever any text is present, including 0 or a lone period;
        ' Button_Expense_Click itself refuses amounts that are not above zero.
        If Textbox_Amount.Text = Nothing Then
            Button_Expense.Enabled = False
        Else
            Button_Expense.Enabled = True
        End If
        If Textbox_Amount.Text = String.Empty Then
            Button_Expense.Enabled = False
        Else
            Button_Expense.Enabled = True
        End If
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Shows the current local date and time on every tick while Timer1 runs. The value is for
        ' display only: the inserts in Button_Expense_Click take Date.Now again as yyyy-MM-dd, so
        ' the stored Transaction_Date is the day of the click. The delete flow stops the timer and
        ' Expenses_Load starts it again.
        Textbox_Transaction_Date.Text = Date.Now.ToString()
    End Sub

    Private Sub TextBoxSearch_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSearch.TextChanged
        ' Search is enabled only while the box has text; Nothing and empty compare equal here.
        ' Upper casing is switched on as soon as text appears, and only Expenses_Load and
        ' Button_Clear_Click set it back to Normal, both when the box is empty.
        If TextBoxSearch.Text = String.Empty Or TextBoxSearch.Text = Nothing Then
            Button_Search.Enabled = False
        Else
            TextBoxSearch.CharacterCasing = CharacterCasing.Upper
            Button_Search.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Win32 SendMessage from user32.dll, with the last argument marshalled as a wide string. In
    ''' this form it is called only on the search, remarks and particulars boxes, always with
    ''' message &amp;H1501, wParam 0 and a prompt string; reading a control's Handle for the call
    ''' creates the window handle if it does not exist yet.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" (hWnd As IntPtr, msg As Integer, wParam As Integer, <MarshalAs(UnmanagedType.LPWStr)> lParam As String) As Integer
    Private Sub Expenses_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        ' Clicking the bare form clears the grid's highlight, moves focus to Button_Delete and
        ' re-sends the search prompt. ClearSelection does not touch the cached _Ram fields, so the
        ' delete menu still acts on the row last right-clicked.
        Me.DataGridView_Expenses.ClearSelection()
        Me.Button_Delete.Focus()
        SendMessage(Me.TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
    End Sub
    Private Sub DeleteToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeleteToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' The label is filled from the cached reference number of the last right-clicked row.
        ' Before any data row has been right-clicked that field is still Nothing, and a Label
        ' given Nothing reports String.Empty; a database null cached through ToString is empty
        ' too. Either way the test below explains how to pick a row and stops.
        Label_TRN_To_Be_Deleted.Text = Transaction_Reference_Number_Ram
        If Label_TRN_To_Be_Deleted.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("To select an expense for deletion, place the cursor and right-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®")
            Exit Sub
        End If
        ' The type and particulars labels are filled only once a reference number is known; they
        ' show the user what would be deleted, and the type label also narrows the query below.
        Label_Transaction_Type_To_Be_Deleted.Text = Transaction_Type_Ram
        Label_Particular_To_Be_Deleted.Text = Particulars_Ram

        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Reads the row back by KB_ID, reference number and type, with both label values
            ' escaped, so the decision uses what the table holds now rather than the grid's cached
            ' copy. Only the first returned row is examined. With no match nothing on screen
            ' changes and the cursor is reset after the Try.
            LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(Label_TRN_To_Be_Deleted.Text) & "'and Transaction_Type='" & MySqlHelper.EscapeString(Label_Transaction_Type_To_Be_Deleted.Text) & "'", dt, connection)
            If dt.Rows.Count > 0 Then
                ' Three types are refused: Officer Monthly Incentive, Discount and Advance
                ' Payment. For each, the delete panel is shown, the message explains the
                ' alternative, and Expenses_Load then hides the panel again and restores the entry
                ' form, so the user never gets to act on the panel for these rows.
                If dt.Rows(0)("Transaction_Type").ToString() = "Officer Monthly Incentive" Then

                    ' Switching panels and stopping Timer1 happen before the message box, which is
                    ' modal, so while it is up the entry controls are already hidden.
                    GroupBox_TRN.Visible = False
                    GroupBox_Expenses.Visible = False
                    GroupBox_Button.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Officer Monthly Incentive can not be deleted. You may utilize OTHER bill in BILLING if necessary to bill back the incentive amount.", MsgBoxStyle.Information, "AlbeLia®")
                    Expenses_Load(sender, e)

                ElseIf dt.Rows(0)("Transaction_Type").ToString() = "Discount" Then

                    GroupBox_TRN.Visible = False
                    GroupBox_Expenses.Visible = False
                    GroupBox_Button.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Discount can not be deleted. You may utilize OTHER bill in BILLING if necessary to bill back the discount amount.", MsgBoxStyle.Information, "AlbeLia®")
                    Expenses_Load(sender, e)

                ElseIf dt.Rows(0)("Transaction_Type").ToString() = "Advance Payment" Then

                    GroupBox_TRN.Visible = False
                    GroupBox_Expenses.Visible = False
                    GroupBox_Button.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Advance Payment transaction can not be deleted. You may utilize the DISCOUNT feature in PAYMENT if necessary to reimburse the amount, just enter the same value in the DISCOUNT.", MsgBoxStyle.Information, "AlbeLia®")
                    Expenses_Load(sender, e)

                Else

                    ' Any other type, which among the grid's rows means Expenses, leaves the
                    ' delete panel up. Disabling the grid stops another right-click from replacing
                    ' the cached row while the panel is open, so the cached values stay those
                    ' shown on the labels; Button_Delete or Button_Cancel_Delete decides what
                    ' happens next.
                    GroupBox_TRN.Visible = False
                    GroupBox_Expenses.Visible = False
                    GroupBox_Button.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete.Visible = True
                    DataGridView_Expenses.Enabled = False

                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' On any failure, including the connection failing to open, the message is shown and
            ' the method exits; Finally still runs after Exit Sub, so the table is disposed and
            ' Close is called once more.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub Button_Delete_Click_1(sender As Object, e As EventArgs) Handles Button_Delete.Click
        ' Opened modally, so this handler waits until that form closes; the cached row values and
        ' the labels filled by the delete menu are still in place while it is open.
        LoginFormExpensesDelete.ShowDialog()
    End Sub
    ''' <summary>
    ''' Values of the last right-clicked grid row, converted with ToString, so a database null
    ''' becomes an empty string. DataGridViewExpenses_CellMouseDown writes them;
    ''' DeleteToolStripMenuItem_Click reads the reference number, type and particulars. Nothing in
    ''' this class resets them, so they outlive reloads and searches until the next right-click on a
    ''' data row.
    ''' </summary>
    Dim Transaction_Date_Ram As String
    Dim Amount_Ram As String
    Dim Transaction_Reference_Number_Ram As String
    Dim Transaction_Type_Ram As String
    Dim Particulars_Ram As String
    Private Sub DataGridViewExpenses_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView_Expenses.CellMouseDown
        ' Only the right button caches a row, so a left click can highlight one row while the
        ' delete menu still refers to an earlier right-clicked row.
        If (e.Button = MouseButtons.Right) Then
            Dim x As Integer

            With Me.DataGridView_Expenses

                'Row Selection Context Menu
                If e.RowIndex >= 0 Then
                    ' RowIndex is -1 on the column header row, which is skipped entirely. A
                    ' right-click on the row header has ColumnIndex -1: the row is still cached
                    ' but the current cell does not move. Otherwise the clicked cell becomes
                    ' current, so the row under the menu is also the highlighted one.
                    If e.ColumnIndex >= 0 Then .CurrentCell = .Item(e.ColumnIndex, e.RowIndex)
                    x = e.RowIndex
                    ' Cells are read by column name, so the grid must be bound to a query that
                    ' returns these five columns; the queries in Expenses_Load,
                    ' Button_Search_Click and Button_Clear_Click all select them.
                    Transaction_Reference_Number_Ram = .Rows(x).Cells("Transaction_Reference_Number").Value.ToString()
                    Transaction_Date_Ram = .Rows(x).Cells("Transaction_Date").Value.ToString()
                    Transaction_Type_Ram = .Rows(x).Cells("Transaction_Type").Value.ToString()
                    Amount_Ram = .Rows(x).Cells("Amount").Value.ToString()
                    Particulars_Ram = .Rows(x).Cells("Particulars").Value.ToString()
                End If

            End With

        End If

    End Sub

    ''' <summary>
    ''' Public and used as the form's reset: besides the Load event it runs after each saved
    ''' expense, after a refused delete and on Cancel Delete. It does not clear the amount, remarks
    ''' or particulars text, which callers clear beforehand where needed.
    ''' </summary>
    Public Sub Expenses_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Cursor = Cursors.WaitCursor
        ' The size is forced on every call, so any resizing by the user is undone at each reset.
        Me.Size = New System.Drawing.Size(1080, 700)
        ' Each monthly picker shows only year and month and spins with up-down arrows. The day
        ' part still lives in Value; the saves drop it through FirstDayOfMonth and the
        ' ValueChanged checks compare only yyyy-MM text, so the day never decides anything.
        DateTimePicker_Electricity.Format = DateTimePickerFormat.Custom
        DateTimePicker_Electricity.CustomFormat = "yyyy-MM"
        DateTimePicker_Electricity.ShowUpDown = True

        DateTimePicker_Water.Format = DateTimePickerFormat.Custom
        DateTimePicker_Water.CustomFormat = "yyyy-MM"
        DateTimePicker_Water.ShowUpDown = True

        DateTimePicker_Security.Format = DateTimePickerFormat.Custom
        DateTimePicker_Security.CustomFormat = "yyyy-MM"
        DateTimePicker_Security.ShowUpDown = True

        DateTimePicker_Communication.Format = DateTimePickerFormat.Custom
        DateTimePicker_Communication.CustomFormat = "yyyy-MM"
        DateTimePicker_Communication.ShowUpDown = True

        DateTimePicker_Internet.Format = DateTimePickerFormat.Custom
        DateTimePicker_Internet.CustomFormat = "yyyy-MM"
        DateTimePicker_Internet.ShowUpDown = True

        DateTimePicker_CableTV.Format = DateTimePickerFormat.Custom
        DateTimePicker_CableTV.CustomFormat = "yyyy-MM"
        DateTimePicker_CableTV.ShowUpDown = True

        ' Draws a fresh reference number not yet used for this KB_ID. It opens and closes the
        ' shared connection on its own, which is why the grid query further down opens it again. A
        ' failure there is reported but does not stop this reset.
        Button_Random_Click(sender, e)

        ' Undoes what the delete flow hides and shows; the grid is re-enabled below for the same
        ' reason.
        GroupBox_Delete.Visible = False
        GroupBox_TRN.Visible = True
        GroupBox_Expenses.Visible = True
        GroupBox_Button.Visible = True

        DataGridView_Expenses.Enabled = True

        ' The save button and amount box stay off until a radio button is chosen; the radio
        ' handlers turn them back on.
        Button_Expense.Enabled = False
        Button_Expense.Visible = False
        Textbox_Amount.Enabled = False
        Button_Search.Enabled = False
        Timer1.Enabled = True

        ' Unchecking a radio that was checked raises its CheckedChanged, whose else branch
        ' disables the controls belonging to that kind; radios already unchecked raise nothing.
        RadioButton_Monthly_Electricity.Checked = False
        RadioButton_Monthly_Water.Checked = False
        RadioButton_Monthly_Security.Checked = False
        RadioButton_Monthly_Communication.Checked = False
        RadioButton_Monthly_Internet.Checked = False
        RadioButton_Monthly_CableTV.Checked = False
        RadioButton_Bill_Payment_Others.Checked = False
        RadioButton_Purchases.Checked = False
        RadioButton_Services.Checked = False
        RadioButton_Others.Checked = False

        Dim dt As New DataTable
        Try
            ' Prompts are re-sent only to boxes that are empty.
            If TextBox_Remarks.Text = Nothing Then
                SendMessage(Me.TextBox_Remarks.Handle, &H1501, 0, "Type here no special character")
            End If
            If TextBoxSearch.Text = Nothing Then
                ' An empty search box returns to normal casing; a box that still holds search text
                ' keeps upper casing.
                TextBoxSearch.CharacterCasing = CharacterCasing.Normal
                SendMessage(Me.TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
            Else
                TextBoxSearch.CharacterCasing = CharacterCasing.Upper
            End If
            If TextBox_Particulars.Text = Nothing Then
                SendMessage(Me.TextBox_Particulars.Handle, &H1501, 0, "Type here no special character")
            End If
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Fills the grid with this KB_ID's rows of the four types Expenses, Discount, Officer
            ' Monthly Incentive and Advance Payment, earliest Transaction_Date first.
            ' Button_Clear_Click runs the same query and DataGridViewExpenses_CellMouseDown reads
            ' five of these columns by name, so keep them in step.
            LoadDB("Select Transaction_Reference_Number,Transaction_Type,Particulars,For_Month_Year,Amount,Bill_Status,Transaction_Date,Account_Number,Transaction_Date_Used,Remarks from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Expenses') or (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Discount') or (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive') or (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Advance Payment') order by Transaction_Date", dt, connection)

            ' Clearing DataSource first makes the grid rebuild its columns from the new table. The
            ' table is disposed in Finally while still bound; disposing a DataTable leaves its
            ' rows in place, so the grid keeps showing them.
            Me.DataGridView_Expenses.DataSource = Nothing
            Me.DataGridView_Expenses.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            Me.DataGridView_Expenses.DataSource = dt
            DataGridView_Expenses.ClearSelection()
            'Format cells in DataGridView
            Me.DataGridView_Expenses.Columns("Amount").DefaultCellStyle.Format = "0.00"
            ' Month columns display the month name and four-digit year. The four free-text kinds
            ' omit For_Month_Year from their inserts. Columns are looked up by name, and a missing
            ' one throws into the Catch below.
            Me.DataGridView_Expenses.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
            Me.DataGridView_Expenses.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridView_Expenses.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Button_Expense_Click(sender As Object, e As EventArgs) Handles Button_Expense.Click
        ' Saves one expense for whichever radio is checked. The amount is checked once up front,
        ' then each radio has its own If block in a fixed order; a block only acts when its radio
        ' is checked, and a successful save calls Expenses_Load, which unchecks every radio, so
        ' later blocks find theirs unchecked.
        Me.Cursor = Cursors.WaitCursor
        Dim response As Integer
        Dim Bill_Particulars As String
        Dim Amount As String = Textbox_Amount.Text
        ' A trailing period is removed and an empty result becomes 0, so CDec never sees an empty
        ' string. Examples: 12. becomes 12; a lone period becomes empty, then 0, and is refused
        ' below as not above zero; .5 is kept and parses to 0.5.
        Dim amount0 As String = Amount.TrimEnd(".")
        If amount0 = String.Empty Then amount0 = "0"
        If CDec(amount0) > 0 Then
            If RadioButton_Monthly_Electricity.Checked = True Then
                Bill_Particulars = RadioButton_Monthly_Electricity.Text
                ' The caption carries the amount with two decimals, so 7.5 shows as 7.50, followed
                ' by the bill name taken from the radio's text; the body asks for confirmation.
                ' Val parses the amount for this display only, while the insert uses CDec.
                response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = DialogResult.Yes Then
                    Try
                        ' The outer Try covers opening the connection and closes it on failure;
                        ' the inner Try covers the three statements and the form reset, reports a
                        ' failure and falls through to the outer Finally, which closes the
                        ' connection either way.
                        If connection.State = ConnectionState.Closed Then connection.Open()
                        Try
                            ' Inserts the expense with today's date, the decimal amount, the
                            ' reference number shown on the form, the radio text as Particulars,
                            ' the escaped remarks, the picker month through FirstDayOfMonth as
                            ' For_Month_Year, and type Expenses. The amount is turned back into
                            ' text by concatenation before going into the statement.
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,For_Month_Year,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Remarks.Text) & "', '" & FirstDayOfMonth(DateTimePicker_Electricity.Value).ToString("yyyy-MM-dd") & "','Expenses')", connection)
                            ' Moves this KB_ID's electricity marker in TableName2 to the month
                            ' just saved; RadioButton_Monthly_Electricity_CheckedChanged reads it
                            ' next time to propose the following month. The insert, this update
                            ' and the log insert run as separate statements here, so if a later
                            ' one fails the earlier ones stay in place.
                            ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Electricity='" & FirstDayOfMonth(DateTimePicker_Electricity.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            ' Order matters: Log appends one line to TextBox_Log, the next
                            ' statement stores the box's whole text in TableName4 with a
                            ' timestamp, and the box is cleared right after, so a box that starts
                            ' empty yields a log holding just this line and its newline. If the
                            ' log insert fails the box is not cleared, and the next save stores
                            ' both lines together.
                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                            Me.Cursor = Cursors.Default
                            ' After the success message the fields are cleared and the radio
                            ' unchecked, which runs its else branch and hides the save button;
                            ' Expenses_Load then draws a new reference number and reloads the
                            ' grid. Expenses_Load closes the shared connection itself, and the
                            ' outer Finally closes it again.
                            MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Remarks.Clear()
                            TextBox_Particulars.Clear()
                            RadioButton_Monthly_Electricity.Checked = False
                            Textbox_Amount.Text = String.Empty
                            Expenses_Load(sender, e)
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        End Try
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        connection.Close()
                        Exit Sub
                    Finally
                        connection.Close()
                    End Try

                ElseIf response = DialogResult.No Then
                    ' With No nothing is saved and the entered amount stays for editing; a YesNo
                    ' box returns no other result.
                    Textbox_Amount.Focus()
                End If
            End If
            ' The Water, Security, Communication, Internet and CableTV blocks repeat the
            ' electricity steps, differing in the radio, the picker read and the marker column
            ' updated in TableName2.
            If RadioButton_Monthly_Water.Checked = True Then
                Bill_Particulars = RadioButton_Monthly_Water.Text
                response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = DialogResult.Yes Then
                    Try
                        If connection.State = ConnectionState.Closed Then connection.Open()
                        Try
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,For_Month_Year,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Remarks.Text) & "', '" & FirstDayOfMonth(DateTimePicker_Water.Value).ToString("yyyy-MM-dd") & "','Expenses')", connection)
                            ' Water's marker column; it must match the column
                            ' RadioButton_Monthly_Water_CheckedChanged reads.
                            ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Water='" & FirstDayOfMonth(DateTimePicker_Water.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                            Me.Cursor = Cursors.Default
                            MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Remarks.Clear()
                            TextBox_Particulars.Clear()
                            RadioButton_Monthly_Water.Checked = False
                            Textbox_Amount.Text = String.Empty
                            TextBox_Remarks.Text = String.Empty
                            Expenses_Load(sender, e)
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        End Try
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        connection.Close()
                        Exit Sub
                    Finally
                        connection.Close()
                    End Try

                ElseIf response = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If
            If RadioButton_Monthly_Security.Checked = True Then
                Bill_Particulars = RadioButton_Monthly_Security.Text
                response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = DialogResult.Yes Then
                    Try
                        If connection.State = ConnectionState.Closed Then connection.Open()
                        Try
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,For_Month_Year,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Remarks.Text) & "', '" & FirstDayOfMonth(DateTimePicker_Security.Value).ToString("yyyy-MM-dd") & "','Expenses')", connection)
                            ' Security's marker column; it must match the column
                            ' RadioButton_Monthly_Security_CheckedChanged reads.
                            ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Security='" & FirstDayOfMonth(DateTimePicker_Security.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                            Me.Cursor = Cursors.Default
                            MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Remarks.Clear()
                            TextBox_Particulars.Clear()
                            RadioButton_Monthly_Security.Checked = False
                            Textbox_Amount.Text = String.Empty
                            TextBox_Remarks.Text = String.Empty
                            Expenses_Load(sender, e)
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        End Try
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        connection.Close()
                        Exit Sub
                    Finally
                        connection.Close()
                    End Try

                ElseIf response = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If
            If RadioButton_Monthly_Communication.Checked = True Then
                Bill_Particulars = RadioButton_Monthly_Communication.Text
                response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = DialogResult.Yes Then
                    Try
                        If connection.State = ConnectionState.Closed Then connection.Open()
                        Try
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,For_Month_Year,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Remarks.Text) & "', '" & FirstDayOfMonth(DateTimePicker_Communication.Value).ToString("yyyy-MM-dd") & "','Expenses')", connection)
                            ' Communication's marker column; it must match the column
                            ' RadioButton_Monthly_Communication_CheckedChanged reads.
                            ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Communication='" & FirstDayOfMonth(DateTimePicker_Communication.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                            Me.Cursor = Cursors.Default
                            MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Remarks.Clear()
                            TextBox_Particulars.Clear()
                            RadioButton_Monthly_Communication.Checked = False
                            Textbox_Amount.Text = String.Empty
                            TextBox_Remarks.Text = String.Empty
                            Expenses_Load(sender, e)
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        End Try
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        connection.Close()
                        Exit Sub
                    Finally
                        connection.Close()
                    End Try

                ElseIf response = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If
            If RadioButton_Monthly_Internet.Checked = True Then
                Bill_Particulars = RadioButton_Monthly_Internet.Text
                response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = DialogResult.Yes Then
                    Try
                        If connection.State = ConnectionState.Closed Then connection.Open()
                        Try
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,For_Month_Year,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Remarks.Text) & "', '" & FirstDayOfMonth(DateTimePicker_Internet.Value).ToString("yyyy-MM-dd") & "','Expenses')", connection)
                            ' Internet's marker column; it must match the column
                            ' RadioButton_Monthly_Internet_CheckedChanged reads.
                            ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_Internet='" & FirstDayOfMonth(DateTimePicker_Internet.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                            Me.Cursor = Cursors.Default
                            MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Remarks.Clear()
                            TextBox_Particulars.Clear()
                            RadioButton_Monthly_Internet.Checked = False
                            Textbox_Amount.Text = String.Empty
                            TextBox_Remarks.Text = String.Empty
                            Expenses_Load(sender, e)
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        End Try
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        connection.Close()
                        Exit Sub
                    Finally
                        connection.Close()
                    End Try

                ElseIf response = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If
            If RadioButton_Monthly_CableTV.Checked = True Then
                Bill_Particulars = RadioButton_Monthly_CableTV.Text
                response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If response = DialogResult.Yes Then
                    Try
                        If connection.State = ConnectionState.Closed Then connection.Open()
                        Try
                            ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,For_Month_Year,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Remarks.Text) & "', '" & FirstDayOfMonth(DateTimePicker_CableTV.Value).ToString("yyyy-MM-dd") & "','Expenses')", connection)
                            ' CableTV's marker column; it must match the column
                            ' RadioButton_Monthly_CableTV_CheckedChanged reads.
                            ExecuteNonQuery("update " & TableName2 & " set Previous_Month_Year_Expense_CableTV='" & FirstDayOfMonth(DateTimePicker_CableTV.Value).ToString("yyyy-MM-dd") & "' where KB_ID='" & My.Settings.KB_ID & "'", connection)
                            Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                            ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                            TextBox_Log.Clear()
                            Me.Cursor = Cursors.Default
                            MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                            TextBox_Remarks.Clear()
                            TextBox_Particulars.Clear()
                            RadioButton_Monthly_CableTV.Checked = False
                            Textbox_Amount.Text = String.Empty
                            TextBox_Remarks.Text = String.Empty
                            Expenses_Load(sender, e)
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        End Try
                    Catch ex As Exception
                        Me.Cursor = Cursors.Default
                        MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        connection.Close()
                        Exit Sub
                    Finally
                        connection.Close()
                    End Try

                ElseIf response = DialogResult.No Then
                    Textbox_Amount.Focus()
                End If
            End If
            ' Bill payment others, Purchases, Services and Others are the free-text kinds. Each
            ' needs TextBox_Particulars filled; an empty box, with Nothing and empty comparing
            ' equal, gets a prompt and focus instead of a save. Their confirmation caption adds
            ' the particulars in parentheses after the radio text.
            If RadioButton_Bill_Payment_Others.Checked = True Then
                If TextBox_Particulars.Text = Nothing Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please specify what is this particular bill payment for.", MsgBoxStyle.Information, "AlbeLia®")
                    TextBox_Particulars.Focus()
                Else
                    Bill_Particulars = RadioButton_Bill_Payment_Others.Text
                    response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars & "(" & TextBox_Particulars.Text & ")", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If response = DialogResult.Yes Then
                        Try
                            If connection.State = ConnectionState.Closed Then connection.Open()
                            Try
                                ' Free-text kinds store the radio text as Particulars and the
                                ' escaped TextBox_Particulars text in the Remarks column;
                                ' TextBox_Remarks is not stored, no For_Month_Year is written and
                                ' no marker in TableName2 changes, so these kinds have no
                                ' already-paid check.
                                ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Particulars.Text) & "', 'Expenses')", connection)
                                Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                                TextBox_Log.Clear()
                                Me.Cursor = Cursors.Default
                                MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                                ' Unchecking hides the save button and disables the particulars
                                ' box through RadioButton_Bill_Payment_Others_CheckedChanged
                                ' before Expenses_Load resets the rest.
                                RadioButton_Bill_Payment_Others.Checked = False
                                Textbox_Amount.Clear()
                                TextBox_Remarks.Clear()
                                TextBox_Particulars.Clear()
                                Expenses_Load(sender, e)
                            Catch ex As Exception
                                Me.Cursor = Cursors.Default
                                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                            End Try
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                            connection.Close()
                            Exit Sub
                        Finally
                            connection.Close()
                        End Try

                    ElseIf response = DialogResult.No Then
                        Textbox_Amount.Focus()
                    End If
                End If
            End If
            If RadioButton_Purchases.Checked = True Then
                If TextBox_Particulars.Text = Nothing Then
                    MsgBox("Please specify what is this particular purchases payment for.", MsgBoxStyle.Information, "AlbeLia®")
                    TextBox_Particulars.Focus()
                Else
                    ' Same statements as the Bill payment others block; only the radio text stored
                    ' as Particulars differs.
                    Bill_Particulars = RadioButton_Purchases.Text
                    response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars & "(" & TextBox_Particulars.Text & ")", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If response = DialogResult.Yes Then
                        Try
                            If connection.State = ConnectionState.Closed Then connection.Open()
                            Try
                                ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Particulars.Text) & "', 'Expenses')", connection)
                                Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                                TextBox_Log.Clear()
                                Me.Cursor = Cursors.Default
                                MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                                RadioButton_Purchases.Checked = False
                                Textbox_Amount.Clear()
                                TextBox_Remarks.Clear()
                                TextBox_Particulars.Clear()
                                Expenses_Load(sender, e)
                            Catch ex As Exception
                                Me.Cursor = Cursors.Default
                                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                            End Try
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                            connection.Close()
                            Exit Sub
                        Finally
                            connection.Close()
                        End Try

                    ElseIf response = DialogResult.No Then
                        Textbox_Amount.Focus()
                    End If
                End If
            End If
            If RadioButton_Services.Checked = True Then
                If TextBox_Particulars.Text = Nothing Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please specify what is this particular services payment for.", MsgBoxStyle.Information, "AlbeLia®")
                    TextBox_Particulars.Focus()
                Else
                    ' Same statements as the Bill payment others block, with the Services radio
                    ' text as Particulars.
                    Bill_Particulars = RadioButton_Services.Text
                    response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars & "(" & TextBox_Particulars.Text & ")", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If response = DialogResult.Yes Then
                        Try
                            If connection.State = ConnectionState.Closed Then connection.Open()
                            Try
                                ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Particulars.Text) & "', 'Expenses')", connection)
                                Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                                TextBox_Log.Clear()
                                Me.Cursor = Cursors.Default
                                MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                                RadioButton_Services.Checked = False
                                Textbox_Amount.Clear()
                                TextBox_Remarks.Clear()
                                TextBox_Particulars.Clear()
                                Expenses_Load(sender, e)
                            Catch ex As Exception
                                Me.Cursor = Cursors.Default
                                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                            End Try
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                            connection.Close()
                            Exit Sub
                        Finally
                            connection.Close()
                        End Try

                    ElseIf response = DialogResult.No Then
                        Textbox_Amount.Focus()
                    End If
                End If
            End If
            If RadioButton_Others.Checked = True Then
                If TextBox_Particulars.Text = Nothing Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Please specify what is this particular others payment for.", MsgBoxStyle.Information, "AlbeLia®")
                    TextBox_Particulars.Focus()
                    ' Returns at once; this is the last block, so skipping the rest changes
                    ' nothing.
                    Exit Sub
                Else
                    ' Same statements as the Bill payment others block, with the Others radio text
                    ' as Particulars.
                    Bill_Particulars = RadioButton_Others.Text
                    response = MessageBox.Show("will be recorded to database as EXPENSES. Please confirm.", Format(Val(amount0), "0.00") & " " & Bill_Particulars & "(" & TextBox_Particulars.Text & ")", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    If response = DialogResult.Yes Then
                        Try
                            If connection.State = ConnectionState.Closed Then connection.Open()
                            Try
                                ExecuteNonQuery("insert into " & TableName & "(KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Remarks,Transaction_Type) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd") & "','" & CDec(amount0) & "','" & Textbox_Transaction_Reference_Number.Text & "','" & Bill_Particulars & "','" & MySqlHelper.EscapeString(TextBox_Particulars.Text) & "', 'Expenses')", connection)
                                Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Expenses " & Bill_Particulars)
                                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & Date.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & TextBox_Log.Text & "')", connection)
                                TextBox_Log.Clear()
                                Me.Cursor = Cursors.Default
                                MsgBox("New " & Bill_Particulars & " expenses record inserted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                                RadioButton_Others.Checked = False
                                Textbox_Amount.Clear()
                                TextBox_Remarks.Clear()
                                TextBox_Particulars.Clear()
                                Expenses_Load(sender, e)
                            Catch ex As Exception
                                Me.Cursor = Cursors.Default
                                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                            End Try
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                            connection.Close()
                            Exit Sub
                        Finally
                            connection.Close()
                        End Try

                    ElseIf response = DialogResult.No Then
                        Textbox_Amount.Focus()
                    End If
                End If
            End If
        Else
            Me.Cursor = Cursors.Default
            ' Reached when the trimmed amount parses to zero or less; the amount keypress filter
            ' admits no minus sign.
            MsgBox("Enter amount greater than zero.", MsgBoxStyle.Information, "AlbeLia®")
            Textbox_Amount.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Wired to Button_Random and called by Expenses_Load at every reset. Random.Next with bounds 1
    ''' and 999999999 returns 1 through 999999998, the upper bound being exclusive, so the text has
    ''' at most nine digits.
    ''' </summary>
    Private Sub Button_Random_Click(sender As Object, e As EventArgs) Handles Button_Random.Click
        Try
            Dim number As String
            ' Create a new Random object 
            Dim rnd As New Random

            'Numbers only, max 9 digits or max 999999999
            number = rnd.Next(1, 999999999).ToString
            ' if somehow a shorter number is displayed prefix it with 0
            If CStr(number).Length < 9 Then
                ' PadLeft brings the text to nine characters with leading zeros, so 4567 becomes
                ' 000004567; PadRight then finds nine characters already and adds nothing.
                number = CStr(number).PadLeft(9, "0").PadRight(9, "0")
                Textbox_Transaction_Reference_Number.Text = number
            Else
                ' no need to prefix with 0
                Textbox_Transaction_Reference_Number.Text = number
            End If
        Catch ex As Exception
            ' Only string work happens in this Try, so this Catch covers number generation rather
            ' than the database.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try

        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Checks whether the reference number is already used for this KB_ID; the value is
            ' digits only and goes into the statement unescaped. When it is taken the method calls
            ' itself to draw again, each level opening and closing the shared connection, so a run
            ' of collisions nests calls until a free number turns up.
            LoadDB("Select Transaction_Reference_Number from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Reference_Number='" & Textbox_Transaction_Reference_Number.Text & "'", dt, connection)
            If dt.Rows.Count > 0 Then
                Button_Random_Click(sender, e)
            End If

        Catch ex As Exception
            ' On a database failure the reference number just drawn stays on screen without having
            ' been checked.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt.Dispose()
            connection.Close()
        End Try
    End Sub
    Private Sub RadioButton_Monthly_Electricity_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Monthly_Electricity.CheckedChanged
        ' Choosing a monthly bill enables amount entry, with the save button visible but off until
        ' an amount is typed, then proposes a month. Three reads: every month already recorded
        ' under this radio's text for this KB_ID, of any transaction type; the stored marker; and
        ' the marker plus one month computed by MySQL. With at least one earlier payment the
        ' picker moves to the month after the marker; with none it shows the marker itself.
        If RadioButton_Monthly_Electricity.Checked = True Then
            Textbox_Amount.Text = String.Empty
            Textbox_Amount.Enabled = True
            Button_Expense.Visible = True
            Button_Expense.Enabled = False
            DateTimePicker_Electricity.Enabled = True
            TextBox_Remarks.Enabled = True

            Dim dt_already_paid_electricity_expense As New DataTable
            Dim dt_previous_paid_electricity_expense As New DataTable
            Dim dt_present_paid_electricity_expense As New DataTable
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()

                ' DATE_FORMAT with %Y-%m yields the same text as .NET's yyyy-MM, which is what
                ' DateTimePicker_Electricity_ValueChanged compares against.
                LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_electricity_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Electricity.Text & "'", dt_already_paid_electricity_expense, connection)
                LoadDB("select Previous_Month_Year_Expense_Electricity from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_electricity_expense, connection)
                LoadDB("select DATE_ADD(Previous_Month_Year_Expense_Electricity, INTERVAL +1 MONTH) as present_month_electricity_expense from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_present_paid_electricity_expense, connection)
                If dt_already_paid_electricity_expense.Rows.Count > 0 Then
                    ' Rows(0) assumes TableName2 holds a row for this KB_ID with a non-null
                    ' marker; otherwise the index or CDate throws and the Catch shows the message.
                    ' Assigning Value raises DateTimePicker_Electricity_ValueChanged only if it
                    ' differs from the current value; that handler runs while this Try is still
                    ' open, finds the connection open and closes it in its own Finally.
                    DateTimePicker_Electricity.Value = CDate(dt_present_paid_electricity_expense.Rows(0)("present_month_electricity_expense"))
                Else
                    DateTimePicker_Electricity.Value = CDate(dt_previous_paid_electricity_expense.Rows(0)("Previous_Month_Year_Expense_Electricity"))
                    DateTimePicker_Electricity.Enabled = True
                End If

            Catch ex As Exception
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt_already_paid_electricity_expense.Dispose()
                dt_previous_paid_electricity_expense.Dispose()
                dt_present_paid_electricity_expense.Dispose()
                connection.Close()
            End Try
        Else
            ' Unchecking turns off this kind's picker and the shared remarks, amount and save
            ' controls; the radio that becomes checked turns on what it needs in its own handler.
            TextBox_Remarks.Enabled = False
            DateTimePicker_Electricity.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    Private Sub RadioButton_Monthly_Water_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Monthly_Water.CheckedChanged
        ' Same month proposal as electricity, reading the water marker column and setting
        ' DateTimePicker_Water, whose ValueChanged handler then runs the already-paid check.
        If RadioButton_Monthly_Water.Checked = True Then
            Textbox_Amount.Text = String.Empty
            Textbox_Amount.Enabled = True
            Button_Expense.Visible = True
            Button_Expense.Enabled = False
            DateTimePicker_Water.Enabled = True
            TextBox_Remarks.Enabled = True

            Dim dt_already_paid_water_expense As New DataTable
            Dim dt_previous_paid_water_expense As New DataTable
            Dim dt_present_paid_water_expense As New DataTable
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()

                LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_water_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Water.Text & "'", dt_already_paid_water_expense, connection)
                LoadDB("select Previous_Month_Year_Expense_Water from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_water_expense, connection)
                LoadDB("select DATE_ADD(Previous_Month_Year_Expense_Water, INTERVAL +1 MONTH) as present_month_water_expense from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_present_paid_water_expense, connection)
                If dt_already_paid_water_expense.Rows.Count > 0 Then
                    DateTimePicker_Water.Value = CDate(dt_present_paid_water_expense.Rows(0)("present_month_water_expense"))
                Else
                    DateTimePicker_Water.Value = CDate(dt_previous_paid_water_expense.Rows(0)("Previous_Month_Year_Expense_Water"))
                    DateTimePicker_Water.Enabled = True
                End If
            Catch ex As Exception
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt_already_paid_water_expense.Dispose()
                dt_previous_paid_water_expense.Dispose()
                dt_present_paid_water_expense.Dispose()
                connection.Close()
            End Try
        Else
            TextBox_Remarks.Enabled = False
            DateTimePicker_Water.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    Private Sub RadioButton_Monthly_Security_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Monthly_Security.CheckedChanged
        ' Same month proposal as electricity, reading the security marker column and setting
        ' DateTimePicker_Security, whose ValueChanged handler then runs the already-paid check.
        If RadioButton_Monthly_Security.Checked = True Then
            Textbox_Amount.Text = String.Empty
            Textbox_Amount.Enabled = True
            Button_Expense.Visible = True
            Button_Expense.Enabled = False
            DateTimePicker_Security.Enabled = True
            TextBox_Remarks.Enabled = True

            Dim dt_already_paid_security_expense As New DataTable
            Dim dt_previous_paid_security_expense As New DataTable
            Dim dt_present_paid_security_expense As New DataTable
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()

                LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_security_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Security.Text & "'", dt_already_paid_security_expense, connection)
                LoadDB("select Previous_Month_Year_Expense_Security from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_security_expense, connection)
                LoadDB("select DATE_ADD(Previous_Month_Year_Expense_Security, INTERVAL +1 MONTH) as present_month_security_expense from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_present_paid_security_expense, connection)
                If dt_already_paid_security_expense.Rows.Count > 0 Then
                    DateTimePicker_Security.Value = CDate(dt_present_paid_security_expense.Rows(0)("present_month_security_expense"))
                Else
                    DateTimePicker_Security.Value = CDate(dt_previous_paid_security_expense.Rows(0)("Previous_Month_Year_Expense_Security"))
                    DateTimePicker_Security.Enabled = True
                End If
            Catch ex As Exception
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt_already_paid_security_expense.Dispose()
                dt_previous_paid_security_expense.Dispose()
                dt_present_paid_security_expense.Dispose()
                connection.Close()
            End Try
        Else
            TextBox_Remarks.Enabled = False
            DateTimePicker_Security.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Free-text kinds enable the particulars box instead of a picker and remarks. Clearing the
    ''' amount raises Textbox_Amount_TextChanged when text was present, which turns the save button
    ''' off; nothing here sets Enabled directly.
    ''' </summary>
    Private Sub RadioButton_Bill_Payment_Others_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Bill_Payment_Others.CheckedChanged
        If RadioButton_Bill_Payment_Others.Checked = True Then
            TextBox_Particulars.Enabled = True
            Textbox_Amount.Text = String.Empty
            Button_Expense.Visible = True
            Textbox_Amount.Enabled = True
        Else
            TextBox_Particulars.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same enabling and disabling as Bill payment others, for the Purchases radio.
    ''' </summary>
    Private Sub RadioButton_Purchases_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Purchases.CheckedChanged
        If RadioButton_Purchases.Checked = True Then
            TextBox_Particulars.Enabled = True
            Textbox_Amount.Text = String.Empty
            Button_Expense.Visible = True
            Textbox_Amount.Enabled = True
        Else
            TextBox_Particulars.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same enabling and disabling as Bill payment others, for the Services radio.
    ''' </summary>
    Private Sub RadioButton_Services_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Services.CheckedChanged
        If RadioButton_Services.Checked = True Then
            TextBox_Particulars.Enabled = True
            Textbox_Amount.Text = String.Empty
            Button_Expense.Visible = True
            Textbox_Amount.Enabled = True
        Else
            TextBox_Particulars.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Same enabling and disabling as Bill payment others, for the Others radio.
    ''' </summary>
    Private Sub RadioButton_Others_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Others.CheckedChanged
        If RadioButton_Others.Checked = True Then
            TextBox_Particulars.Enabled = True
            Textbox_Amount.Text = String.Empty
            Button_Expense.Visible = True
            Textbox_Amount.Enabled = True
        Else
            TextBox_Particulars.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fires on every change to the picker, whether made by code or by the user, and decides
    ''' whether amount entry is allowed for the chosen month. It compares each recorded electricity
    ''' month, as yyyy-MM text, with the picker's month; a null For_Month_Year becomes empty text
    ''' and never matches.
    ''' </summary>
    Private Sub DateTimePicker_Electricity_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_Electricity.ValueChanged
        Dim dt_already_paid_electricity_expense As New DataTable
        Dim dt_previous_paid_electricity_expense As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_electricity_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Electricity.Text & "'", dt_already_paid_electricity_expense, connection)
            LoadDB("select Previous_Month_Year_Expense_Electricity from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_electricity_expense, connection)
            If dt_already_paid_electricity_expense.Rows.Count > 0 Then
                Dim xx As Int32
                ' Rows that do not match re-enable and clear the amount, and a match disables it
                ' and leaves the loop, so the final state says whether any row matched. Example:
                ' recorded months A and B with the picker on B: row A enables, row B shows the
                ' already-paid message, disables amount and save, and stops.
                For xx = 0 To dt_already_paid_electricity_expense.Rows.Count - 1 Step 1
                    If dt_already_paid_electricity_expense.Rows(xx)("already_paid_electricity_expense").ToString = DateTimePicker_Electricity.Value.ToString("yyyy-MM") Then
                        MsgBox(DateTimePicker_Electricity.Value.ToString("yyyy-MM") & " Electricity bill is already paid.")
                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Enabled = False
                        Exit For
                    Else
                        Textbox_Amount.Enabled = True
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Visible = True
                    End If
                Next
            Else
                ' With no electricity rows at all every month is open.
                Textbox_Amount.Enabled = True
                Textbox_Amount.Text = String.Empty
                Button_Expense.Visible = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_already_paid_electricity_expense.Dispose()
            dt_previous_paid_electricity_expense.Dispose()
            connection.Close()
        End Try
    End Sub
    Private Sub RadioButton_Monthly_Communication_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Monthly_Communication.CheckedChanged
        ' Same month proposal as electricity, reading the communication marker column and setting
        ' DateTimePicker_Communication, whose ValueChanged handler then runs the already-paid
        ' check.
        If RadioButton_Monthly_Communication.Checked = True Then
            Textbox_Amount.Text = String.Empty
            Textbox_Amount.Enabled = True
            Button_Expense.Visible = True
            Button_Expense.Enabled = False
            DateTimePicker_Communication.Enabled = True
            TextBox_Remarks.Enabled = True

            Dim dt_already_paid_Communication_expense As New DataTable
            Dim dt_previous_paid_Communication_expense As New DataTable
            Dim dt_present_paid_Communication_expense As New DataTable
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()

                LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_Communication_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Communication.Text & "'", dt_already_paid_Communication_expense, connection)
                LoadDB("select Previous_Month_Year_Expense_Communication from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_Communication_expense, connection)
                LoadDB("select DATE_ADD(Previous_Month_Year_Expense_Communication, INTERVAL +1 MONTH) as present_month_Communication_expense from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_present_paid_Communication_expense, connection)
                If dt_already_paid_Communication_expense.Rows.Count > 0 Then
                    DateTimePicker_Communication.Value = CDate(dt_present_paid_Communication_expense.Rows(0)("present_month_Communication_expense"))
                Else
                    DateTimePicker_Communication.Value = CDate(dt_previous_paid_Communication_expense.Rows(0)("Previous_Month_Year_Expense_Communication"))
                    DateTimePicker_Communication.Enabled = True
                End If
            Catch ex As Exception
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt_already_paid_Communication_expense.Dispose()
                dt_previous_paid_Communication_expense.Dispose()
                dt_present_paid_Communication_expense.Dispose()
                connection.Close()
            End Try
        Else
            TextBox_Remarks.Enabled = False
            DateTimePicker_Communication.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    Private Sub RadioButton_Monthly_Internet_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Monthly_Internet.CheckedChanged
        ' Same month proposal as electricity, reading the internet marker column and setting
        ' DateTimePicker_Internet, whose ValueChanged handler then runs the already-paid check.
        If RadioButton_Monthly_Internet.Checked = True Then
            Textbox_Amount.Text = String.Empty
            Textbox_Amount.Enabled = True
            Button_Expense.Visible = True
            Button_Expense.Enabled = False
            DateTimePicker_Internet.Enabled = True
            TextBox_Remarks.Enabled = True

            Dim dt_already_paid_Internet_expense As New DataTable
            Dim dt_previous_paid_Internet_expense As New DataTable
            Dim dt_present_paid_Internet_expense As New DataTable
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()

                LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_Internet_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Internet.Text & "'", dt_already_paid_Internet_expense, connection)
                LoadDB("select Previous_Month_Year_Expense_Internet from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_Internet_expense, connection)
                LoadDB("select DATE_ADD(Previous_Month_Year_Expense_Internet, INTERVAL +1 MONTH) as present_month_Internet_expense from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_present_paid_Internet_expense, connection)
                If dt_already_paid_Internet_expense.Rows.Count > 0 Then
                    DateTimePicker_Internet.Value = CDate(dt_present_paid_Internet_expense.Rows(0)("present_month_Internet_expense"))
                Else
                    DateTimePicker_Internet.Value = CDate(dt_previous_paid_Internet_expense.Rows(0)("Previous_Month_Year_Expense_Internet"))
                    DateTimePicker_Internet.Enabled = True
                End If
            Catch ex As Exception
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt_already_paid_Internet_expense.Dispose()
                dt_previous_paid_Internet_expense.Dispose()
                dt_present_paid_Internet_expense.Dispose()
                connection.Close()
            End Try
        Else
            TextBox_Remarks.Enabled = False
            DateTimePicker_Internet.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    Private Sub RadioButton_Monthly_CableTV_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Monthly_CableTV.CheckedChanged
        ' Same month proposal as electricity, reading the CableTV marker column and setting
        ' DateTimePicker_CableTV, whose ValueChanged handler then runs the already-paid check.
        If RadioButton_Monthly_CableTV.Checked = True Then
            Textbox_Amount.Text = String.Empty
            Textbox_Amount.Enabled = True
            Button_Expense.Visible = True
            Button_Expense.Enabled = False
            DateTimePicker_CableTV.Enabled = True
            TextBox_Remarks.Enabled = True

            Dim dt_already_paid_CableTV_expense As New DataTable
            Dim dt_previous_paid_CableTV_expense As New DataTable
            Dim dt_present_paid_CableTV_expense As New DataTable
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()

                LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_CableTV_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_CableTV.Text & "'", dt_already_paid_CableTV_expense, connection)
                LoadDB("select Previous_Month_Year_Expense_CableTV from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_CableTV_expense, connection)
                LoadDB("select DATE_ADD(Previous_Month_Year_Expense_CableTV, INTERVAL +1 MONTH) as present_month_CableTV_expense from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_present_paid_CableTV_expense, connection)
                If dt_already_paid_CableTV_expense.Rows.Count > 0 Then
                    DateTimePicker_CableTV.Value = CDate(dt_present_paid_CableTV_expense.Rows(0)("present_month_CableTV_expense"))
                Else
                    DateTimePicker_CableTV.Value = CDate(dt_previous_paid_CableTV_expense.Rows(0)("Previous_Month_Year_Expense_CableTV"))
                    DateTimePicker_CableTV.Enabled = True
                End If
            Catch ex As Exception
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt_already_paid_CableTV_expense.Dispose()
                dt_previous_paid_CableTV_expense.Dispose()
                dt_present_paid_CableTV_expense.Dispose()
                connection.Close()
            End Try
        Else
            TextBox_Remarks.Enabled = False
            DateTimePicker_CableTV.Enabled = False
            Button_Expense.Visible = False
            Textbox_Amount.Enabled = False
        End If
    End Sub
    Private Sub DateTimePicker_Communication_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_Communication.ValueChanged
        ' Same already-paid check as electricity, matching rows whose Particulars equals the
        ' Communication radio's text; a match disables amount entry and leaves the loop.
        Dim dt_already_paid_Communication_expense As New DataTable
        Dim dt_previous_paid_Communication_expense As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_Communication_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Communication.Text & "'", dt_already_paid_Communication_expense, connection)
            LoadDB("select Previous_Month_Year_Expense_Communication from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_Communication_expense, connection)
            If dt_already_paid_Communication_expense.Rows.Count > 0 Then
                Dim xx As Int32
                For xx = 0 To dt_already_paid_Communication_expense.Rows.Count - 1 Step 1
                    If dt_already_paid_Communication_expense.Rows(xx)("already_paid_Communication_expense").ToString = DateTimePicker_Communication.Value.ToString("yyyy-MM") Then
                        MsgBox(DateTimePicker_Communication.Value.ToString("yyyy-MM") & " Communication bill is already paid.")
                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Enabled = False
                        Exit For
                    Else
                        Textbox_Amount.Enabled = True
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Visible = True
                    End If
                Next
            Else
                Textbox_Amount.Enabled = True
                Textbox_Amount.Text = String.Empty
                Button_Expense.Visible = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_already_paid_Communication_expense.Dispose()
            dt_previous_paid_Communication_expense.Dispose()
            connection.Close()
        End Try
    End Sub
    Private Sub DateTimePicker_Internet_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_Internet.ValueChanged
        ' Same already-paid check as electricity, matching rows whose Particulars equals the
        ' Internet radio's text; a match disables amount entry and leaves the loop.
        Dim dt_already_paid_Internet_expense As New DataTable
        Dim dt_previous_paid_Internet_expense As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_Internet_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Internet.Text & "'", dt_already_paid_Internet_expense, connection)
            LoadDB("select Previous_Month_Year_Expense_Internet from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_Internet_expense, connection)
            If dt_already_paid_Internet_expense.Rows.Count > 0 Then
                Dim xx As Int32
                For xx = 0 To dt_already_paid_Internet_expense.Rows.Count - 1 Step 1
                    If dt_already_paid_Internet_expense.Rows(xx)("already_paid_Internet_expense").ToString = DateTimePicker_Internet.Value.ToString("yyyy-MM") Then
                        MsgBox(DateTimePicker_Internet.Value.ToString("yyyy-MM") & " Internet bill is already paid.")
                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Enabled = False
                        Exit For
                    Else
                        Textbox_Amount.Enabled = True
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Visible = True
                    End If
                Next
            Else
                Textbox_Amount.Enabled = True
                Textbox_Amount.Text = String.Empty
                Button_Expense.Visible = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_already_paid_Internet_expense.Dispose()
            dt_previous_paid_Internet_expense.Dispose()
            connection.Close()
        End Try
    End Sub
    Private Sub DateTimePicker_CableTV_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_CableTV.ValueChanged
        ' Same already-paid check as electricity, matching rows whose Particulars equals the
        ' CableTV radio's text; a match disables amount entry and leaves the loop.
        Dim dt_already_paid_CableTV_expense As New DataTable
        Dim dt_previous_paid_CableTV_expense As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_CableTV_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_CableTV.Text & "'", dt_already_paid_CableTV_expense, connection)
            LoadDB("select Previous_Month_Year_Expense_CableTV from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_CableTV_expense, connection)
            If dt_already_paid_CableTV_expense.Rows.Count > 0 Then
                Dim xx As Int32
                For xx = 0 To dt_already_paid_CableTV_expense.Rows.Count - 1 Step 1
                    If dt_already_paid_CableTV_expense.Rows(xx)("already_paid_CableTV_expense").ToString = DateTimePicker_CableTV.Value.ToString("yyyy-MM") Then
                        MsgBox(DateTimePicker_CableTV.Value.ToString("yyyy-MM") & " CableTV bill is already paid.")
                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Enabled = False
                        Exit For
                    Else
                        Textbox_Amount.Enabled = True
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Visible = True
                    End If
                Next
            Else
                Textbox_Amount.Enabled = True
                Textbox_Amount.Text = String.Empty
                Button_Expense.Visible = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_already_paid_CableTV_expense.Dispose()
            dt_previous_paid_CableTV_expense.Dispose()
            connection.Close()
        End Try
    End Sub
    Private Sub TextBox_Remarks_TextChanged_1(sender As Object, e As EventArgs) Handles TextBox_Remarks.TextChanged
        ' Re-sends the remarks prompt whenever the box becomes empty, as after the Clear calls in
        ' Button_Expense_Click.
        If TextBox_Remarks.Text = Nothing Then
            SendMessage(Me.TextBox_Remarks.Handle, &H1501, 0, "Type here no special character")
        End If
    End Sub
    Private Sub TextBox_Particulars_TextChanged_1(sender As Object, e As EventArgs) Handles TextBox_Particulars.TextChanged
        ' Re-sends the particulars prompt whenever the box becomes empty, as after a save clears
        ' it.
        If TextBox_Particulars.Text = Nothing Then
            SendMessage(Me.TextBox_Particulars.Handle, &H1501, 0, "Type here no special character")
        End If
    End Sub

    Private Sub Button_Cancel_Delete_Click(sender As Object, e As EventArgs) Handles Button_Cancel_Delete.Click
        ' Cancelling a delete is a full reset through Expenses_Load, which hides the delete panel,
        ' re-enables the grid and restarts Timer1; the cached row values are left as they were.
        Expenses_Load(sender, e)
    End Sub

    Private Sub Button_Search_Click(sender As Object, e As EventArgs) Handles Button_Search.Click
        Me.Cursor = Cursors.WaitCursor
        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Finds rows of the same four types whose reference number starts with the typed text,
            ' using LIKE with a trailing % on the escaped input. Unlike Expenses_Load the query
            ' has no ORDER BY, so row order is not fixed.
            LoadDB("select Transaction_Reference_Number,Transaction_Type,Particulars,For_Month_Year,Amount,Bill_Status,Transaction_Date,Account_Number,Transaction_Date_Used,Remarks from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Expenses' and Transaction_Reference_Number like'" & MySqlHelper.EscapeString(TextBoxSearch.Text) & "%') or (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Discount' and Transaction_Reference_Number like'" & MySqlHelper.EscapeString(TextBoxSearch.Text) & "%') or (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive' and Transaction_Reference_Number like'" & MySqlHelper.EscapeString(TextBoxSearch.Text) & "%') or (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Advance Payment' and Transaction_Reference_Number like'" & MySqlHelper.EscapeString(TextBoxSearch.Text) & "%')", dt, connection)
            ' With no match the grid keeps what it showed before, and the message names the
            ' searched text.
            If dt.Rows.Count > 0 Then
                Me.DataGridView_Expenses.DataSource = Nothing
                Me.DataGridView_Expenses.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                Me.DataGridView_Expenses.DataSource = dt
                DataGridView_Expenses.ClearSelection()
                'Format cells in DataGridView
                Me.DataGridView_Expenses.Columns("Amount").DefaultCellStyle.Format = "0.00"
                Me.DataGridView_Expenses.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
                Me.DataGridView_Expenses.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                Me.DataGridView_Expenses.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            Else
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
            ' Closing and disposing happen in Finally whether or not rows were found; the disposed
            ' table stays bound and displayed, as in Expenses_Load.
            connection.Close()
            dt.Dispose()
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub Button_Clear_Click(sender As Object, e As EventArgs) Handles Button_Clear.Click
        Me.Cursor = Cursors.WaitCursor
        ' Clearing the box raises TextBoxSearch_TextChanged, which already disables Search; the
        ' explicit line below keeps that state even when the box was already empty.
        TextBoxSearch.Clear()
        TextBoxSearch.CharacterCasing = CharacterCasing.Normal
        SendMessage(Me.TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        Button_Search.Enabled = False
        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Same query and formatting as Expenses_Load; this restores the full list without
            ' resetting the entry panels or drawing a new reference number.
            LoadDB("Select Transaction_Reference_Number,Transaction_Type,Particulars,For_Month_Year,Amount,Bill_Status,Transaction_Date,Account_Number,Transaction_Date_Used,Remarks from " & TableName & " where (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Expenses') or (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Discount') or (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Officer Monthly Incentive') or (KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Advance Payment') order by Transaction_Date", dt, connection)

            Me.DataGridView_Expenses.DataSource = Nothing
            Me.DataGridView_Expenses.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            Me.DataGridView_Expenses.DataSource = dt
            DataGridView_Expenses.ClearSelection()
            'Format cells in DataGridView
            Me.DataGridView_Expenses.Columns("Amount").DefaultCellStyle.Format = "0.00"
            Me.DataGridView_Expenses.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
            Me.DataGridView_Expenses.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.DataGridView_Expenses.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Label_Search_Click(sender As Object, e As EventArgs) Handles Label_Search.Click

    End Sub

    Private Sub DateTimePicker_Water_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_Water.ValueChanged
        ' Same already-paid check as electricity, matching rows whose Particulars equals the Water
        ' radio's text; a match disables amount entry and leaves the loop.
        Dim dt_already_paid_water_expense As New DataTable
        Dim dt_previous_paid_water_expense As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_water_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Water.Text & "'", dt_already_paid_water_expense, connection)
            LoadDB("select Previous_Month_Year_Expense_Water from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_water_expense, connection)
            If dt_already_paid_water_expense.Rows.Count > 0 Then
                Dim xx As Int32
                For xx = 0 To dt_already_paid_water_expense.Rows.Count - 1 Step 1
                    If dt_already_paid_water_expense.Rows(xx)("already_paid_water_expense").ToString = DateTimePicker_Water.Value.ToString("yyyy-MM") Then
                        MsgBox(DateTimePicker_Water.Value.ToString("yyyy-MM") & " Water bill is already paid.")
                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Enabled = False
                        Exit For
                    Else
                        Textbox_Amount.Enabled = True
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Visible = True
                    End If
                Next
            Else
                Textbox_Amount.Enabled = True
                Textbox_Amount.Text = String.Empty
                Button_Expense.Visible = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_already_paid_water_expense.Dispose()
            dt_previous_paid_water_expense.Dispose()
            connection.Close()
        End Try
    End Sub

    Private Sub DateTimePicker_Security_ValueChanged_1(sender As Object, e As EventArgs) Handles DateTimePicker_Security.ValueChanged
        ' Same already-paid check as electricity, matching rows whose Particulars equals the
        ' Security radio's text; a match disables amount entry and leaves the loop.
        Dim dt_already_paid_security_expense As New DataTable
        Dim dt_previous_paid_security_expense As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("select DATE_FORMAT(For_Month_Year, '%Y-%m') as already_paid_security_expense from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Particulars='" & RadioButton_Monthly_Security.Text & "'", dt_already_paid_security_expense, connection)
            LoadDB("select Previous_Month_Year_Expense_Security from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt_previous_paid_security_expense, connection)
            If dt_already_paid_security_expense.Rows.Count > 0 Then
                Dim xx As Int32
                For xx = 0 To dt_already_paid_security_expense.Rows.Count - 1 Step 1
                    If dt_already_paid_security_expense.Rows(xx)("already_paid_security_expense").ToString = DateTimePicker_Security.Value.ToString("yyyy-MM") Then
                        MsgBox(DateTimePicker_Security.Value.ToString("yyyy-MM") & " Security bill is already paid.")
                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Enabled = False
                        Exit For
                    Else
                        Textbox_Amount.Enabled = True
                        Textbox_Amount.Text = String.Empty
                        Button_Expense.Visible = True
                    End If
                Next
            Else
                Textbox_Amount.Enabled = True
                Textbox_Amount.Text = String.Empty
                Button_Expense.Visible = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt_already_paid_security_expense.Dispose()
            dt_previous_paid_security_expense.Dispose()
            connection.Close()
        End Try
    End Sub
    'Logger
    Delegate Sub dLogger(ByVal str As String)
    ''' <summary>
    ''' Appends one line to TextBox_Log. From a thread other than the UI thread, Invoke marshals the
    ''' call through the dLogger delegate and waits for it; on the UI thread the line and vbNewLine
    ''' are appended, the caret goes just before the last character and ScrollToCaret brings the end
    ''' into view. Button_Expense_Click reads TextBox_Log.Text right after calling it, so the stored
    ''' log includes that newline.
    ''' </summary>
    Private Sub Log(ByVal str As String)
        If TextBox_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            TextBox_Log.Invoke(d, New Object() {str})
        Else
            TextBox_Log.AppendText(str & vbNewLine)
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            TextBox_Log.ScrollToCaret()
        End If
    End Sub
End Class
