' Builds two plain-text reports in the form's log box from the database: each present owner's
' previous water meter reading, and each present owner's vehicle count with a grand total. Both
' click handlers follow the same path. They reset the grid check boxes and the date radio buttons,
' retitle the form and open the shared connection if it is closed. They then load the present
' owners for the configured KB_ID and write a header, taken from the first row of the TableName2
' query, followed by one line per owner. Every setting or text box value placed inside a quoted
' SQL literal passes through SqlLiteral first, and leaving the Try block always disposes the
' tables and closes the connection.
Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    Private Sub Button_PMR_Click(sender As Object, e As EventArgs) Handles Button_Generate_Previous_Water_Meter_Reading.Click

        ' The wait cursor stays until the end of the handler, or until the Catch resets it before
        ' showing its message.
        Me.Cursor = Cursors.WaitCursor

        ' Unchecks column 0 of every grid row so no earlier selection carries into this report.
        ' Each row's first cell must be a DataGridViewCheckBoxCell or DirectCast throws, and this
        ' loop runs outside the Try.
        For Each dgvRow As DataGridViewRow In DataGridView_Generate.Rows
            DirectCast(dgvRow.Cells(0), DataGridViewCheckBoxCell).Value = False
        Next

        Me.Text = "Generate (AlbeLia®) - Previous Water Meter Reading"
        TextBox_To_Notepad.Text = "Previous Water Meter Reading"
        Button_Export_To_Notepad.Visible = True

        Email_BS_hide()
        Email_memo_hide()

        ' Every date-range option is cleared because this report's queries take no date range.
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

        Dim Load_customer As New DataTable
        Dim Load_previous_water_meter_reading As New DataTable
        Dim Load_customer_details As New DataTable
        Dim Load_HOA As New DataTable

        ' Cleared before querying so each run starts from an empty log.
        TextBox_Log.Clear()

        Try

            ' Reuses the form's shared connection and opens it only when it is closed; the Finally
            ' block closes it again.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Selects present owners only: rows for this KB_ID that have an account number and
            ' Status 'Present Owner'. They are ordered by Unit_Number so the report lines follow
            ' unit order.
            LoadDB("Select * from " & TableName5 & " where KB_ID='" + SqlLiteral(My.Settings.KB_ID) + "' and Account_Number Is Not null And Status='" + "Present Owner" + "' order by Unit_Number", Load_customer, connection)

            If Load_customer.Rows.Count > 0 Then

                LoadDB("Select * from " & TableName2 & " where KB_ID='" + SqlLiteral(My.Settings.KB_ID) + "'", Load_HOA, connection)
                ' The first row's HOA_Name titles the report, so this query must return at least
                ' one row; otherwise Rows(0) throws and the Catch shows the error.
                Log(Load_HOA.Rows(0).Item("HOA_Name").ToString())

                Log("Previous Water Meter Reading")
                Log(" ")
                Log("As of " & Date.Now.ToString())
                Log(" ")
                ' The header columns are tab-separated so they line up with the data lines written
                ' in the loop below.
                Log(("Unit  " + vbTab + "Previous Water" + vbTab + "Water Meter" + vbTab + "Name" + vbTab + vbTab + vbTab + "Unit Location"))
                Log(("Number" + vbTab + "Meter Reading " + vbTab + "Serial No."))
                Log("-----------------------------------------------------------------")

                Dim i As Integer

                Dim PMR As String

                For i = 0 To Load_customer.Rows.Count - 1
                    ' The account number is written to the text box and read back for the reading
                    ' query, so after the loop the box shows the last owner's account.
                    TextBox_Account_Number.Text = Load_customer.Rows(i).Item("Account_Number").ToString()

                    LoadDB("select * from " & TableName1 & " where KB_ID='" + SqlLiteral(My.Settings.KB_ID) + "' and Account_Number='" + SqlLiteral(TextBox_Account_Number.Text) + "'", Load_previous_water_meter_reading, connection)

                    ' PMR is "no record" when the reading row is missing or its value is null. A
                    ' missing row is logged as "---no available record---" by the check below, so
                    ' "no record" only appears when a row exists with a null reading, for example
                    ' "101<tab>no record<tab>...".
                    If Load_previous_water_meter_reading.Rows.Count = 0 OrElse IsDBNull(Load_previous_water_meter_reading.Rows(0).Item("Water_Previous_Meter_Reading")) Then
                        PMR = "no record"
                    Else
                        PMR = Load_previous_water_meter_reading.Rows(0).Item("Water_Previous_Meter_Reading").ToString()

                    End If

                    If Load_previous_water_meter_reading.Rows.Count > 0 Then
                        Log(Load_customer.Rows(i).Item("Unit_Number").ToString() & vbTab & PMR.ToString & vbTab & vbTab & Load_customer.Rows(i).Item("Water_Meter_Serial_Number").ToString() & vbTab & vbTab & Load_customer.Rows(i).Item("Last_Name").ToString() + ", " + Load_customer.Rows(i).Item("First_Name").ToString() & vbTab & Load_customer.Rows(i).Item("Unit_Location").ToString())
                    Else
                        Log("---no available record---")
                    End If

                    ' Emptied after each owner so that the next account's Rows.Count and Rows(0)
                    ' describe only its own query.
                    Load_previous_water_meter_reading.Clear()
                Next
            Else
                ' no record
                LoadDB("Select * from " & TableName2 & " where KB_ID='" + SqlLiteral(My.Settings.KB_ID) + "'", Load_HOA, connection)
                ' With no present owners, only the header and a single no-record line are written.
                Log(Load_HOA.Rows(0).Item("HOA_Name").ToString())
                Log("Previous Water Meter Reading")
                Log(" ")
                Log("As of " & Date.Now.ToString())
                Log(" ")
                Log(("Unit  " + vbTab + "Previous Water" + vbTab + "Water Meter" + vbTab + "Name" + vbTab + "Unit Location"))
                Log(("Number" + vbTab + "Meter Reading " + vbTab + "Serial No."))
                Log("-----------------------------------------------------------------")
                Log("---no available record---")
            End If
        Catch ex As Exception
            ' The cursor is reset before the modal message. Exit Sub still runs the Finally block,
            ' so the tables are disposed on failure too.
            Me.Cursor = Cursors.Default
            MsgBox((ex.Message + " Checking your internet connection may solve the problem."), MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            ' Runs whether the report finished or failed, releasing the tables and closing the
            ' connection.
            Load_customer.Dispose()
            Load_previous_water_meter_reading.Dispose()
            Load_HOA.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Button_Vehicles_Click(sender As Object, e As EventArgs) Handles Button_Generate_Vehicles.Click

        Me.Cursor = Cursors.WaitCursor

        For Each dgvRow As DataGridViewRow In DataGridView_Generate.Rows
            DirectCast(dgvRow.Cells(0), DataGridViewCheckBoxCell).Value = False
        Next

        Me.Text = "Generate (AlbeLia®) - Vehicles For Pay Parking"
        TextBox_To_Notepad.Text = "Vehicles For Pay Parking"
        Button_Export_To_Notepad.Visible = True

        Email_BS_hide()
        Email_memo_hide()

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

        ' Select All is also cleared, matching the grid rows unchecked above.
        CheckBox_Select_All.Checked = False

        Dim Load_customer As New DataTable
        Dim Load_HOA As New DataTable

        TextBox_Log.Clear()

        Try

            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            LoadDB("Select * from " & TableName5 & " where KB_ID='" + SqlLiteral(My.Settings.KB_ID) + "' and Account_Number Is Not null And Status='" + "Present Owner" + "' order by Unit_Number", Load_customer, connection)

            If Load_customer.Rows.Count > 0 Then

                LoadDB("Select * from " & TableName2 & " where KB_ID='" + SqlLiteral(My.Settings.KB_ID) + "'", Load_HOA, connection)
                Log(Load_HOA.Rows(0).Item("HOA_Name").ToString())

                Log("Vehicles for Pay Parking")
                Log(" ")
                Log("As of " & Date.Now.ToString())
                Log(" ")
                Log("Unit Number" + vbTab + "Vehicles" + vbTab + "Account No." + vbTab + vbTab + "Name")
                Log("-----------------------------------------------------------------")

                Dim i As Integer

                ' Total starts at zero because a Decimal local defaults to 0, and it accumulates
                ' across all owners.
                Dim Vehicle As Decimal
                Dim Total As Decimal

                For i = 0 To Load_customer.Rows.Count - 1

                    ' A null Vehicles value counts as 0. Any other value goes through CDec on its
                    ' text, so non-numeric text throws into the Catch and aborts the report.
                    If IsDBNull(Load_customer.Rows(i).Item("Vehicles")) Then
                        Vehicle = 0
                    Else
                        Vehicle = CDec(Load_customer.Rows(i).Item("Vehicles").ToString())
                    End If

                    ' Example: owners with Vehicles 2, null and 1 give Total 3, which is printed
                    ' as "Total Vehicles: 3.00" by the "n2" format under a culture that uses a
                    ' period for decimals.
                    Total = Total + Vehicle

                    Log(Load_customer.Rows(i).Item("Unit_Number").ToString() & vbTab & vbTab & Vehicle.ToString & vbTab & Load_customer.Rows(i).Item("Account_Number").ToString() & vbTab & vbTab & Load_customer.Rows(i).Item("Last_Name").ToString() + ", " + Load_customer.Rows(i).Item("First_Name").ToString())
                Next
                Log(" ")
                Log("Total Vehicles: " & Total.ToString("n2"))
            Else
                ' no record
                LoadDB("Select * from " & TableName2 & " where KB_ID='" + SqlLiteral(My.Settings.KB_ID) + "'", Load_HOA, connection)
                Log(Load_HOA.Rows(0).Item("HOA_Name").ToString())
                Log("Vehicles for Pay Parking")
                Log(" ")
                Log("As of " & Date.Now.ToString())
                Log(" ")
                Log("   Vehicles" + vbTab + "Account No." + vbTab + "Name")
                Log("-----------------------------------------------------------------")
                Log("---no available record---")
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox((ex.Message + " Checking your internet connection may solve the problem."), MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            Load_customer.Dispose()
            Load_HOA.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Escapes a value for use inside a single-quoted MySQL literal by calling
    ''' MySqlHelper.EscapeString. Nothing is turned into String.Empty, so callers always get a
    ''' string to concatenate.
    ''' </summary>
    Private Shared Function SqlLiteral(value As String) As String
        If value Is Nothing Then
            Return String.Empty
        End If
        Return MySql.Data.MySqlClient.MySqlHelper.EscapeString(value)
    End Function

End Class
