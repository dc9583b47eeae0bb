Imports System.ComponentModel
Imports MySql.Data.MySqlClient

''' <summary>
''' Password check that guards deleting one tenant's records on the Unit_management form; the form
''' reads and updates that form's controls directly, so it must be open.
''' </summary>
Public Class LoginFormTenantDelete

    Private Sub PasswordTextBox_keypress(sender As Object, e As KeyPressEventArgs) Handles PasswordTextbox.KeyPress
        ' Only digits, Backspace (character code 8) and '.' get through; every other key press is
        ' swallowed by marking it handled.
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or AscW(e.KeyChar) = 8 Or e.KeyChar = "."c)
    End Sub

    Private Sub PasswordTextBox_Validating(sender As Object, e As CancelEventArgs) Handles PasswordTextbox.Validating
        ' Pasted text skips the KeyPress filter, so single quotes are stripped again when focus
        ' leaves the box.
        PasswordTextbox.Text = PasswordTextbox.Text.Replace("'", "")
    End Sub
    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Me.Cursor = Cursors.WaitCursor

        Dim dt As New DataTable

        Try
            ' The connection is shared, so it is opened only when closed; Finally closes it again
            ' on every path.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' If no row matches the current KB_ID, Rows(0) throws and the Catch block reports it
            ' as an error.
            LoadDB("Select Password from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "'", dt, connection)

            If PasswordTextbox.Text = dt.Rows(0)("Password").ToString Then

                ' The dialog closes before the confirmation prompt, but this handler keeps running
                ' and acts only on Unit_management's controls.
                Me.Close()
                Me.Cursor = Cursors.Default

                Dim i As Integer
                i = MessageBox.Show("Tenant Account number " & Unit_management.TextBox_TAN.Text & " of Unit No. " & Unit_management.Label_Unit_Number.Text & " records will be deleted, this action can't be undone.", "Do you want To Continue?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If i = DialogResult.Yes Then
                    ExecuteNonQuery("delete from " & TableName6 & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Tenant_Account_Number='" & MySqlHelper.EscapeString(Unit_management.TextBox_TAN.Text) & "'", connection)
                    ' Log must run before the insert, because the insert stores the whole log box
                    ' text, including this new line, and the box is cleared afterwards.
                    Log("Tenant Account number " & Unit_management.TextBox_TAN.Text & " deleted.")
                    ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(Unit_management.TextBox_Log.Text) & "')", connection)
                    Unit_management.TextBox_Log.Clear()

                    Me.Cursor = Cursors.Default
                    MsgBox("Tenant Account number " & Unit_management.TextBox_TAN.Text.ToString & " of Unit No. " & Unit_management.Label_Unit_Number.Text & " records has been deleted successfully.", MsgBoxStyle.Information, "AlbeLia®")

                    ' Clicking the view button in code reloads the tenant list so the deleted
                    ' account no longer shows.
                    Unit_management.view_all_tenants.PerformClick()
                    Unit_management.GroupBox_Tenant.Visible = True

                ElseIf i = DialogResult.No Then
                    Me.Cursor = Cursors.Default

                End If

            Else
                MsgBox("Wrong Password!", MsgBoxStyle.Exclamation, "AlbeLia®")
                PasswordTextbox.Focus()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            ' Exit Sub still runs Finally, so the connection is closed twice, which is harmless
            ' for an already closed connection.
            connection.Close()
            Exit Sub

        Finally
            dt.Dispose()
            connection.Close()

        End Try

        ' Reached after a wrong password or a No answer, since the cursor was left waiting on
        ' those paths.
        Me.Cursor = Cursors.Default

    End Sub


    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()

    End Sub
    Private Sub Log(ByVal str As String)

        ' When called from a worker thread, Log re-invokes itself through dLogger on the thread
        ' that owns the text box.
        If Unit_management.TextBox_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            Unit_management.TextBox_Log.Invoke(d, New Object() {str})
        Else
            Unit_management.TextBox_Log.AppendText(str & vbCrLf)
            ' Putting the caret at the end lets ScrollToCaret bring the newest line into view.
            Unit_management.TextBox_Log.Select(Unit_management.TextBox_Log.TextLength - 1, 0)
            Unit_management.TextBox_Log.ScrollToCaret()

        End If

    End Sub
    Delegate Sub dLogger(ByVal str As String)


    Private Sub LoginFormTenantDelete_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The saved password is filled in only when the Remember setting is exactly "Yes".
        If My.Settings.Remember = "Yes" Then
            PasswordTextbox.Text = My.Settings.Password
        Else
            PasswordTextbox.Text = String.Empty
            PasswordTextbox.Focus()
        End If
    End Sub

    Private Sub CheckBox_Show_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Show.CheckedChanged
        If CheckBox_Show.Checked = True Then
            ' Clearing PasswordChar shows the typed text; unchecking restores the asterisk mask.
            PasswordTextbox.PasswordChar = Nothing

        Else
            PasswordTextbox.PasswordChar = "*"c

        End If

    End Sub

End Class
