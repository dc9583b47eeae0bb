' Exports tenant records to an Excel workbook and fills the unit-management form when rows are
' clicked in three grids (all units, tenants and owners). Each left click copies key cell values
' into form-level "_Ram" fields, queries TableName5 (owner rows) or TableName6 (tenant rows)
' filtered by KB_ID, and writes the first returned row into the text boxes. Right clicks only move
' the current cell and refresh the same "_Ram" fields, with no query. All handlers share one
' connection: it is opened if closed and is closed again in Finally or in the catch. The export's
' final grid reload reads Unit_Number_Ram, so it depends on the unit last picked in the all-units
' grid.
Imports MySql.Data.MySqlClient

Partial Public Class Unit_management
    Inherits System.Windows.Forms.Form

    Public Delegate Sub dLogger(ByVal str As String)
    ''' <summary>
    ''' The button is hidden and the label and progress bar are shown for the length of the export.
    ''' Every path restores them: the inner catch, the normal inner path, and the lines after the
    ''' outer Try.
    ''' </summary>
    Private Sub Button_Export_To_Excel_Tenant_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Export_To_Excel_Tenant.Click
        Me.Button_Export_To_Excel_Tenant.Visible = False
        Me.Label_Exporting_Tenant.Visible = True
        Me.ProgressBar_Excel_Tenant.Visible = True

        ' These are declared as Object so every Excel call is late-bound through COM. If
        ' CreateObject fails, xcel is still Nothing when it reaches QuitHiddenExcel in the outer
        ' catch.
        Dim xcel, bk As Object ' Excel Application, Workbook and Worksheet objects required.
        Try
            xcel = CreateObject("Excel.Application") ' Create Instance of EXCEL.
            Dim misValue As Object = System.Reflection.Missing.Value
            bk = xcel.Workbooks.Add(misValue) ' Add a new Workbook.
            Dim sh As Object = bk.Sheets("sheet1") ' Because default Sheet count (in our cases 1 sheet by default).

            Dim dataset1 As New DataTable
            Dim dataset2 As New DataTable
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()
                ' The grid is bound to every tenant row of this KB_ID that has an account number,
                ' sorted by unit. The loops below then read the values from the grid rather than
                ' from the DataTable.
                LoadDB("Select * from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Tenant_Account_Number Is Not null order by Unit_Number", dataset1, connection)
                Me.DataGridView_Tenant.DataSource = Nothing
                Me.DataGridView_Tenant.DataSource = dataset1
                Me.DataGridView_Tenant.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' The column count is taken once and bounds the inner While loop for every row.
                Dim colum As Integer = DataGridView_Tenant.Columns.Count

                Dim count1 As Integer = 0  'column index
                ' Creating label bar is Optional !
                For Each dc As Object In DataGridView_Tenant.Columns
                    ' Row 1 of the sheet holds the headers. Excel cells are 1-based, so grid
                    ' column 0 goes to column A.
                    sh.Cells(1, dc.Index + 1).Value = dc.Name
                Next
                ' Filling bar is Optional !
                Me.ProgressBar_Excel_Tenant.Minimum = 0
                Me.ProgressBar_Excel_Tenant.Maximum = DataGridView_Tenant.RowCount
                ' Grid row i and column c go to cell (i + 2, c + 1), one row below the headers.
                ' For example, grid row 0, column 2 lands in C2.
                For i As Integer = 0 To DataGridView_Tenant.Rows.Count - 1
                    count1 = 0
                    While count1 <> colum
                        ' A DBNull cell turns into an empty string through ToString. Any exception
                        ' raised here jumps to the inner catch, which leaves the rows already
                        ' written in the unshown workbook.
                        sh.Cells(i + 2, count1 + 1).Value = DataGridView_Tenant.Item(count1, i).Value.ToString()
                        count1 = count1 + 1
                        ' This runs after every cell and fits only columns A to Z. Any columns
                        ' past Z keep the default width.
                        sh.Range("A1:Z1").Columns.EntireColumn.AutoFit()
                    End While
                    ' The maximum is RowCount, and the value is the zero-based row index, so the
                    ' last row sets it to RowCount - 1.
                    Me.ProgressBar_Excel_Tenant.Value = i
                Next
                ' Excel is made visible only after all cells are written. The workbook is left
                ' open for the user and is not saved or quit here.
                xcel.Visible = True
                Me.Button_Export_To_Excel_Tenant.Visible = True
                Me.Label_Exporting_Tenant.Visible = False
                Me.ProgressBar_Excel_Tenant.Visible = False

                'Display Data Grid View with no Values of Export ro Excel
                LoadDB("select Unit_Number,Tenant_Account_Number,First_Name,Last_Name,Status from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & MySqlHelper.EscapeString(If(Unit_Number_Ram, "")) & "'", dataset2, connection)
                Me.DataGridView_Tenant.DataSource = Nothing
                Me.DataGridView_Tenant.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                Me.DataGridView_Tenant.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                Me.DataGridView_Tenant.DataSource = dataset2
                Me.DataGridView_Tenant.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            Catch ex As Exception
                ' This catch handles failures in the query, the grid binding or the cell copy. It
                ' quits the Excel instance and restores the controls itself, because Exit Sub
                ' skips the closing lines. Finally still runs.
                MsgBox(ex.Message & " MS Excel not found..", MsgBoxStyle.Information, "AlbeLia®")
                connection.Close()
                QuitHiddenExcel(xcel)
                Me.Button_Export_To_Excel_Tenant.Visible = True
                Me.Label_Exporting_Tenant.Visible = False
                Me.ProgressBar_Excel_Tenant.Visible = False
                Exit Sub
            Finally
                ' Finally runs on both the normal path and the Exit Sub path, so the tables are
                ' disposed and the connection is closed once the export ends.
                dataset1.Dispose()
                dataset2.Dispose()
                connection.Close()
            End Try

        Catch ex As Exception
            ' This is reached only when creating Excel, adding the workbook or finding "sheet1"
            ' fails, before any query runs.
            MsgBox(ex.Message & " MS Excel not found..", MsgBoxStyle.Information, "AlbeLia®")
            QuitHiddenExcel(xcel)
        End Try
        Me.Button_Export_To_Excel_Tenant.Visible = True
        Me.Label_Exporting_Tenant.Visible = False
        Me.ProgressBar_Excel_Tenant.Visible = False
    End Sub
    ''' <summary>
    ''' Going back replays the form load, clears the owner fields and restores the default view
    ''' before the search boxes are emptied. The cursor is reset in the catch and again after the
    ''' Try, so it returns to normal on either path.
    ''' </summary>
    Private Sub Label_Back_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label_Back.Click
        Me.Cursor = Cursors.WaitCursor 'Mouse Busy...Wait Cursor
        Try
            Unit_management_Load(sender, e)
            Call Button_Clear_Click(sender, e)
            Call Formload_default_view()
            Me.Textbox_Account_Number.Clear()
            Me.TextBox_TAN.Clear()
            Me.TextBox_Search_All.Clear()
            Me.TextBox_Search_Owner.Clear()
            Me.TextBox_Search_Tenant.Clear()
        Catch ex As Exception
            Me.Cursor = Cursors.Default ' Mouse Normal ... Unwait Cursor
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try
        Me.Cursor = Cursors.Default 'Mouse Normal ... Unwait Cursor
    End Sub
    ''' <summary>
    ''' A header click (RowIndex -1) skips every lookup and only clears the form. Any other row
    ''' loads its unit's owner record or, for a unit without an owner, hides both group boxes.
    ''' </summary>
    Private Sub DataGridView_All_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView_All.CellClick
        Me.Label_Connecting.Visible = True
        Me.Cursor = Cursors.WaitCursor 'Mouse 'Busy...Wait Cursor
        Me.GroupBox_Owner.Enabled = True
        ' The buttons and owner fields are cleared before the lookup, so a failed query leaves the
        ' form empty instead of showing the previous unit.
        Call Hide_all_buttons()
        Call Button_Clear_Click(sender, e)
        Me.Textbox_Account_Number.Clear()
        Me.TextBox_TAN.Clear()
        Dim dataset1 As New DataTable
        Dim dataset2 As New DataTable
        Dim dataset4 As New DataTable

        If e.RowIndex >= 0 Then
            Dim row As DataGridViewRow
            row = Me.DataGridView_All.Rows(e.RowIndex)
            ' These four values are shared with other handlers. The export reload, for example,
            ' reads Unit_Number_Ram.
            Unit_Number_Ram = row.Cells("Unit_Number").Value.ToString
            Account_Number_Ram = row.Cells("Account_Number").Value.ToString
            First_Name_Ram = row.Cells("First_Name").Value.ToString
            Last_Name_Ram = row.Cells("Last_Name").Value.ToString
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()
                ' The first query fetches every owner row of the unit and is used only to test for
                ' an owner. The second narrows the result to the clicked account and supplies the
                ' displayed details.
                LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & MySqlHelper.EscapeString(Unit_Number_Ram) & "'", dataset1, connection)
                LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & MySqlHelper.EscapeString(Unit_Number_Ram) & "' and Account_Number='" & MySqlHelper.EscapeString(Account_Number_Ram) & "'", dataset2, connection)
                'if Unit_Number has no owner hide all buttons.
                If IsDBNull(dataset1.Rows(0)("Account_Number")) = True Then
                    Call Hide_all_buttons()
                    Me.GroupBox_Owner.Visible = False
                    Me.GroupBox_Tenant.Visible = False
                    ' With no owner, only the unit number is shown. The owner fields stay cleared
                    ' from the Button_Clear_Click call above.
                    Me.Label_Unit_Number.Text = Unit_Number_Ram
                Else
                    Me.GroupBox_Owner.Visible = True
                    Me.Label_Present_Owner.Text = "Present Owner Information"
                    Me.Text = "AlbeLia® - Unit Management"
                    ' The details come from dataset2. If no row matches both unit and account,
                    ' Rows(0) throws and nothing past this point is filled.
                    Me.Label_Unit_Number.Text = dataset2.Rows(0).Item("Unit_Number").ToString
                    Me.Textbox_Account_Number.Text = dataset2.Rows(0).Item("Account_Number").ToString
                    Me.Textbox_First_Name.Text = dataset2.Rows(0).Item("First_Name").ToString
                    Me.Textbox_Last_Name.Text = dataset2.Rows(0).Item("Last_Name").ToString
                    Me.Textbox_Email.Text = dataset2.Rows(0).Item("Email_Address").ToString
                    Me.Textbox_Mobile.Text = dataset2.Rows(0).Item("Mobile_Phone").ToString
                    Me.TextBox_Area.Text = dataset2.Rows(0).Item("Unit_Area").ToString
                    Me.TextBox_Unit_Location.Text = dataset2.Rows(0).Item("Unit_Location").ToString
                    Me.Textbox_Water_Meter_Serial_Number.Text = dataset2.Rows(0).Item("Water_Meter_Serial_Number").ToString
                    Me.TextBox_Initial_Water_Meter_Reading.Text = dataset2.Rows(0).Item("Initial_Water_Meter_Reading").ToString
                    Me.TextBox_Electricity_Meter_Serial_Number.Text = dataset2.Rows(0).Item("Electricity_Meter_Serial_Number").ToString
                    Me.TextBox_Initial_Electricity_Meter_Reading.Text = dataset2.Rows(0).Item("Initial_Electricity_Meter_Reading").ToString
                    Me.TextBox_Vehicles.Text = dataset2.Rows(0).Item("Vehicles").ToString
                    Me.ComboBox_Bill_MD.Text = dataset2.Rows(0).Item("Bill_Monthly_Dues").ToString
                    Me.ComboBox_Officer.Text = dataset2.Rows(0).Item("Officer").ToString
                    Me.ComboBox_Active.Text = dataset2.Rows(0).Item("Active").ToString
                    ' The bill-related controls are adjusted only after ComboBox_Bill_MD is set.
                    ' Show_tenant runs last, once the owner fields are in place.
                    Call Hide_show_label_textbox_bill()
                    Call Show_tenant()
                End If


            Catch ex As Exception
                ' The label and cursor are reset here because Exit Sub bypasses the lines at the
                ' end of the method.
                Me.Label_Connecting.Visible = False
                Me.Cursor = Cursors.Default ' Mouse Normal ... Unwait Cursor
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dataset4.Dispose()
                dataset2.Dispose()
                dataset1.Dispose()
                connection.Close()
            End Try
        End If
        Me.Label_Connecting.Visible = False
        Me.Cursor = Cursors.Default 'Mouse Normal ...Unwait Cursor

    End Sub

    ''' <summary>
    ''' CellMouseDown fires for every button, but only the right button changes anything. It moves
    ''' the current cell and records the row's values, so a later action works on the right-clicked
    ''' row without a database round trip.
    ''' </summary>
    Private Sub DataGridView_All_Unit_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView_All.CellMouseDown
        Me.Label_Connecting.Visible = True
        Me.Cursor = Cursors.WaitCursor 'Mouse Busy...Wait Cursor
        Try

            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' The clicked cell becomes current, and the fields below are read from the row
                ' under the pointer.
                If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then DataGridView_All.CurrentCell = DataGridView_All(e.ColumnIndex, e.RowIndex)
                Dim i As Integer
                With Me.DataGridView_All
                    If e.RowIndex >= 0 Then
                        i = e.RowIndex
                        ' These values overwrite those left by the last left click on any row of
                        ' this grid.
                        Unit_Number_Ram = .Rows(i).Cells("Unit_Number").Value.ToString
                        Account_Number_Ram = .Rows(i).Cells("Account_Number").Value.ToString
                        First_Name_Ram = .Rows(i).Cells("First_Name").Value.ToString
                        Last_Name_Ram = .Rows(i).Cells("Last_Name").Value.ToString

                    End If
                End With


            End If

        Catch ex As Exception
            Me.Label_Connecting.Visible = False
            Me.Cursor = Cursors.Default ' Mouse Normal ... Unwait Cursor
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try
        Me.Label_Connecting.Visible = False
        Me.Cursor = Cursors.Default 'Mouse Normal ... Unwait Cursor
    End Sub

    ' CLICKING THE DGV_Tenant_Account_Number and return Textbox_First_Name, Textbox_Last_NAme, TExtbox_EMail and Telephone  
    Private Sub DataGridView_Tenant_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView_Tenant.CellClick
        ' A tenant click fills only the tenant group box. The owner fields and the unit label keep
        ' whatever they held before.
        Me.Cursor = Cursors.WaitCursor  'Mouse 'Busy...Wait Cursor
        Call Hide_all_buttons()
        Dim dataset9 As New DataTable

        If e.RowIndex >= 0 Then
            Dim row As DataGridViewRow
            row = Me.DataGridView_Tenant.Rows(e.RowIndex)
            ' The tenant account number is stored for later use and for the lookup below.
            DGV_Tenant_Account_Number_Ram = row.Cells("Tenant_Account_Number").Value.ToString
            First_Name_Ram = row.Cells("First_Name").Value.ToString
            Last_Name_Ram = row.Cells("Last_Name").Value.ToString
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()
                ' The tenant is looked up by the account number stored just above within this
                ' KB_ID. A row without an account number is looked up by first and last name, and
                ' if several rows share the name, only the first returned row is shown.
                LoadDB("Select * from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and " & If(DGV_Tenant_Account_Number_Ram <> "", "Tenant_Account_Number='" & MySqlHelper.EscapeString(DGV_Tenant_Account_Number_Ram) & "'", "First_Name='" & MySqlHelper.EscapeString(First_Name_Ram) & "' and Last_Name = '" & MySqlHelper.EscapeString(Last_Name_Ram) & "'"), dataset9, connection)
                ' If the lookup returns no row, Rows(0) below throws and the catch reports it,
                ' leaving the tenant fields as they were.
                Me.GroupBox_Tenant.Visible = True
                Me.Label_Present_Tenant.Text = "Tenant Information"
                Me.TextBox_TFN.Text = dataset9.Rows(0).Item("First_Name").ToString
                Me.TextBox_TLN.Text = dataset9.Rows(0).Item("Last_Name").ToString
                Me.TextBox_TEA.Text = dataset9.Rows(0).Item("Email_Address").ToString
                Me.TextBox_TMN.Text = dataset9.Rows(0).Item("Mobile_Phone").ToString
                ' The account number is read back from the fetched row. For a row found by name,
                ' this shows the matched record's number, which may be empty.
                Me.TextBox_TAN.Text = dataset9.Rows(0).Item("Tenant_Account_Number").ToString

            Catch ex As Exception
                Me.Cursor = Cursors.Default 'Mouse Normal ... Unwait Cursor
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dataset9.Dispose()
                connection.Close()
            End Try
        End If
        Me.Cursor = Cursors.Default 'Mouse Normal ... Unwait Cursor

    End Sub
    ''' <summary>
    ''' This right-click handler mirrors the all-units one for the tenant grid. It records the
    ''' tenant account and names but does not query or fill the tenant fields.
    ''' </summary>
    Private Sub DataGridView_Tenant_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView_Tenant.CellMouseDown
        Me.Cursor = Cursors.WaitCursor 'Mouse 'Busy...Wait Cursor

        Try

            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' The clicked cell becomes current, and the fields below are read from the tenant
                ' row under the pointer.
                If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then DataGridView_Tenant.CurrentCell = DataGridView_Tenant(e.ColumnIndex, e.RowIndex)
                Dim j As Integer
                With Me.DataGridView_Tenant
                    If e.RowIndex >= 0 Then
                        j = e.RowIndex
                        DGV_Tenant_Account_Number_Ram = .Rows(j).Cells("Tenant_Account_Number").Value.ToString
                        First_Name_Ram = .Rows(j).Cells("First_Name").Value.ToString
                        Last_Name_Ram = .Rows(j).Cells("Last_Name").Value.ToString
                    End If
                End With


            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default ' Mouse Normal ... Unwait Cursor
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try
        Me.Cursor = Cursors.Default 'Mouse 'Busy...Unwait Cursor


    End Sub

    ''' <summary>
    ''' An owner click looks up the owner record by the unit shown in Label_Unit_Number together
    ''' with the clicked account. That label must already hold a unit, normally set by a click in
    ''' the all-units grid.
    ''' </summary>
    Private Sub DataGridView_Owner_CellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DataGridView_Owner.CellClick
        Me.Cursor = Cursors.WaitCursor  'Mouse 'Busy...Wait Cursor
        Call Hide_all_buttons()
        Dim dataset1 As New DataTable
        Dim dataset8 As New DataTable
        Dim dataset7 As New DataTable

        If e.RowIndex >= 0 Then

            Dim row As DataGridViewRow
            row = Me.DataGridView_Owner.Rows(e.RowIndex)
            DGV_Owner_Account_Number_Ram = row.Cells("Account_Number").Value.ToString
            First_Name_Ram = row.Cells("First_Name").Value.ToString
            Last_Name_Ram = row.Cells("Last_Name").Value.ToString
            ' Status_Ram is recorded only here. The owner right-click handler leaves it unchanged.
            Status_Ram = row.Cells("Status").Value.ToString
            Try
                If connection.State = ConnectionState.Closed Then connection.Open()
                ' The label's unit is escaped before use. The label is then overwritten with the
                ' Unit_Number of the returned row, which matches it because the query filters on
                ' it.
                LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & MySqlHelper.EscapeString(Me.Label_Unit_Number.Text) & "' and Account_Number='" & MySqlHelper.EscapeString(DGV_Owner_Account_Number_Ram) & "'", dataset8, connection)
                Me.GroupBox_Owner.Visible = True
                Me.Label_Present_Owner.Text = "Owner Information"
                Me.Label_Unit_Number.Text = dataset8.Rows(0).Item("Unit_Number").ToString
                Me.Textbox_Account_Number.Text = dataset8.Rows(0).Item("Account_Number").ToString
                Me.Textbox_First_Name.Text = dataset8.Rows(0).Item("First_Name").ToString
                Me.Textbox_Last_Name.Text = dataset8.Rows(0).Item("Last_Name").ToString
                Me.Textbox_Email.Text = dataset8.Rows(0).Item("Email_Address").ToString
                Me.Textbox_Mobile.Text = dataset8.Rows(0).Item("Mobile_Phone").ToString
                Me.TextBox_Area.Text = dataset8.Rows(0).Item("Unit_Area").ToString
                Me.TextBox_Unit_Location.Text = dataset8.Rows(0).Item("Unit_Location").ToString
                Me.Textbox_Water_Meter_Serial_Number.Text = dataset8.Rows(0).Item("Water_Meter_Serial_Number").ToString
                Me.TextBox_Initial_Water_Meter_Reading.Text = dataset8.Rows(0).Item("Initial_Water_Meter_Reading").ToString
                Me.TextBox_Electricity_Meter_Serial_Number.Text = dataset8.Rows(0).Item("Electricity_Meter_Serial_Number").ToString
                Me.TextBox_Initial_Electricity_Meter_Reading.Text = dataset8.Rows(0).Item("Initial_Electricity_Meter_Reading").ToString
                Me.TextBox_Vehicles.Text = dataset8.Rows(0).Item("Vehicles").ToString
                Me.ComboBox_Bill_MD.Text = dataset8.Rows(0).Item("Bill_Monthly_Dues").ToString
                Me.ComboBox_Officer.Text = dataset8.Rows(0).Item("Officer").ToString
                Me.ComboBox_Active.Text = dataset8.Rows(0).Item("Active").ToString
                Call Hide_show_label_textbox_bill()
                ' The tenant group is hidden so that only the selected owner's record is on
                ' screen.
                Me.GroupBox_Tenant.Visible = False

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dataset7.Dispose()
                dataset8.Dispose()
                dataset1.Dispose()
                connection.Close()
            End Try
        End If
        Me.Cursor = Cursors.Default 'Mouse Normal ... Unwait Cursor
    End Sub
    ''' <summary>
    ''' This right-click handler for the owner grid refreshes the owner account and names for later
    ''' actions without querying the database.
    ''' </summary>
    Private Sub DataGridView_Owner_CellMouseDown(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView_Owner.CellMouseDown
        Me.Cursor = Cursors.WaitCursor 'Mouse 'Busy...Wait Cursor

        Try

            If e.Button = System.Windows.Forms.MouseButtons.Right Then
                ' The clicked cell becomes current, and the fields below are read from the owner
                ' row under the pointer.
                If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then DataGridView_Owner.CurrentCell = DataGridView_Owner(e.ColumnIndex, e.RowIndex)
                Dim i As Integer
                With Me.DataGridView_Owner
                    If e.RowIndex >= 0 Then

                        i = e.RowIndex
                        DGV_Owner_Account_Number_Ram = .Rows(i).Cells("Account_Number").Value.ToString
                        First_Name_Ram = .Rows(i).Cells("First_Name").Value.ToString
                        Last_Name_Ram = .Rows(i).Cells("Last_Name").Value.ToString

                    End If
                End With


            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default ' Mouse Normal ... Unwait Cursor
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try
        Me.Cursor = Cursors.Default 'Mouse 'Busy...Unwait Cursor
    End Sub

End Class
