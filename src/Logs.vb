' A Windows Forms screen that lists log entries, with their dates, for the knowledge base whose ID
' is in the application settings, and lets the user filter them by text. Loading the form and
' pressing clear both reset the search box and reload every entry for that ID into the grid. The
' search button reloads only the entries whose log text contains the typed text. All three share
' one connection: each opens it if it is closed and closes it in Finally, whatever the outcome.
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient

Public Class Logs
    ''' <summary>
    ''' Win32 SendMessage, declared here to send the edit control's cue-banner message so the empty
    ''' search box shows grey placeholder text.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer,
    <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer
    End Function

    Private Sub TextBoxSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxSearch.KeyPress
        ' Setting Handled drops the key, so only backspace, separators, letters, digits and three
        ' further character codes (95 is underscore) reach the box. Punctuation such as the quote
        ' or percent sign is blocked while typing.
        e.Handled = e.KeyChar <> ChrW(Keys.Back) And Not Char.IsSeparator(e.KeyChar) And Not Char.IsLetter(e.KeyChar) And Not Char.IsDigit(e.KeyChar) And Asc(e.KeyChar) <> 241 And Asc(e.KeyChar) <> 95 And Asc(e.KeyChar) <> 209
    End Sub

    Private Sub TextboxSearch_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxSearch.Validating
        ' Pasted text bypasses the key filter, so single quotes are stripped when focus leaves the
        ' box.
        TextBoxSearch.Text = TextBoxSearch.Text.Replace("'", "")
    End Sub

    Private Sub Log_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cursor = Cursors.WaitCursor

        Size = New Size(1080, 700)
        TextBoxSearch.Clear()

        ' The box was just cleared, and an empty string equals Nothing in a VB comparison, so this
        ' branch sets normal casing and the cue-banner text.
        If TextBoxSearch.Text = Nothing Then
            TextBoxSearch.CharacterCasing = CharacterCasing.Normal
            SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        Else
            TextBoxSearch.CharacterCasing = CharacterCasing.Upper 'force upper case
        End If

        Dim table_Log As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            LoadDB("select Log_Date,Log from " & TableName4 & " where KB_ID='" & My.Settings.KB_ID & "'", table_Log, connection)
            DataGridViewLog.DataSource = Nothing
            DataGridViewLog.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridViewLog.DataSource = table_Log
            DataGridViewLog.ClearSelection()
            DataGridViewLog.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            If DataGridViewLog.RowCount > 0 Then
                ' Scrolls so the final row is visible; with zero rows this is skipped, since the
                ' index would be -1.
                DataGridViewLog.FirstDisplayedScrollingRowIndex = DataGridViewLog.RowCount - 1
            End If

        Catch ex As Exception
            ' Exit Sub skips the cursor reset at the end of the method, so the cursor is restored
            ' here; Finally still runs before leaving.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            table_Log.Dispose()
            connection.Close()
        End Try

        Cursor = Cursors.Default
    End Sub

    Private Sub TextBoxSearch_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSearch.TextChanged
        ' The search button is usable only while the box holds text, so an empty pattern, which
        ' would match every row, can't be sent from it.
        If TextBoxSearch.Text = String.Empty Then Button_Search_Log.Enabled = False Else Button_Search_Log.Enabled = True
    End Sub

    Private Sub Button_Search_Log_Click(sender As Object, e As EventArgs) Handles Button_Search_Log.Click
        Dim table_Log As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' EscapeString only escapes quoting, so % and _ are escaped for LIKE beforehand; an
            ' underscore typed in the box (allowed at 124) matches only itself.
            LoadDB("select Log_Date,Log from " & TableName4 & " where Log like '%" & MySqlHelper.EscapeString(TextBoxSearch.Text.Replace("%", "\%").Replace("_", "\_")) & "%' and KB_ID='" & My.Settings.KB_ID & "' order by Log_Date", table_Log, connection)
            ' An empty result leaves the grid showing its previous rows and only reports the miss.
            If table_Log.Rows.Count > 0 Then
                DataGridViewLog.DataSource = Nothing
                DataGridViewLog.DataSource = table_Log
            Else
                MsgBox("Nothing found.", vbExclamation, "AlbeLia®")
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
        Finally
            table_Log.Dispose()
            connection.Close()
        End Try
    End Sub

    Private Sub Button_Clear_Log_Click(sender As Object, e As EventArgs) Handles Button_Clear_Log.Click
        TextBoxSearch.Clear()

        If TextBoxSearch.Text = Nothing Then
            TextBoxSearch.CharacterCasing = CharacterCasing.Normal
            SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        Else
            TextBoxSearch.CharacterCasing = CharacterCasing.Upper 'force upper case
        End If

        Dim table_Log As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Unlike the load query, this one orders by Log_Date, so the grid lists entries oldest
            ' first and is not scrolled to the end.
            LoadDB("select Log_Date,Log from " & TableName4 & " where KB_ID='" & My.Settings.KB_ID & "' order by Log_Date", table_Log, connection)
            DataGridViewLog.DataSource = Nothing
            DataGridViewLog.DataSource = table_Log
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
        Finally
            table_Log.Dispose()
            connection.Close()
        End Try
    End Sub

End Class
