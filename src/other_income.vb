Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Public Class other_income
    ''' <summary>
    ''' Win32 SendMessage import whose lParam is marshalled as a wide-character string, so a managed
    ''' String can be passed directly; here it is only used with message &amp;H1501, the standard
    ''' cue-banner message, to show grey placeholder text in an empty text box.
    ''' </summary>
    <Runtime.InteropServices.DllImport("user32.dll", CharSet:=Runtime.InteropServices.CharSet.Auto)> Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPWStr)> ByVal lParam As String) As Integer
    End Function

    Private Sub Textbox_Particulars_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox_Particulars.KeyPress
        ' Accepts a key only if it is Backspace, a separator character such as a space, a letter,
        ' a digit, or one of the four listed character codes; every other key is swallowed by
        ' setting Handled to True.
        e.Handled = Not (e.KeyChar = Chr(Keys.Back)) And Not (Char.IsSeparator(e.KeyChar)) And Not (Char.IsLetter(e.KeyChar)) And Not (Char.IsDigit(e.KeyChar)) And Not (Asc(e.KeyChar) = 241) And Not (Asc(e.KeyChar) = 95) And Not (Asc(e.KeyChar) = 209) And Not (Asc(e.KeyChar) = 46)
    End Sub
    ''' <summary>
    ''' Transaction_Reference_Number_Ram, Transaction_Type_Ram and Particulars_Ram are copied from
    ''' the grid on a right-click and later read by DeleteToolStripMenuItem_Click to fill the delete
    ''' panel. They keep the last right-clicked row until another one is captured.
    ''' </summary>
    Dim Transaction_Date_Ram As String
    Dim Amount_Ram As String
    Dim Transaction_Reference_Number_Ram As String
    Dim Particulars_Ram As String
    Dim Transaction_Type_Ram As String

    Private Sub Textbox_Particulars_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Textbox_Particulars.Validating
        Textbox_Particulars.Text = Textbox_Particulars.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Filters keys so the amount box holds digits with at most one decimal point and at most two
    ''' decimals after it.
    ''' </summary>
    Private Sub Textbox_Amount_keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Textbox_Amount.KeyPress
        ' only enter numbers with decimals
        If Not e.KeyChar = Chr(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            ' If not entering number digit , let escape
            e.Handled = True
            Return
        End If

        ' only allow one decimal point
        If e.KeyChar = "." And Not Textbox_Amount.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If

        ' If its  legimate number dont let escape
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        ' Limits decimals only when the caret is right of the point. Example: text "12.34" with
        ' the caret at the end gives SelectionStart 5 > IndexOf 2 and Length 5 >= 2+3, so the
        ' digit is blocked. With the caret before the point, digits are still allowed.
        If Char.IsDigit(e.KeyChar) AndAlso Not Textbox_Amount.Text.IndexOf(".") = -1 Then

            If Textbox_Amount.SelectionStart > Textbox_Amount.Text.IndexOf(".") AndAlso Textbox_Amount.Text.Length >= Textbox_Amount.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub
    Private Sub Textbox_Amount_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Textbox_Amount.Validating
        Textbox_Amount.Text = Textbox_Amount.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' The search box takes only numeric characters, Backspace and a period, matching reference
    ''' numbers made of digits.
    ''' </summary>
    Private Sub TextboxSearch_keypress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxSearch.KeyPress
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = Chr(Keys.Back) Or e.KeyChar = "."c)
    End Sub
    Private Sub TextboxSearch_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextBoxSearch.Validating
        TextBoxSearch.Text = TextBoxSearch.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' In VB an empty string compares equal to Nothing, so both tests agree. The Record button is
    ''' enabled only while the amount box has text.
    ''' </summary>
    Private Sub Textbox_Amount_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbox_Amount.TextChanged
        If Textbox_Amount.Text = Nothing Then
            Button_Income.Enabled = False
        Else
            Button_Income.Enabled = True
        End If
        If Textbox_Amount.Text = String.Empty Then
            Button_Income.Enabled = False
        Else
            Button_Income.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Opens LoginFormOtherIncomeDelete as a modal dialog, so this form waits until that dialog
    ''' closes.
    ''' </summary>
    Private Sub Button_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Delete.Click
        LoginFormOtherIncomeDelete.ShowDialog()
    End Sub

    ''' <summary>
    ''' Validates the entry, asks for confirmation, inserts the income row and a matching log row,
    ''' then resets the form through other_income_Load.
    ''' </summary>
    Private Sub Button_Income_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Income.Click
        Me.Cursor = Cursors.WaitCursor
        Dim Amount As String = Textbox_Amount.Text
        ' Drops a trailing point the keypress filter allows, so "12." becomes "12" before
        ' conversion.
        Amount = Amount.TrimEnd(".")
        Dim EmptyParticular As Boolean
        EmptyParticular = Textbox_Particulars.Text = String.Empty
        ' With implicit conversion True compares as -1, so this branch runs exactly when the
        ' particulars box is empty.
        If EmptyParticular = -1 Then
            Me.Cursor = Cursors.Default
            MsgBox("Please specify what is this particular Other Income transaction.", vbQuestion, "AlbeLia®")
            Textbox_Particulars.Focus()
            Return
        End If

        ' The amount is shown in the dialog caption, formatted to two decimals through Val, while
        ' the body text asks for confirmation. The returned DialogResult is compared with vbYes
        ' and vbNo, which share its numeric values.
        Dim EmptyAmount As Integer = MessageBox.Show("will be recorded In the database. Please confirm.", "Amount: " + Format(Val(Amount), "0.00") + " as Other Income", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If EmptyAmount = vbYes Then
            Try
                ' The connection is shared across the form, so it is opened only if closed, and
                ' every path below closes it again.
                If (connection.State = ConnectionState.Closed) Then connection.Open()
                ' Entries of zero, such as "0" or "0.00", reach this check and are rejected here
                ' rather than inserted.
                If CDec(Amount) > 0 Then
                    Using cmd As New MySqlCommand("insert into " & TableName & " (KB_ID,Transaction_Date,Amount,Transaction_Reference_Number,Particulars,Transaction_Type) values (@KB_ID,@Transaction_Date,@Amount,@Transaction_Reference_Number,@Particulars,@Transaction_Type)", connection)
                        cmd.Parameters.AddWithValue("@KB_ID", My.Settings.KB_ID)
                        ' The stored date comes from the clock at the moment of the click, not
                        ' from the text shown in Textbox_Transaction_Date.
                        cmd.Parameters.AddWithValue("@Transaction_Date", Date.Now.ToString("yyyy-MM-dd"))
                        cmd.Parameters.AddWithValue("@Amount", CDec(Amount))
                        cmd.Parameters.AddWithValue("@Transaction_Reference_Number", Textbox_Transaction_Reference_Number.Text)
                        cmd.Parameters.AddWithValue("@Particulars", Textbox_Particulars.Text)
                        ' Transaction_Type is fixed to "Other income", the same literal the load,
                        ' clear and search queries filter on, so these rows show up in this form's
                        ' grid.
                        cmd.Parameters.AddWithValue("@Transaction_Type", "Other income")
                        cmd.ExecuteNonQuery()
                    End Using
                    ' Log writes the entry into TextBox_Log, and the next insert stores that box's
                    ' text. The order matters: Log must run first, and the box is cleared
                    ' afterwards, so each insert logs just this one entry.
                    Log("TRN " & Textbox_Transaction_Reference_Number.Text & " " & "Other Income")
                    Using cmdLog As New MySqlCommand("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values (@KB_ID,@Log_Date,@Log)", connection)
                        cmdLog.Parameters.AddWithValue("@KB_ID", My.Settings.KB_ID)
                        cmdLog.Parameters.AddWithValue("@Log_Date", Date.Now.ToString("yyyy-MM-dd HH:mm:ss"))
                        cmdLog.Parameters.AddWithValue("@Log", TextBox_Log.Text)
                        cmdLog.ExecuteNonQuery()
                    End Using
                    TextBox_Log.Clear()
                    Me.Cursor = Cursors.Default
                    MsgBox("New Other Income record inserted successfully.", vbInformation, "AlbeLia®")
                    Textbox_Amount.Text = String.Empty
                    Textbox_Particulars.Text = String.Empty
                    connection.Close()
                    ' Reloading resets the form: it generates a fresh reference number, disables
                    ' the Record button and refreshes the grid with the new row.
                    other_income_Load(sender, e)
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox("Enter amount greater than zero.", vbInformation, "AlbeLia®")
                    Textbox_Amount.Focus()
                End If
            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
                connection.Close()
                Return
            Finally
                connection.Close()
            End Try
        ElseIf EmptyAmount = vbNo Then
            Textbox_Amount.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub
 

    ''' <summary>
    ''' While the search box has text, it is switched to uppercase and Search is enabled. An empty
    ''' box disables Search.
    ''' </summary>
    Private Sub TextBoxSearch_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxSearch.TextChanged
        If TextBoxSearch.Text = String.Empty Or TextBoxSearch.Text = Nothing Then
            Button_Search.Enabled = False
        Else
            TextBoxSearch.CharacterCasing = CharacterCasing.Upper
            Button_Search.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' A right-click first moves CurrentCell to the clicked cell, so CurrentRow is the row under
    ''' the mouse. The row's values are then stored in the fields for a later delete.
    ''' </summary>
    Private Sub DataGridViewOtherIncome_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridViewOtherIncome.CellMouseDown
        If e.Button = MouseButtons.Right Then
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                DataGridViewOtherIncome.CurrentCell = DataGridViewOtherIncome(e.ColumnIndex, e.RowIndex)
            End If
            Dim RowIndexToBeDeleted As Integer
            With DataGridViewOtherIncome
                ' Clicks on the column header have RowIndex -1 and capture nothing, leaving the
                ' previously stored values in place.
                If e.RowIndex >= 0 Then
                    RowIndexToBeDeleted = .CurrentRow.Index
                    Transaction_Reference_Number_Ram = .Rows(RowIndexToBeDeleted).Cells("Transaction_Reference_Number").Value.ToString()
                    Transaction_Date_Ram = .Rows(RowIndexToBeDeleted).Cells("Transaction_Date").Value.ToString()
                    Transaction_Type_Ram = .Rows(RowIndexToBeDeleted).Cells("Transaction_Type").Value.ToString()
                    Amount_Ram = .Rows(RowIndexToBeDeleted).Cells("Amount").Value.ToString()
                    Particulars_Ram = .Rows(RowIndexToBeDeleted).Cells("Particulars").Value.ToString()
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Builds a random nine-digit reference number, then checks the table for the same number under
    ''' the current KB_ID, and calls itself again whenever a match exists.
    ''' </summary>
    Private Sub Button_Random_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Random.Click
        'GENERATING TRANSACTION REFERENCE NUMBER, STRING VALUE
        Try
            Dim Random = New Random()
            Dim TRN As String
            ' Next(1, 999999999) yields 1 to 999999998. Shorter results are zero-padded on the
            ' left, so 4521 becomes "000004521".
            TRN = Random.Next(1, 999999999).ToString()
            If TRN.Length < 9 Then
                TRN = TRN.PadLeft(9, "0").PadRight(9, "0")
            End If
            Textbox_Transaction_Reference_Number.Text = TRN
        Catch ex As Exception
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
        End Try
        Dim data As DataTable = New DataTable
        Try
            If (connection.State = ConnectionState.Closed) Then connection.Open()
            LoadDB("Select Transaction_Reference_Number from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Reference_Number='" & Textbox_Transaction_Reference_Number.Text & "'", data, connection)
            If data.Rows.Count > 0 Then
                Button_Random_Click(sender, e)
            End If
        Catch ex As Exception
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
        Finally
            data.Dispose()
            connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the date box showing the current date and time on every tick. Timer1 is enabled in
    ''' other_income_Load.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Textbox_Transaction_Date.Text = Date.Now.ToString()
    End Sub

    ''' <summary>
    ''' When the box becomes empty, the placeholder text is set again so it reappears.
    ''' </summary>
    Private Sub Textbox_Particulars_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Textbox_Particulars.TextChanged
        If Textbox_Particulars.Text = Nothing Then
            SendMessage(Textbox_Particulars.Handle, &H1501, 0, "Type here no special character")
        End If
    End Sub

    ''' <summary>
    ''' Cancelling a delete just reloads the form, which hides the delete panel and shows the amount
    ''' and reference panels again.
    ''' </summary>
    Private Sub Button_Cancel_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Cancel_Delete.Click
        other_income_Load(sender, e)
    End Sub
    ''' <summary>
    ''' Lists Other income rows for the current KB_ID whose reference number starts with the typed
    ''' text. A search for "123" appends "%", so "123%" matches "123000045" but not "000123000".
    ''' </summary>
    Private Sub Button_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Search.Click
        Me.Cursor = Cursors.WaitCursor
        Dim data3 As DataTable = New DataTable
        Try
            If (connection.State = ConnectionState.Closed) Then connection.Open()
            Using cmdSearch As New MySqlCommand("select Transaction_Date,Transaction_Reference_Number,Amount,Transaction_Type,Particulars from " & TableName & " where KB_ID=@KB_ID and Transaction_Type='Other income' and Transaction_Reference_Number like @Search order by Transaction_Date", connection)
                cmdSearch.Parameters.AddWithValue("@KB_ID", My.Settings.KB_ID)
                cmdSearch.Parameters.AddWithValue("@Search", TextBoxSearch.Text & "%")
                Using adapter As New MySqlDataAdapter(cmdSearch)
                    adapter.Fill(data3)
                End Using
            End Using
            ' The grid is rebound only when something matched. Otherwise it keeps its previous
            ' rows and a not-found message is shown.
            If data3.Rows.Count > 0 Then
                DataGridViewOtherIncome.DataSource = Nothing
                DataGridViewOtherIncome.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridViewOtherIncome.DataSource = data3
                DataGridViewOtherIncome.ClearSelection()
                ' The Amount column exists because the select names it. Formatting "0.00" shows 5
                ' as "5.00".
                DataGridViewOtherIncome.Columns("Amount").DefaultCellStyle.Format = "0.00"
                DataGridViewOtherIncome.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                DataGridViewOtherIncome.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            Else
                Me.Cursor = Cursors.Default
                MsgBox(TextBoxSearch.Text + " not found.", vbExclamation, "AlbeLia®")
                TextBoxSearch.Focus()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Return
        Finally
            connection.Close()
            data3.Dispose()
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Resets the search box to normal casing with its placeholder and Search disabled, then
    ''' reloads the full Other income list for this KB_ID.
    ''' </summary>
    Private Sub Button_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Clear.Click
        Me.Cursor = Cursors.WaitCursor
        TextBoxSearch.Clear()
        TextBoxSearch.CharacterCasing = CharacterCasing.Normal
        SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        Button_Search.Enabled = False
        Dim data As DataTable = New DataTable
        Try
            If (connection.State = ConnectionState.Closed) Then connection.Open()
            LoadDB("Select Transaction_Date,Transaction_Reference_Number,Amount,Transaction_Type,Particulars from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' order by Transaction_Date", data, connection)
            DataGridViewOtherIncome.DataSource = Nothing
            DataGridViewOtherIncome.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridViewOtherIncome.DataSource = data
            DataGridViewOtherIncome.ClearSelection()
            DataGridViewOtherIncome.Columns("Amount").DefaultCellStyle.Format = "0.00"
            DataGridViewOtherIncome.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewOtherIncome.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Return
        Finally
            data.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Form load handler, also called by other code in this form to reset the screen. It sets a
    ''' fixed size, generates a reference number, restores default control states and fills the grid
    ''' with all Other income rows for the current KB_ID.
    ''' </summary>
    Public Sub Other_income_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        Me.Size = New System.Drawing.Size(705, 700)
        ' Button_Random_Click opens and closes the shared connection itself, so the reopen check
        ' below is still needed.
        Button_Random_Click(sender, e)
        Button_Income.Enabled = False
        Textbox_Amount.Enabled = True
        Timer1.Enabled = True
        Button_Search.Enabled = False
        GroupBox_Amount.Visible = True
        GroupBox_TRN.Visible = True
        GroupBox_Delete.Visible = False
        Dim data As DataTable = New DataTable
        Try
            ' Uppercase casing is kept only if a search term is still present; otherwise the
            ' placeholder is shown.
            If TextBoxSearch.Text = Nothing Then
                TextBoxSearch.CharacterCasing = CharacterCasing.Normal
                SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
            Else
                TextBoxSearch.CharacterCasing = CharacterCasing.Upper
            End If
            If Textbox_Particulars.Text = Nothing Then
                SendMessage(Textbox_Particulars.Handle, &H1501, 0, "Type here no special character")
            End If
            If (connection.State = ConnectionState.Closed) Then connection.Open()
            LoadDB("Select Transaction_Date,Transaction_Reference_Number,Amount,Transaction_Type,Particulars from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Type='Other income' order by Transaction_Date", data, connection)
            DataGridViewOtherIncome.DataSource = Nothing
            DataGridViewOtherIncome.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridViewOtherIncome.DataSource = data
            DataGridViewOtherIncome.ClearSelection()
            DataGridViewOtherIncome.Columns("Amount").DefaultCellStyle.Format = "0.00"
            DataGridViewOtherIncome.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewOtherIncome.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Return
        Finally
            data.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Moves the stored right-clicked row into the delete panel's labels, then swaps the visible
    ''' panels.
    ''' </summary>
    Private Sub DeleteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        Label_TRN_To_Be_Deleted.Text = Transaction_Reference_Number_Ram
        ' Assigning Nothing to a label's Text yields an empty string, so with no earlier
        ' right-click this shows the instructions and stops before any panel changes.
        If Label_TRN_To_Be_Deleted.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("To select an other income for deletion, place the cursor and right-click inside the bounding lines of its corresponding row.", vbInformation, "AlbeLia®")
            Return
        End If
        Label_Transaction_Type_To_Be_Deleted.Text = Transaction_Type_Ram
        Label_Particular_To_Be_Deleted.Text = Particulars_Ram
        GroupBox_Delete.Visible = True
        GroupBox_TRN.Visible = False
        GroupBox_Amount.Visible = False
        Me.Cursor = Cursors.Default
    End Sub

#Region "Logging"

    Delegate Sub dLogger(ByVal str As String)
    ''' <summary>
    ''' Appends a line to TextBox_Log from any thread. Calls from another thread are re-invoked on
    ''' the UI thread through the dLogger delegate, since the control must be touched only there.
    ''' </summary>
    Private Sub Log(ByVal str As String)
        If Me.TextBox_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            Me.TextBox_Log.Invoke(d, New Object() {str})
        Else
            TextBox_Log.AppendText(str + vbCrLf)
            ' Set the current caret position to the end
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            ' Scroll the text box to the caret position
            TextBox_Log.ScrollToCaret()
        End If
    End Sub
#End Region

End Class
