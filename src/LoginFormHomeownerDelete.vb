Imports System.Data.Odbc
''' <summary>
''' Password prompt that deletes the account shown on Unit_management once the entered password
''' matches the one stored for this KB_ID and the user confirms, then saves the log text to
''' TableName4.
''' </summary>
Public Class LoginFormHomeownerDelete

    'Delegate declaration.
    Public Delegate Sub dLogger(ByVal str As String)

    Private Sub PasswordTextBox_keypress(sender As Object, e As KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        ' Marks every key as handled, so it is dropped, unless it is a digit, Backspace or '.';
        ' for 'a', IsNumber is False and the other two tests hold, so Handled becomes True.
        e.Handled = Char.IsNumber(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> "."
    End Sub

    Private Sub PasswordTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PasswordTextBox.Validating
        ' Removes every apostrophe when focus leaves the box, so a pasted 12'3 is compared on OK
        ' as 123.
        PasswordTextBox.Text = PasswordTextBox.Text.Replace("'", "")
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Cursor = Cursors.WaitCursor
        Dim table2 As New DataTable
        Try
            ' The shared connection is opened only if it is closed; the Finally block closes it
            ' again on every path.
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("Select Password from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", table2, connection)

            ' Compares against the first returned row; if the query returns no row, Rows(0) throws
            ' and the Catch shows the error instead.
            If PasswordTextBox.Text = table2.Rows(0).Item("Password").ToString Then
                ' The prompt closes before the confirmation box, so the rest of this handler runs
                ' with the form already gone.
                Me.Close()
                Me.Cursor = Cursors.Default
                Dim answer As Integer = MessageBox.Show("Account number " & Unit_management.Textbox_Account_Number.Text.ToString & " of Unit No. " & Unit_management.Label_Unit_Number.Text & " records will be deleted, this action can't be undone.", "Do you want To Continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If answer = vbYes Then
                    ' Rows in TableName5 are removed before those in TableName1, both matched on
                    ' KB_ID and the account number with each quote doubled, so O'Neil is sent as
                    ' O''Neil.
                    ExecuteNonQuery("delete from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Unit_management.Textbox_Account_Number.Text.Replace("'", "''") & "'", connection)

                    ExecuteNonQuery("delete from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Unit_management.Textbox_Account_Number.Text.Replace("'", "''") & "'", connection)
                    Log("Account number " & Unit_management.Textbox_Account_Number.Text & " deleted.")

                    ' Log has just appended its line to TextBox_Log, so the whole box, that line
                    ' included, is stored as one row; both log boxes are then cleared so the next
                    ' insert does not repeat it.
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & Unit_management.TextBox_Log.Text.Replace("'", "''") & "')", connection)
                    other_income.TextBox_Log.Clear()
                    Unit_management.TextBox_Log.Clear()
                    Me.Cursor = Cursors.Default
                    MsgBox("Account number " & Unit_management.Textbox_Account_Number.Text.ToString & " of Unit No. " & Unit_management.Label_Unit_Number.Text & " records has been deleted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                    ' Refreshes the owner list by simulating a click on its button.
                    Unit_management.view_all_owners.PerformClick()
                ElseIf answer = vbNo Then
                    Me.Cursor = Cursors.Default
                End If
            Else
                MsgBox("Wrong Password!", MsgBoxStyle.Exclamation, "AlbeLia®")
                PasswordTextBox.Focus()
            End If
        Catch ex As Exception
            ' Exit Sub below skips the cursor reset at the end of the method, so it is done here;
            ' the Finally block still runs.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            table2.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' When called off the UI thread, re-invokes itself through dLogger on the textbox's thread;
    ''' otherwise appends the line and scrolls, so with 'abc' plus CRLF (length 5) the caret lands
    ''' at 4.
    ''' </summary>
    Private Sub Log(ByVal str As String)
        If (Unit_management.TextBox_Log.InvokeRequired) Then
            Dim d As New dLogger(AddressOf Log)
            Unit_management.TextBox_Log.Invoke(d, str)
        Else
            Unit_management.TextBox_Log.AppendText(str & vbCrLf)
            Unit_management.TextBox_Log.Select(Unit_management.TextBox_Log.TextLength - 1, 0)
            Unit_management.TextBox_Log.ScrollToCaret()
        End If
    End Sub

    Private Sub LoginFormHomeownerDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Remember is stored as the text Yes; any other value leaves the box empty for typing.
        If My.Settings.Remember = "Yes" Then
            PasswordTextBox.Text = My.Settings.Password
        Else
            PasswordTextBox.Text = String.Empty
            PasswordTextBox.Focus()
        End If
    End Sub

    Private Sub CheckBox_Show_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Show.CheckedChanged
        If CheckBox_Show.Checked = True Then
            PasswordTextBox.PasswordChar = ""
        Else
            PasswordTextBox.PasswordChar = "*"
        End If
    End Sub
End Class
