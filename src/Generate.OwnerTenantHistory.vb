' Builds a plain-text owner and tenant history report for the units ticked in
' DataGridView_Generate, and switches that grid between present owners and all owners. The button
' handler opens the shared connection and writes a heading from the association record. It then
' walks the grid rows and, for each ticked unit, queries owner rows and tenant rows ordered by
' start date, sending every line through Log into TextBox_Log. The checkbox handler refills the
' grid from the owner table with one of two filters. Both handlers open the connection only when
' it is closed and close it again in Finally.
Imports MySql.Data.MySqlClient

Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Ctr counts unticked rows and n counts every row, so the two are equal at the end only when
    ''' nothing was ticked.
    ''' </summary>
    Private Sub Button_OT_History_Click(sender As Object, e As EventArgs) Handles Button_OT_History.Click
        Dim Ctr As Integer
        Dim n As Integer
        Cursor = Cursors.WaitCursor

        Text = "Generate (AlbeLia®) - Unit Owner-Tenant History"
        TextBox_To_Notepad.Text = "Owner-Tenant History"
        Button_Export_To_Notepad.Visible = True

        Email_BS_hide()
        Email_memo_hide()
        ' Clears every date-range option so none carries over from an earlier report.
        RadioButton_Today.Checked = False
        RadioButton_Yesterday.Checked = False
        RadioButton_This_Week.Checked = False
        RadioButton_Last_Week.Checked = False
        RadioButton_This_Month.Checked = False
        RadioButton_Last_Month.Checked = False
        RadioButton_This_Year.Checked = False
        RadioButton_Last_Year.Checked = False
        RadioButton_FTVB.Checked = False
        RadioButton_Manual.Checked = False

        Dim dt As New DataTable
        Dim dt2 As New DataTable
        Dim dt3 As New DataTable
        Dim dt4 As New DataTable
        TextBox_Log.Clear()
        ' This box holds the unit number last reported, and clearing it lets the first ticked unit
        ' always pass the comparison below.
        TextBox_Unit_Number_Temp.Clear()

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt4, connection)
            ' The first row's HOA_Name becomes the report's opening line.
            Log(dt4.Rows(0).Item("HOA_Name").ToString)

            Log("Unit Owner-Tenant History")
            Log(" ")
            Log("As of " & Date.Now.ToString)

            For Each row As DataGridViewRow In DataGridView_Generate.Rows
                If row.Cells("Selected").Value = True Then 'selected
                    Dim Unit_Number_temp As String = CStr(row.Cells("Unit_Number").Value)
                    ' Adjacent ticked rows with the same unit number, such as two owners of one
                    ' unit, yield a single history block, because the query already returns every
                    ' owner and tenant of that unit.
                    If Unit_Number_temp <> TextBox_Unit_Number_Temp.Text Then
                        TextBox_Unit_Number_Temp.Text = Unit_Number_temp
                        ' EscapeString protects quotes in the unit number, and If(..., "") turns a
                        ' Nothing cell into an empty string first.
                        LoadDB("Select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & MySqlHelper.EscapeString(If(Unit_Number_temp, "")) & "' order by Owner_Date_Started", dt, connection)
                        If dt.Rows.Count > 0 Then
                            Log(" ")
                            Log(" ")
                            Log(" ")
                            Log("OWNER-TENANT HISTORY OF UNIT NO. " & Unit_Number_temp)
                            Log("Date Started" & vbTab & vbTab & "Account Number" & vbTab & vbTab & "Status" & vbTab & vbTab & vbTab & "Name")
                            Log("-----------------------------------------------------------------")
                            Log("OWNER:")
                            For i = 0 To dt.Rows.Count - 1 'Child Table
                                ' Owner rows without a start date are left out of the listing,
                                ' though they still count toward Rows.Count.
                                If Not IsDBNull(dt.Rows(i).Item("Owner_Date_Started")) Then
                                    ' The date goes through ToString and CDate before being
                                    ' formatted as yyyy-MM-dd, and double tabs roughly line the
                                    ' fields up under the header.
                                    Log(CDate(dt.Rows(i).Item("Owner_Date_Started").ToString).ToString("yyyy-MM-dd") & vbTab & vbTab & dt.Rows(i).Item("Account_Number").ToString & vbTab & vbTab & dt.Rows(i).Item("Status").ToString & vbTab & vbTab & dt.Rows(i).Item("First_Name").ToString & " " & dt.Rows(i).Item("Last_Name").ToString)
                                End If
                            Next
                        End If

                        ' Tenants are queried even when the unit has no owner rows, so a unit can
                        ' show a TENANT section without an OWNER one.
                        LoadDB("select * from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & MySqlHelper.EscapeString(If(Unit_Number_temp, "")) & "' order by Tenant_Date_Started", dt2, connection)

                        If dt2.Rows.Count > 0 Then
                            Log(" ")
                            Log("TENANT:")
                            For i = 0 To dt2.Rows.Count - 1 'Child Table
                                If Not IsDBNull(dt2.Rows(i).Item("Tenant_Date_Started")) Then
                                    Log(CDate(dt2.Rows(i).Item("Tenant_Date_Started").ToString).ToString("yyyy-MM-dd") & vbTab & vbTab & dt2.Rows(i).Item("Tenant_Account_Number").ToString & vbTab & vbTab & dt2.Rows(i).Item("Status").ToString & vbTab & vbTab & dt2.Rows(i).Item("First_Name").ToString & " " & dt2.Rows(i).Item("Last_Name").ToString)
                                End If
                            Next
                        End If
                    End If
                Else
                    Ctr += 1
                End If
                n += 1
                ' Reset empties both tables, including their columns, so the next unit's queries
                ' start from blank tables.
                dt.Reset()
                dt2.Reset()
            Next

            ' For example, with 10 rows and none ticked, Ctr and n both reach 10, the heading
            ' lines are wiped and the user is prompted to tick a row.
            If n = Ctr Then
                TextBox_Log.Clear()
                Cursor = Cursors.Default
                MsgBox("Select an account by ticking the corresponding checkbox in SELECTED column of the datagridview.", vbInformation, "AlbeLia®")
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            ' Returning here still runs Finally, which disposes the tables and closes the
            ' connection again.
            connection.Close()
            Return

        Finally
            dt.Dispose()
            dt2.Dispose()
            dt3.Dispose()
            dt4.Dispose()
            connection.Close()
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Reloads the grid whenever the checkbox flips: checked shows every owner row that has an
    ''' account number, unchecked shows only rows whose Status is 'Present Owner'.
    ''' </summary>
    Private Sub CheckBox_Include_Past_Owner_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Include_Past_Owner.CheckedChanged
        Dim dt As New DataTable
        Dim dt2 As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            If CheckBox_Include_Past_Owner.Checked Then
                LoadDB("Select Unit_Number,Account_Number,Last_Name,First_Name,Status,Email_Address from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number is not null order by Unit_Number", dt, connection)
                DataGridView_Generate.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DataGridView_Generate.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Generate.DataSource = dt
                ' The first data row stays in place while scrolling, and the first two columns are
                ' centered.
                DataGridView_Generate.Rows(0).Frozen = True
                DataGridView_Generate.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Generate.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Generate.ClearSelection()
                ' Select all is unticked because the new data source brings rows that have not
                ' been selected yet.
                CheckBox_Select_All.Checked = False
            Else
                LoadDB("Select Unit_Number,Account_Number,Last_Name,First_Name,Status,Email_Address from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Status='Present Owner' order by Unit_Number", dt2, connection)
                DataGridView_Generate.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DataGridView_Generate.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Generate.DataSource = dt2
                DataGridView_Generate.Rows(0).Frozen = True
                DataGridView_Generate.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Generate.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Generate.ClearSelection()
                CheckBox_Select_All.Checked = False
            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Return

        Finally
            ' Disposing the table that is bound as the grid's DataSource happens here on every
            ' call, after the grid has been set up.
            dt.Dispose()
            dt2.Dispose()
            connection.Close()
        End Try

    End Sub
End Class
