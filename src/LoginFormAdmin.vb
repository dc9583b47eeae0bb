Imports System.ComponentModel
Imports MySql.Data.MySqlClient

Public Class LoginFormAdmin

    Delegate Sub dLogger(ByVal str As String)

    Private Sub PasswordTextBox_keypress(sender As Object, e As KeyPressEventArgs) Handles PasswordTextBox.KeyPress
        ' Only digits, backspace and the period get through; any other key is dropped by setting
        ' Handled.
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or (e.KeyChar = ChrW(Keys.Back)) Or (e.KeyChar = "."))
    End Sub

    Private Sub PasswordTextBox_Validating(sender As Object, e As CancelEventArgs) Handles PasswordTextBox.Validating
        ' Pasted text skips the key filter, so single quotes are stripped here as well.
        PasswordTextBox.Text = PasswordTextBox.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' This runs on every close, including just before preferences.Show, so the preferences window
    ''' opens centered and on top.
    ''' </summary>
    Private Sub LoginFormAdmin_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
        preferences.StartPosition = FormStartPosition.CenterScreen
        preferences.WindowState = FormWindowState.Normal
        preferences.TopMost = True
    End Sub

    Private Sub OK_Click(sender As Object, e As EventArgs) Handles OK.Click
        Dim db_password = New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("select Password from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", db_password, connection)

            ' A missing row for this KB_ID is treated the same as a wrong password.
            If db_password.Rows.Count > 0 AndAlso PasswordTextBox.Text = db_password.Rows(0)("Password").ToString Then
                Log("Preferences data were accessed.")

                ' This runs after Log, so the saved text includes the new access line.
                ExecuteNonQuery("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values ('" & My.Settings.KB_ID & "','" &
                            DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & "','" & MySqlHelper.EscapeString(Main.TextBox_log.Text) & "')", connection)

                Main.TextBox_log.Clear()

                Me.Close()

                connection.Close()

                preferences.Show()
            Else
                MsgBox("Wrong Password!", vbExclamation, "AlbeLia®")
                Me.Close()
                Main.ButtonAdmin.Focus()
            End If
        Catch exp As Exception
            MsgBox(exp.Message & " Checking your internet connection may solve the problem.",
                   vbExclamation, "AlbeLia®")

            connection.Close()

            MySqlConnection.ClearAllPools()
        Finally
            db_password.Dispose()

            connection.Close()

            MySqlConnection.ClearAllPools()
        End Try
    End Sub

    Private Sub Cancel_Click(sender As Object, e As EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

    Private Sub LoginFormAdmin_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Only the exact string "Yes" restores the saved password.
        If My.Settings.Remember = "Yes" Then
            PasswordTextBox.Text = My.Settings.Password
        Else
            PasswordTextBox.Text = String.Empty
            PasswordTextBox.Focus()
        End If
    End Sub

    Private Sub Log(ByVal str As String)
        ' Calls from other threads are re-sent to the UI thread through the delegate.
        If Main.TextBox_log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            Main.TextBox_log.Invoke(d, New Object() {str})
        Else
            Main.TextBox_log.AppendText(str & vbCrLf)
            Main.TextBox_log.Select(Main.TextBox_log.TextLength - 1, 0)
            Main.TextBox_log.ScrollToCaret()
        End If
    End Sub

    Private Sub CheckBox_Show_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Show.CheckedChanged
        If CheckBox_Show.Checked Then
            PasswordTextBox.PasswordChar = Nothing
        Else
            PasswordTextBox.PasswordChar = "*"
        End If
    End Sub
End Class
