Imports System.Data.Odbc
''' <summary>
''' Password prompt that, on a matching password, deletes the other-income record whose TRN is shown
''' on other_income, logs it and reloads that form.
''' </summary>
Public Class LoginFormOtherIncomeDelete
    'Delegate declaration.
    Public Delegate Sub dLogger(ByVal str As String)
    Private Sub PasswordTextBox_keypress(sender As Object, e As KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        ' Drops every key except digits, Backspace and '.', by marking it handled.
        e.Handled = Char.IsNumber(e.KeyChar) = False And e.KeyChar <> ChrW(Keys.Back) And e.KeyChar <> "."
    End Sub

    Private Sub PasswordTextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PasswordTextBox.Validating
        ' Strips every apostrophe when focus leaves the box.
        PasswordTextBox.Text = PasswordTextBox.Text.Replace("'", "")
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim table2 As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("Select Password from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", table2, connection)

            ' No confirmation is asked here: a matching password deletes at once. An empty result
            ' makes Rows(0) throw into the Catch.
            If PasswordTextBox.Text = table2.Rows(0).Item("Password").ToString Then
                ' Matches on KB_ID and the TRN label text, with each quote doubled.
                ExecuteNonQuery("delete from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Reference_Number='" & other_income.Label_TRN_To_Be_Deleted.Text.Replace("'", "''") & "'", connection)

                Log("TRN " & other_income.Label_TRN_To_Be_Deleted.Text & " " & other_income.Label_Particular_To_Be_Deleted.Text & " OTHER INCOME deleted.")
                ' Stores the entire log box, which now ends with the line Log just added, then
                ' clears it so it is not stored twice.
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" & DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & other_income.TextBox_Log.Text.Replace("'", "''") & "')", connection)
                other_income.TextBox_Log.Clear()
                MsgBox("Record deleted successfully.", MsgBoxStyle.Information, "AlbeLia®")
                ' Disposes the table and closes the connection before the reload; the Finally
                ' block repeats both.
                table2.Dispose()
                connection.Close()
                Me.Close()
                ' Reloads other_income by calling its Load handler directly, passing this click's
                ' sender and arguments.
                other_income.Other_income_Load(sender, e)
            Else
                MsgBox("Wrong Password!", MsgBoxStyle.Exclamation, "AlbeLia®")
                ' A wrong password closes the prompt instead of allowing a retry, and focus
                ' returns to the Delete button.
                Me.Close()
                other_income.Button_Delete.Focus()
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            table2.Dispose()
            connection.Close()
        End Try
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
        ' Cancel reloads other_income the same way a successful delete does.
        other_income.Other_income_Load(sender, e)
    End Sub

    Private Sub Log(ByVal str As String)
        ' When called off the UI thread, re-invokes itself through dLogger; otherwise appends the
        ' line, puts the caret one before the end and scrolls to it.
        If (other_income.TextBox_Log.InvokeRequired) Then
            Dim d As New dLogger(AddressOf Log)
            other_income.TextBox_Log.Invoke(d, str)
        Else
            other_income.TextBox_Log.AppendText(str & vbCrLf)
            other_income.TextBox_Log.Select(other_income.TextBox_Log.TextLength - 1, 0)
            other_income.TextBox_Log.ScrollToCaret()
        End If
    End Sub

    Private Sub LoginFormOtherIncomeDelete_Closing(sender As Object, e As ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Runs on every close, whether from OK, Cancel or the window itself, resetting Main's
        ' start position and window state.
        Main.StartPosition = FormStartPosition.CenterScreen
        Main.WindowState = FormWindowState.Normal
    End Sub

    Private Sub LoginFormOtherIncome_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Remember is stored as the text Yes; any other value leaves the box empty and focused.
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
