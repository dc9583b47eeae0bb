' Validates manually chosen billing months and searches or reloads the account's billing list, all
' on this partial form. Every handler opens the shared connection if it is closed, runs queries
' through LoadDB into local DataTables, and closes the connection in Finally. Two handlers check a
' picked month against months already billed for the account. One shows or hides the water-reading
' controls, and the other fills a read-only parking-fee amount. Two checkbox handlers unlock the
' matching inputs, and the search and clear handlers rebind DataGridView_Billing to filtered query
' results.
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices
Partial Public Class Billing
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on every change of the water bill-month picker. It compares the picked month against
    ''' every month already billed as a "Water bill" for this account and decides whether the water
    ''' entry controls are offered. The queries into AS1, AC and BMM fill their tables, but nothing
    ''' later in this handler reads them.
    ''' </summary>
    Private Sub DateTimePicker_Manual_Water_ValueChanged_1(sender As Object, e As EventArgs) Handles DateTimePicker_Manual_Water.ValueChanged
        Dim WB As New DataTable
        Dim PBWB As New DataTable
        Dim AS1 As New DataTable
        Dim AC As New DataTable
        Dim BMM As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' DATE_FORMAT '%Y-%m' gives a four-digit year, a dash and a two-digit month. That
            ' matches the .NET "yyyy-MM" format used for the picker, so plain string equality can
            ' detect an already billed month.
            LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as water_billed_month_year from " & TableName & " " &
                   "where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Water bill'", WB, connection)

            'Get Previous Meter Reading
            LoadDB("select Water_Previous_Meter_Reading from " & TableName1 & " " &
                   "where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", AS1, connection)


            LoadDB("select DATE_FORMAT(Previous_Month_Year_Water, '%Y-%m') as previous_billing_date_water from " & TableName1 & " " &
                          "where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", AC, connection)

            'Get Present billing date
            LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_Water, INTERVAL +1 month), '%Y-%m') as present_billing_date_water from " & TableName1 & " " &
                          "where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", BMM, connection)

            ' If the account has no water bills at all, the loop is skipped and the controls keep
            ' whatever visibility they already had.
            If WB.Rows.Count > 0 Then

                ' Each non-matching row sets the controls visible, and a matching row hides them
                ' and leaves the loop. A match on any row therefore decides the final state, and
                ' it overrides earlier rows.
                For i = 0 To WB.Rows.Count - 1
                    'compares the data retrieved to what the user currently selected
                    If WB.Rows(i)("water_billed_month_year").ToString = DateTimePicker_Manual_Water.Value.ToString("yyyy-MM") Then
                        ' Restores the normal cursor before the modal message box so the user is
                        ' not left with a busy pointer while the dialog waits.
                        Cursor = Cursors.Default
                        MsgBox(DateTimePicker_Manual_Water.Value.ToString("yyyy-MM") & " water bill is already billed.")
                        CheckBox_Edit_Prev_Water.Visible = False
                        CheckBox_Edit_BM_Water.Visible = False
                        Label_Previous_Water.Visible = False
                        TextBox_Previous_Water_Reading.Visible = False
                        Label_Present_Water.Visible = False
                        TextBox_Present_Water_Reading.Visible = False
                        Label_Consumption_Water.Visible = False
                        TextBox_Consumption_Water.Visible = False
                        Label_Rate_Water.Visible = False
                        TextBox_Rate_Water.Visible = False
                        Button_Compute_Water.Visible = False
                        Label_Previous_Billing_Water.Visible = False
                        TextBox_Billing_Previous_Water.Visible = False
                        Label_Bill_Month_Water.Visible = False
                        Exit For
                    Else
                        CheckBox_Edit_Prev_Water.Visible = True
                        CheckBox_Edit_BM_Water.Visible = True
                        Label_Previous_Water.Visible = True
                        TextBox_Previous_Water_Reading.Visible = True
                        Label_Present_Water.Visible = True
                        TextBox_Present_Water_Reading.Visible = True
                        Label_Consumption_Water.Visible = True
                        TextBox_Consumption_Water.Visible = True
                        Label_Rate_Water.Visible = True
                        TextBox_Rate_Water.Visible = True
                        Button_Compute_Water.Visible = True
                        Label_Previous_Billing_Water.Visible = True
                        TextBox_Billing_Previous_Water.Visible = True
                        Label_Bill_Month_Water.Visible = True
                    End If
                Next

            End If

        Catch ex As Exception
            ' Any failure, including a lost connection, is reported with the exception text. Exit
            ' Sub still runs the Finally block first, so the tables are disposed and the
            ' connection is closed either way.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            WB.Dispose()
            PBWB.Dispose()
            connection.Close()
        End Try
        ' Reached only when no exception occurred, because the Catch block exits early.
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The previous water reading can be typed over only while this box is ticked, and unticking
    ''' locks it again.
    ''' </summary>
    Private Sub CheckBox_Edit_PWR_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Edit_Prev_Water.CheckedChanged
        If CheckBox_Edit_Prev_Water.Checked Then
            TextBox_Previous_Water_Reading.Enabled = True
        Else
            TextBox_Previous_Water_Reading.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Finds billing rows for the shown unit and account whose reference number starts with the
    ''' search text. Because the text is followed by %, a search for "TR12" matches "TR12", "TR123"
    ''' and "TR12-9".
    ''' </summary>
    Private Sub Button_Search_Click(sender As Object, e As EventArgs) Handles Button_Search.Click
        Cursor = Cursors.WaitCursor
        Dim dt As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            'Billing List Display
            'Condition 1: Billing list of the KB_ID where Account number equal on textbox_account_number
            LoadDB("select Transaction_Reference_Number,Transaction_Date,Transaction_Type,Particulars,For_Month_Year,Amount,Bill_Status,Payment_Reference,Remarks from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' " &
                   " and Unit_Number='" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Reference_Number like'" & MySqlHelper.EscapeString(TextBoxSearch.Text) & "%'", dt, connection)

            ' On no match the grid keeps its previous rows, and the handler only reports the text
            ' and returns focus to the search box.
            If dt.Rows.Count > 0 Then
                ' Unbinds the old table before binding the new one so the grid rebuilds its
                ' columns from the new result.
                DataGridView_Billing.DataSource = Nothing
                DataGridView_Billing.DataSource = dt
                ' Column 0 is Transaction_Reference_Number because it comes first in the select
                ' list.
                DataGridView_Billing.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            Else
                Cursor = Cursors.Default
                MsgBox(TextBoxSearch.Text & " not found.", vbExclamation, "AlbeLia®")
                TextBoxSearch.Focus()
            End If


        Catch ex As Exception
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

    ''' <summary>
    ''' Resets the search box and reloads the account's full billing list. It is the counterpart to
    ''' Button_Search_Click, which narrows the same list by reference prefix.
    ''' </summary>
    Private Sub Button_Clear_Click(sender As Object, e As EventArgs) Handles Button_Clear.Click
        TextBoxSearch.Clear()
        TextBoxSearch.CharacterCasing = Windows.Forms.CharacterCasing.Normal
        ' Hands the prompt text to the search box through its native window handle with
        ' SendMessage.
        SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")

        ' Search is left disabled after clearing, and this handler never re-enables it.
        Button_Search.Enabled = False

        Dim OMI As New DataTable
        Dim BL As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Reads the OMI setting for this KB_ID. If no row comes back, Rows(0) throws, the
            ' Catch reports it, and the grid is left unchanged.
            LoadDB("select OMI from " & TableName2 & " where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "'", OMI, connection)

            ' Only the exact text "Yes" includes rows of type 'Officer Monthly Incentive'. Any
            ' other value, such as "yes" or a NULL, takes the Else query, which filters those rows
            ' out.
            If OMI.Rows(0)("OMI").ToString = "Yes" Then
                LoadDB("Select Transaction_Reference_Number,Transaction_Date,Transaction_Type,Particulars,For_Month_Year,Amount,Bill_Status,Payment_Reference,Remarks from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Unit_Number='" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", BL, connection)
            Else
                LoadDB("Select Transaction_Reference_Number,Transaction_Date,Transaction_Type,Particulars,For_Month_Year,Amount,Bill_Status,Payment_Reference,Remarks from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Unit_Number='" & MySqlHelper.EscapeString(Label_Unit_Number.Text) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type<>'Officer Monthly Incentive'", BL, connection)
            End If

            DataGridView_Billing.DataSource = Nothing

            DataGridView_Billing.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue

            ' The grid is bound to BL, and the column formats below are applied after binding
            ' because the columns exist only once the data source is set.
            DataGridView_Billing.DataSource = BL
            DataGridView_Billing.ClearSelection()
            ' With "0.00", an amount of 1250.5 displays as 1250.50.
            DataGridView_Billing.Columns("Amount").DefaultCellStyle.Format = "0.00"
            ' "MMMM yyyy" shows For_Month_Year as the full month name followed by the four-digit
            ' year.
            DataGridView_Billing.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
            DataGridView_Billing.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' DisplayedCells sizes each column only from the rows currently on screen, not from
            ' every row in BL.
            DataGridView_Billing.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells


        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            OMI.Dispose()
            BL.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The water bill-month picker is usable only while this box is ticked.
    ''' </summary>
    Private Sub CheckBox_Edit_NBM_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Edit_BM_Water.CheckedChanged
        If CheckBox_Edit_BM_Water.Checked Then
            DateTimePicker_Manual_Water.Enabled = True
        Else
            DateTimePicker_Manual_Water.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change of the parking-fee month picker. It refuses a month already billed as a
    ''' "Parking Fee bill"; otherwise it fills a read-only amount equal to the per-vehicle fee times
    ''' the vehicle count. For example, a fee of 150 with 2 vehicles gives an amount of 300.
    ''' </summary>
    Private Sub DateTimePicker_Manual_PF_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_Manual_Parking_Fee.ValueChanged
        Dim PFB As New DataTable
        Dim PFA As New DataTable
        Dim AS1 As New DataTable
        Dim AC As New DataTable
        Dim BMM As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as PF_billed_month_year from " & TableName & " " &
                   "where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Parking Fee bill'", PFB, connection)

            'Get Parking Fee per vehicle
            LoadDB("select Parking_Fee_Per_Vehicle from " & TableName2 & " " &
                   "where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "'", PFA, connection)

            'Get Previous Billing date
            LoadDB("select DATE_FORMAT(Previous_Month_Year_PF, '%Y-%m') as previous_billing_monthPF from " & TableName1 & " " &
                          "where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", AS1, connection)

            'Get Present billing date
            LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_PF, INTERVAL +1 month), '%Y-%m') as present_billing_monthPF from " & TableName1 & " " &
                          "where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", AC, connection)
            'Get number of vehicles billed with the monthly dues
            LoadDB("select Vehicles from " & TableName5 & " " &
                   "where KB_ID='" & MySqlHelper.EscapeString(CStr(My.Settings.KB_ID)) & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Bill_Monthly_Dues='Yes'", BMM, connection)

            ' Months are compared as "yyyy-MM" strings. Their fixed width and zero padding make
            ' string order the same as calendar order, so < and > work on them.
            If PFB.Rows.Count > 0 Then

                ' For a row that doesn't match, the amount is computed when the picked month is
                ' before the previous billed month, after the present month, or equal to the
                ' present month. A picked month equal to the previous month changes nothing for
                ' that row. A matching row clears the amount and exits, so it wins over any
                ' earlier rows.
                For i = 0 To PFB.Rows.Count - 1
                    'Validation for billed already PF
                    If PFB.Rows(i)("PF_billed_month_year").ToString = DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM") Then

                        Cursor = Cursors.Default
                        MsgBox(DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM") & " Parking Fee bill is already billed.")
                        ' The amount box is unlocked and emptied, and its group is hidden, so a
                        ' billed month leaves no amount ready to submit.
                        Textbox_Amount.Enabled = True
                        Textbox_Amount.Text = String.Empty
                        GroupBox_Amount.Visible = False

                        Exit For
                    ElseIf DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM") < AS1.Rows(0)("previous_billing_monthPF").ToString Then

                        Dim AMOUNT_ITEMS_PF As Decimal

                        AMOUNT_ITEMS_PF = CDec(PFA.Rows(0)("Parking_Fee_Per_Vehicle")) * CDec(BMM.Rows(0)("Vehicles"))

                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = AMOUNT_ITEMS_PF.ToString
                        GroupBox_Amount.Visible = True
                    ElseIf DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM") > AC.Rows(0)("present_billing_monthPF").ToString Then
                        Dim AMOUNT_ITEMS_PF As Decimal

                        AMOUNT_ITEMS_PF = CDec(PFA.Rows(0)("Parking_Fee_Per_Vehicle")) * CDec(BMM.Rows(0)("Vehicles"))

                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = AMOUNT_ITEMS_PF.ToString
                        GroupBox_Amount.Visible = True
                    ElseIf DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM") = AC.Rows(0)("present_billing_monthPF").ToString Then
                        Dim AMOUNT_ITEMS_PF As Decimal

                        AMOUNT_ITEMS_PF = CDec(PFA.Rows(0)("Parking_Fee_Per_Vehicle")) * CDec(BMM.Rows(0)("Vehicles"))

                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = AMOUNT_ITEMS_PF.ToString
                        GroupBox_Amount.Visible = True
                    End If
                Next

            ElseIf DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM") = AS1.Rows(0)("previous_billing_monthPF").ToString Then
                Dim AMOUNT_ITEMS_PF As Decimal

                AMOUNT_ITEMS_PF = CDec(PFA.Rows(0)("Parking_Fee_Per_Vehicle")) * CDec(BMM.Rows(0)("Vehicles"))

                Textbox_Amount.Enabled = False
                Textbox_Amount.Text = AMOUNT_ITEMS_PF.ToString
                GroupBox_Amount.Visible = True
            ElseIf DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM") < AS1.Rows(0)("previous_billing_monthPF").ToString Then
                Dim AMOUNT_ITEMS_PF As Decimal

                AMOUNT_ITEMS_PF = CDec(PFA.Rows(0)("Parking_Fee_Per_Vehicle")) * CDec(BMM.Rows(0)("Vehicles"))

                Textbox_Amount.Enabled = False
                Textbox_Amount.Text = AMOUNT_ITEMS_PF.ToString
                GroupBox_Amount.Visible = True
            ElseIf DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM") = AC.Rows(0)("present_billing_monthPF").ToString Then
                Dim AMOUNT_ITEMS_PF As Decimal

                AMOUNT_ITEMS_PF = CDec(PFA.Rows(0)("Parking_Fee_Per_Vehicle")) * CDec(BMM.Rows(0)("Vehicles"))

                Textbox_Amount.Enabled = False
                Textbox_Amount.Text = AMOUNT_ITEMS_PF.ToString
                GroupBox_Amount.Visible = True
            ElseIf DateTimePicker_Manual_Parking_Fee.Value.ToString("yyyy-MM") > AC.Rows(0)("present_billing_monthPF").ToString Then
                Dim AMOUNT_ITEMS_PF As Decimal

                AMOUNT_ITEMS_PF = CDec(PFA.Rows(0)("Parking_Fee_Per_Vehicle")) * CDec(BMM.Rows(0)("Vehicles"))

                Textbox_Amount.Enabled = False
                Textbox_Amount.Text = AMOUNT_ITEMS_PF.ToString
                GroupBox_Amount.Visible = True
            End If

            ' When the manual bill button is showing, pressing Enter on the form triggers it.
            If Button_Bill_Manual.Visible = True Then

                AcceptButton = Button_Bill_Manual

            End If

        Catch ex As Exception
            ' Missing rows in PFA, AS1, AC or BMM, or a value CDec can't convert, also end up
            ' here. The user sees the exception text, and the amount fields keep their earlier
            ' state.
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            PFB.Dispose()
            PFA.Dispose()
            AS1.Dispose()
            AC.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub

End Class
