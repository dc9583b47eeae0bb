' Handles the search, clear and export buttons of the unit management form. Each handler fills
' grids from MySQL tables through the shared connection field. It shows a wait cursor, opens the
' connection if it is closed, and calls LoadDBWithParameters to fill a new DataTable. The queries
' are filtered by My.Settings.KB_ID and, for the owner and tenant grids, by the unit in
' Label_Unit_Number. The connection is closed in Finally. The owner and tenant searches call
' Button_Clear_Click after a match to reset the entry fields. The export handler writes owner rows
' to a new Excel workbook through late-bound COM, then reloads the all-units grid.
Imports System.Data.OleDb
Imports System.Net.Mail
Imports System.Runtime.InteropServices
Imports EASendMail
Imports MySql.Data.MySqlClient

Partial Public Class Unit_management
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs a parameterised query on the shared connection and appends the result rows to the given
    ''' table. Callers open the connection first, but DbDataAdapter.Fill would also open a closed
    ''' connection and close it again on its own. Filling an existing table adds to the rows it
    ''' already holds, which is why the owner search clears DT before its second fill.
    ''' </summary>
    Private Sub LoadDBWithParameters(ByVal query As String, ByVal table As DataTable, ByVal ParamArray parameters() As MySqlParameter)
        Using cmd As New MySqlCommand(query, connection)
            ' Values go in as parameters, so quotes typed in a search box are sent as data. Only
            ' the table name is joined into the SQL text.
            cmd.Parameters.AddRange(parameters)
            Using adapter As New MySqlDataAdapter(cmd)
                adapter.Fill(table)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Resets the all-units search and reloads DataGridView_All with the present owners of this
    ''' KB_ID, ordered by unit number.
    ''' </summary>
    Private Sub Button_Clear_Search_All_Click(sender As Object, e As EventArgs) Handles Button_Clear_Search_All.Click
        Me.Cursor = Cursors.WaitCursor

        TextBox_Search_All.Clear()
        TextBox_Search_All.CharacterCasing = CharacterCasing.Normal
        ' &H1501 is the Win32 edit-control cue-banner message. It puts the grey hint text back
        ' into the now empty box. The search button is disabled because there is nothing to
        ' search.
        Call SendMessage(TextBox_Search_All.Handle, &H1501, 0, "Type here to search record")
        Button_Search_All.Enabled = False

        Dim DT As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' AND binds tighter than OR, so the filter reads (KB_ID matches and Status is null) or
            ' (KB_ID matches and Status = 'Present Owner'). A row of this KB_ID with any other
            ' Status is left out, and rows of other KB_IDs match neither branch.
            LoadDBWithParameters("Select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Unit_Location" &
               " from " & TableName5 & " where KB_ID=@KB_ID and Status is null" &
               " or KB_ID=@KB_ID and Status='Present Owner' order by Unit_Number", DT,
               New MySqlParameter("@KB_ID", My.Settings.KB_ID))

            DataGridView_All.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            DataGridView_All.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridView_All.DataSource = DT
            ' A frozen first row stays in place while the rest of the grid scrolls vertically.
            DataGridView_All.Rows(0).Frozen = True
            DataGridView_All.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView_All.ClearSelection()
        Catch ex As Exception
            ' On any failure the message is shown and the handler leaves. Finally still runs, so
            ' Close is called twice, which a closed connection accepts.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            DT.Dispose()
            connection.Close()
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Searches owners of the unit shown in Label_Unit_Number by account-number prefix, by
    ''' last-name prefix, or both, depending on the ticked check boxes.
    ''' </summary>
    Private Sub Button_Search_Owner_Click(sender As Object, e As EventArgs) Handles Button_Search_Owner.Click

        Me.Cursor = Cursors.WaitCursor

        Dim DT As New DataTable

        Try

            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Both check boxes may be ticked. Then both queries run and the second block clears
            ' DT before its Fill, so the grid and the row count in the second block show only its
            ' own rows. With neither ticked, nothing is searched.
            If CheckBox_Search_Owner_byAccountNumber.Checked = True Then
                ' The search text becomes a prefix pattern. Underscores are escaped because _ is a
                ' single-character wildcard in LIKE, and % is appended. Typing DE_LA sends
                ' DE\_LA%, which matches DE_LANE but not DEXLANE.
                LoadDBWithParameters("Select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Unit_Area,Email_Address,Status,Owner_Date_Started,Bill_Monthly_Dues,Officer,Active" &
                   " from " & TableName5 & " where KB_ID=@KB_ID and" &
                   " Unit_Number=@Unit_Number and" &
                   " Account_Number Like @Search", DT,
                   New MySqlParameter("@KB_ID", My.Settings.KB_ID),
                   New MySqlParameter("@Unit_Number", Label_Unit_Number.Text),
                   New MySqlParameter("@Search", TextBox_Search_Owner.Text.Replace("_", "\_") & "%"))
                If DT.Rows.Count > 0 Then
                    ' Setting DataSource to Nothing first makes the grid drop its old columns
                    ' before it binds the new table.
                    DataGridView_Owner.DataSource = Nothing
                    DataGridView_Owner.DataSource = DT
                    DataGridView_Owner.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    GroupBox_Tenant.Visible = False
                    ' Button_Clear_Click rereads the billing settings and blanks the entry fields.
                    ' It also closes the shared connection before returning.
                    Button_Clear_Click(sender, e)
                    Textbox_Account_Number.Clear()
                    TextBox_TAN.Clear()
                Else
                    Cursor = Cursors.Default
                    ' The cursor is reset before the message box appears, and focus returns to the
                    ' search box for another try.
                    MsgBox(TextBox_Search_Owner.Text & " not found.", vbExclamation + vbOKOnly, "AlbeLia®")
                    TextBox_Search_Owner.Focus()
                End If
            End If

            If CheckBox_Search_Owner_byLastname.Checked = True Then
                DT.Clear()
                ' By this point Button_Clear_Click may have closed the connection in the first
                ' block. This Fill still runs because the adapter opens a closed connection for
                ' the length of the fill.
                LoadDBWithParameters("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Unit_Area,Email_Address,Status,Owner_Date_Started,Bill_Monthly_Dues,Officer,Active" &
                       " from " & TableName5 & " where KB_ID=@KB_ID and" &
                       " Unit_Number=@Unit_Number and" &
                       " Last_Name like @Search", DT,
                       New MySqlParameter("@KB_ID", My.Settings.KB_ID),
                       New MySqlParameter("@Unit_Number", Label_Unit_Number.Text),
                       New MySqlParameter("@Search", TextBox_Search_Owner.Text.Replace("_", "\_") & "%"))
                If DT.Rows.Count > 0 Then
                    DataGridView_Owner.DataSource = Nothing
                    DataGridView_Owner.DataSource = DT
                    DataGridView_Owner.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    GroupBox_Tenant.Visible = False
                    Button_Clear_Click(sender, e)
                    Textbox_Account_Number.Clear()
                    TextBox_TAN.Clear()
                Else
                    Cursor = Cursors.Default
                    MsgBox(TextBox_Search_Owner.Text & " not found.", vbExclamation + vbOKOnly, "AlbeLia®")
                    TextBox_Search_Owner.Focus()
                End If
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            connection.Close()
            DT.Dispose()
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Clears the owner search and lists every row of the current unit, whatever its Status.
    ''' Account_Number comes first here, so the centred column 0 holds the account number.
    ''' </summary>
    Private Sub Button_Clear_Search_Owner_Click(sender As Object, e As EventArgs) Handles Button_Clear_Search_Owner.Click

        Me.Cursor = Cursors.WaitCursor

        TextBox_Search_Owner.Clear()
        TextBox_Search_Owner.CharacterCasing = CharacterCasing.Normal
        Call SendMessage(TextBox_Search_Owner.Handle, &H1501, 0, "Type here to search record")
        Button_Search_Owner.Enabled = False

        Dim DT As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            LoadDBWithParameters("Select Account_Number,First_Name,Last_Name,Status,Mobile_Phone,Unit_Area,Email_Address,Owner_Date_Started,Bill_Monthly_Dues,Officer,Active" &
                   " from " & TableName5 & " where KB_ID=@KB_ID and" &
                   " Unit_Number=@Unit_Number", DT,
                   New MySqlParameter("@KB_ID", My.Settings.KB_ID),
                   New MySqlParameter("@Unit_Number", Label_Unit_Number.Text))

            DataGridView_Owner.DataSource = Nothing
            DataGridView_Owner.DataSource = DT
            DataGridView_Owner.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            DataGridView_Owner.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView_Owner.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridView_Owner.ClearSelection()
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            DT.Dispose()
            connection.Close()
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Searches TableName6 for rows of the current unit whose Last_Name starts with the typed text,
    ''' using the same underscore escaping as the owner search. A match hides the owner group.
    ''' </summary>
    Private Sub Button_Search_Tenant_Click(sender As Object, e As EventArgs) Handles Button_Search_Tenant.Click
        Me.Cursor = Cursors.WaitCursor

        Dim DT As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            LoadDBWithParameters("select Unit_Number,Tenant_Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Tenant_Date_Started" &
                   " from " & TableName6 & " where KB_ID=@KB_ID and" &
                   " Unit_Number=@Unit_Number and" &
                   " Last_Name like @Search", DT,
                   New MySqlParameter("@KB_ID", My.Settings.KB_ID),
                   New MySqlParameter("@Unit_Number", Label_Unit_Number.Text),
                   New MySqlParameter("@Search", TextBox_Search_Tenant.Text.Replace("_", "\_") & "%"))
            If DT.Rows.Count > 0 Then
                DataGridView_Tenant.DataSource = Nothing
                DataGridView_Tenant.DataSource = DT
                DataGridView_Tenant.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                GroupBox_Owner.Visible = False
                Button_Clear_Click(sender, e)
                Textbox_Account_Number.Clear()
                TextBox_TAN.Clear()
            Else
                Cursor = Cursors.Default
                MsgBox(TextBox_Search_Tenant.Text & " not found.", vbExclamation + vbOKOnly, "AlbeLia®")
                TextBox_Search_Tenant.Focus()
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            connection.Close()
            DT.Dispose()
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Clears the tenant search and lists all TableName6 rows of the current unit, with
    ''' Tenant_Account_Number in the centred first column.
    ''' </summary>
    Private Sub Button_Clear_Search_Tenant_Click(sender As Object, e As EventArgs) Handles Button_Clear_Search_Tenant.Click

        Me.Cursor = Cursors.WaitCursor

        TextBox_Search_Tenant.Clear()
        TextBox_Search_Tenant.CharacterCasing = CharacterCasing.Normal
        Call SendMessage(TextBox_Search_Tenant.Handle, &H1501, 0, "Type here to search record")
        Button_Search_Tenant.Enabled = False

        Dim DT As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            LoadDBWithParameters("select Tenant_Account_Number,First_Name,Last_Name,Status,Mobile_Phone,Email_Address,Tenant_Date_Started" &
                    " from " & TableName6 & " where KB_ID=@KB_ID and" &
                    " Unit_Number=@Unit_Number", DT,
                    New MySqlParameter("@KB_ID", My.Settings.KB_ID),
                    New MySqlParameter("@Unit_Number", Label_Unit_Number.Text))
            DataGridView_Tenant.DataSource = Nothing
            DataGridView_Tenant.DataSource = DT
            DataGridView_Tenant.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            DataGridView_Tenant.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView_Tenant.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
            DataGridView_Tenant.ClearSelection()
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            DT.Dispose()
            connection.Close()
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets the entry fields. It reads the first row of TableName2 for this KB_ID to decide which
    ''' meter and vehicle boxes are disabled. The owner and tenant searches also call it after a
    ''' match.
    ''' </summary>
    Private Sub Button_Clear_Click(sender As Object, e As EventArgs) Handles Button_Clear.Click

        Dim DT As New DataTable

        Try

            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            LoadDBWithParameters("select * from " & TableName2 & " where KB_ID=@KB_ID", DT,
                                 New MySqlParameter("@KB_ID", My.Settings.KB_ID))

            ' Only the exact text No disables a box. Any other value just clears the box and
            ' leaves Enabled as it is. If the query returns no row, Rows(0) throws, the catch
            ' shows the message, and the handler returns before the fields below are cleared.
            If DT.Rows(0)("Water_Bill").ToString = "No" Then
                Textbox_Water_Meter_Serial_Number.Enabled = False
                TextBox_Initial_Water_Meter_Reading.Enabled = False
                Textbox_Water_Meter_Serial_Number.Text = String.Empty
                TextBox_Initial_Water_Meter_Reading.Text = String.Empty
            Else
                Textbox_Water_Meter_Serial_Number.Text = String.Empty
                TextBox_Initial_Water_Meter_Reading.Text = String.Empty
            End If

            If DT.Rows(0)("Electricity_Bill").ToString = "No" Then
                TextBox_Electricity_Meter_Serial_Number.Enabled = False
                TextBox_Initial_Electricity_Meter_Reading.Enabled = False
                TextBox_Electricity_Meter_Serial_Number.Text = String.Empty
                TextBox_Initial_Electricity_Meter_Reading.Text = String.Empty
            Else
                TextBox_Electricity_Meter_Serial_Number.Text = String.Empty
                TextBox_Initial_Electricity_Meter_Reading.Text = String.Empty
            End If

            If DT.Rows(0)("Parking_Bill").ToString = "No" Then
                TextBox_Vehicles.Enabled = False
                TextBox_Vehicles.Text = String.Empty
            Else
                TextBox_Vehicles.Text = String.Empty
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation + vbOKOnly, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            DT.Dispose()
            connection.Close()
        End Try

        ' Reached only when the settings read succeeded. SelectedIndex -1 leaves each combo box
        ' with no selection.
        Textbox_First_Name.Clear()
        Textbox_Last_Name.Clear()
        Textbox_Email.Clear()
        Textbox_Mobile.Clear()
        TextBox_Area.Clear()
        TextBox_Unit_Location.Clear()
        ComboBox_Bill_MD.SelectedIndex = -1
        ComboBox_Active.SelectedIndex = -1
        ComboBox_Officer.SelectedIndex = -1
        TextBox_TFN.Clear()
        TextBox_TLN.Clear()
        TextBox_TEA.Clear()
        TextBox_TMN.Clear()
    End Sub

    ''' <summary>
    ''' Enables the owner search only while there is text. In VB, comparing a string to Nothing is
    ''' the same as comparing it to String.Empty, so both tests catch the empty box. Switching to
    ''' Upper also converts text already typed, so the LIKE prefix is sent in capitals.
    ''' </summary>
    Private Sub TextBox_Search_Owner_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Search_Owner.TextChanged

        If TextBox_Search_Owner.Text = String.Empty Or TextBox_Search_Owner.Text = Nothing Then
            Button_Search_Owner.Enabled = False
        Else
            TextBox_Search_Owner.CharacterCasing = CharacterCasing.Upper
            Button_Search_Owner.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' The same rule applies to the tenant box: the button is on only while text is present, and
    ''' typed text is forced to upper case.
    ''' </summary>
    Private Sub TextBox_Search_Tenant_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Search_Tenant.TextChanged
        If TextBox_Search_Tenant.Text = String.Empty Or TextBox_Search_Tenant.Text = Nothing Then
            Button_Search_Tenant.Enabled = False
        Else
            TextBox_Search_Tenant.CharacterCasing = CharacterCasing.Upper
            Button_Search_Tenant.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Exports every TableName5 row of this KB_ID that has an Account_Number to a new Excel
    ''' workbook, showing progress while it writes. It then restores the all-units grid.
    ''' </summary>
    Private Sub Button_Export_To_Excel_Owner_Click(sender As Object, e As EventArgs) Handles Button_Export_To_Excel_Owner.Click
        Me.Cursor = Cursors.WaitCursor
        Button_Export_To_Excel_Owner.Visible = False
        Label_Exporting_Owner.Visible = True
        ProgressBar_Excel_Owner.Visible = True

        Dim excel As Object
        Try
            ' Excel is created by late binding, so no interop reference is needed. If CreateObject
            ' throws, the outer catch reports it, and excel is still Nothing when passed on.
            excel = CreateObject("Excel.Application")

            Dim wB As Object = excel.Workbooks.Add(System.Reflection.Missing.Value)
            Dim wS As Object = wB.Sheets("sheet1")
            Dim Dtable As New DataTable
            Dim dtable2 As New DataTable

            Try
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If

                LoadDBWithParameters("Select Unit_Number,Unit_Location,Account_Number,First_Name,Last_Name,Email_Address,Mobile_Phone,Unit_Area,Status,Owner_Date_Started,Water_Meter_Serial_Number,Initial_Water_Meter_Reading,Electricity_Meter_Serial_Number,Initial_Electricity_Meter_Reading,Vehicles,Bill_Monthly_Dues,Officer,Active" &
                                    " from " & TableName5 & " where KB_ID=@KB_ID and Account_Number is not null", Dtable,
                                    New MySqlParameter("@KB_ID", My.Settings.KB_ID))


                ' The rows are bound to DataGridView_All and read back from the grid, so the
                ' exported columns and their order are those of the grid.
                DataGridView_All.DataSource = Nothing
                DataGridView_All.DataSource = Dtable
                DataGridView_All.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                Dim iColumnCount As Integer = DataGridView_All.Columns.Count

                For Each iColumn As Object In DataGridView_All.Columns
                    ' Excel cells are 1-based, so grid column index 0 goes to sheet column 1, and
                    ' row 1 holds the column names.
                    wS.Cells(1, iColumn.Index + 1).Value = iColumn.Name
                Next

                ProgressBar_Excel_Owner.Minimum = 0
                ' The bar runs from 0 to RowCount but is set to the zero-based row index, so it
                ' ends one step short of Maximum.
                ProgressBar_Excel_Owner.Maximum = DataGridView_All.RowCount
                For i As Integer = 0 To DataGridView_All.Rows.Count - 1
                    Dim iCol As Integer = 0
                    While iCol <> iColumnCount
                        ' Grid row i lands on sheet row i + 2, below the header; grid row 0, for
                        ' example, is sheet row 2. Database nulls arrive as DBNull, whose ToString
                        ' is empty, so those cells stay blank.
                        wS.Cells(i + 2, iCol + 1).Value = DataGridView_All.Item(iCol, i).Value.ToString()
                        iCol += 1
                        ' Widens columns A to Z to fit their contents. Eighteen columns are
                        ' exported, so all of them fall in that range.
                        wS.Range("A1:Z1").Columns.EntireColumn.AutoFit()
                    End While
                    ProgressBar_Excel_Owner.Value = i
                Next
                ' Excel is made visible only after every row is written, leaving the workbook open
                ' for the user.
                excel.Visible = True

                Button_Export_To_Excel_Owner.Visible = True
                Label_Exporting_Owner.Visible = False
                ProgressBar_Excel_Owner.Visible = False

                ' The grid is reloaded with the seven columns shown on screen. Unlike
                ' Button_Clear_Search_All_Click, this query has no Status filter, so rows of every
                ' Status appear.
                LoadDBWithParameters("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Unit_Location" &
                   " from " & TableName5 & " where KB_ID=@KB_ID order by Unit_Number", dtable2,
                   New MySqlParameter("@KB_ID", My.Settings.KB_ID))

                DataGridView_All.DataSource = Nothing
                DataGridView_All.DataSource = dtable2
                DataGridView_All.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DataGridView_All.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_All.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue

            Catch ex As Exception
                Cursor = Cursors.Default
                ' Any failure in this block is reported with the Excel text, including a database
                ' error. The Excel instance is passed to QuitHiddenExcel, and the button, label
                ' and progress bar are restored before the handler leaves.
                MsgBox(ex.Message & " MS Excel not found.", vbInformation + vbOKOnly, "AlbeLia®")
                connection.Close()
                QuitHiddenExcel(excel)
                Button_Export_To_Excel_Owner.Visible = True
                Label_Exporting_Owner.Visible = False
                ProgressBar_Excel_Owner.Visible = False
                Exit Sub
            Finally
                Dtable.Dispose()
                dtable2.Dispose()
                connection.Close()
            End Try
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " MS Excel not found..", vbInformation + vbOKOnly, "AlbeLia®")
            QuitHiddenExcel(excel)
        End Try
        ' Restores the export controls on the success path and after the outer catch, which does
        ' not restore them itself.
        Button_Export_To_Excel_Owner.Visible = True
        Label_Exporting_Owner.Visible = False
        ProgressBar_Excel_Owner.Visible = False

        Cursor = Cursors.Default
    End Sub

End Class
