' Two button handlers on the reports form query the same fifteen transaction columns from the
' table named by TableName, filtered by the KB_ID setting, and bind the result to
' DataGridViewReports. Search keeps only references that begin with the typed text. Clear empties
' the search box and detail labels, then reloads every row whose Transaction_Date lies between
' from_date and to_date. Both open the shared connection only when it is closed and close it on
' every exit path.
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices

Partial Public Class reports
    Inherits System.Windows.Forms.Form


    Private Sub Button_Search_Click(sender As Object, e As EventArgs) Handles Button_Search.Click
        Cursor = Cursors.WaitCursor
        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' The trailing % makes this a prefix match, so typing TR12 returns TR1234 but not
            ' XTR12. Only the typed text goes through EscapeString before it joins the query.
            LoadDB("Select Transaction_Date,Transaction_Reference_Number,Transaction_Type,Bill_Status,Amount,Particulars,For_Month_Year,Remarks,Payment_Reference,Transaction_Date_Paid,Transaction_Date_Used,Last_Name,First_Name,Unit_Number,Account_Number from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Reference_Number Like'" & MySqlHelper.EscapeString(TextBoxSearch.Text) & "%'", dt, connection)
            If dt.Rows.Count > 0 Then
                ' Setting DataSource to Nothing before rebinding makes the grid drop the previous
                ' result's columns and build them again from dt.
                DataGridViewReports.DataSource = Nothing
                DataGridViewReports.DataSource = dt
                DataGridViewReports.Columns(0).DefaultCellStyle.Alignment =
                DataGridViewContentAlignment.MiddleCenter
                DataGridViewReports.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridViewReports.ClearSelection()
                DataGridViewReports.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                ' These column lookups are by name, so they fail if the select list drops or
                ' renames Amount or For_Month_Year. With 0.00, an amount of 1500 shows as 1500.00.
                DataGridViewReports.Columns("Amount").DefaultCellStyle.Format = "0.00"
                ' Shows the date as the full month name followed by a four-digit year.
                DataGridViewReports.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
                DataGridViewReports.Columns("Amount").DefaultCellStyle.Alignment =
                DataGridViewContentAlignment.MiddleRight
                Label_Leftclick.Visible = True
                GroupBox_Transaction.Visible = True
                ' The detail labels are blanked so they show no leftover values from the previous
                ' result set.
                Label_TD.Text = String.Empty
                Label_TRN.Text = String.Empty
                Label_TT.Text = String.Empty
                Label_BS.Text = String.Empty
                Label_A.Text = String.Empty
                Label_P.Text = String.Empty
                Label_FMY.Text = String.Empty
                Label_R.Text = String.Empty
                Label_PR.Text = String.Empty
                Label_TDP.Text = String.Empty
                Label_TDU.Text = String.Empty
                Label_LN.Text = String.Empty
                Label_FN.Text = String.Empty
                Label_UN.Text = String.Empty
                Label_AN.Text = String.Empty
            Else
                ' The cursor is reset before the modal message box so that the wait cursor is not
                ' shown while the box is open.
                Cursor = Cursors.Default
                MsgBox(TextBoxSearch.Text & " not found.", vbExclamation, "AlbeLia®")
                TextBoxSearch.Focus()
            End If
        Catch ex As Exception
            ' Exit Sub skips the reset at the end of the method, so the cursor has to be restored
            ' here. The Finally block still runs afterwards.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            connection.Close()
            dt.Dispose()
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub Button_Clear_Click(sender As Object, e As EventArgs) Handles Button_Clear.Click
        Cursor = Cursors.WaitCursor
        TextBoxSearch.Clear()
        TextBoxSearch.CharacterCasing = CharacterCasing.Normal
        ' Sends a window message to the search box's handle along with the prompt text, which
        ' replaces the text cleared above.
        SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        ' Search stays disabled once the box is emptied.
        Button_Search.Enabled = False
        Label_Leftclick.Visible = True
        GroupBox_Transaction.Visible = True
        Label_TD.Text = String.Empty
        Label_TRN.Text = String.Empty
        Label_TT.Text = String.Empty
        Label_BS.Text = String.Empty
        Label_A.Text = String.Empty
        Label_P.Text = String.Empty
        Label_FMY.Text = String.Empty
        Label_R.Text = String.Empty
        Label_PR.Text = String.Empty
        Label_TDP.Text = String.Empty
        Label_TDU.Text = String.Empty
        Label_LN.Text = String.Empty
        Label_FN.Text = String.Empty
        Label_UN.Text = String.Empty
        Label_AN.Text = String.Empty
        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Rows are ordered by type first, then by date within each type. There is no row-count
            ' check here, so a range with no transactions binds an empty table.
            LoadDB("Select Transaction_Date,Transaction_Reference_Number,Transaction_Type,Bill_Status,Amount,Particulars,For_Month_Year,Remarks,Payment_Reference,Transaction_Date_Paid,Transaction_Date_Used,Last_Name,First_Name,Unit_Number,Account_Number from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Date between '" & from_date & "' and '" & to_date & "' order by Transaction_Type, Transaction_Date", dt, connection)
            DataGridViewReports.DataSource = Nothing
            DataGridViewReports.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridViewReports.DataSource = dt
            DataGridViewReports.ClearSelection()
            DataGridViewReports.Columns("Amount").DefaultCellStyle.Format = "0.00"
            DataGridViewReports.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
            DataGridViewReports.Columns("Amount").DefaultCellStyle.Alignment =
                DataGridViewContentAlignment.MiddleRight
            ' DisplayedCells sizes columns from the visible rows only, unlike the AllCells setting
            ' used for search results.
            DataGridViewReports.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        Catch ex As Exception
            ' The cursor is restored here because Exit Sub bypasses the reset that follows the Try
            ' block.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub
End Class
