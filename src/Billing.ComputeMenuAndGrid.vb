' Handles the Billing form's manual-bill steps, its grid context menu and a log box.
' Compute_Meter_Bill turns two meter readings and a rate into an amount, then shows the amount
' group with a "<kind> bill" caption; Button_Cancel_Click reads that caption to decide what to
' reset. A right-click on a grid row caches that row's columns in form-level *_Ram fields, and the
' delete and payment menu handlers read them, so the right-click must come first. Every database
' path opens the shared connection if it is closed and closes it again in Finally, whether it
' succeeds or fails.
Imports System.Threading
Imports MySql.Data.MySqlClient

Partial Public Class Billing
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Undoes the amount step according to GroupBox_Amount's caption, which Compute_Meter_Bill sets
    ''' to "Water bill" or "Electricity bill" and the other bill-type paths set to the remaining
    ''' captions. Meter bills re-enable their readings group, and the other bill types uncheck their
    ''' radio button. Each branch hides the amount group, clears the amount and unlocks the
    ''' bill-type choice. If the caption matches no branch, only the cursor changes.
    ''' </summary>
    Private Sub Button_Cancel_Click(sender As Object, e As EventArgs) Handles Button_Cancel.Click
        Me.Cursor = Cursors.WaitCursor

        If GroupBox_Amount.Text = "Water bill" Then

            ' Compute_Meter_Bill disabled this readings group after computing, so re-enabling it
            ' lets the readings be corrected and computed again.
            GroupBox_Water_Bill.Enabled = True
            GroupBox_Amount.Visible = False
            Textbox_Amount.Text = String.Empty
            GroupBox_Bill_Type.Enabled = True

        ElseIf GroupBox_Amount.Text = "Electricity bill" Then

            GroupBox_Electricity_Bill.Enabled = True
            GroupBox_Amount.Visible = False
            Textbox_Amount.Text = String.Empty
            GroupBox_Bill_Type.Enabled = True

        ElseIf GroupBox_Amount.Text = "Monthly Dues bill" Then

            ' Monthly Dues and Parking Fee also hide their own extra group (GroupBox_MD /
            ' GroupBox_PF) as well as unchecking the radio button.
            RadioButton_Monthly_Dues.Checked = False
            GroupBox_MD.Visible = False
            GroupBox_Amount.Visible = False
            Textbox_Amount.Text = String.Empty
            GroupBox_Bill_Type.Enabled = True

        ElseIf GroupBox_Amount.Text = "Parking Fee bill" Then

            RadioButton_Parking_Fee.Checked = False
            GroupBox_PF.Visible = False
            GroupBox_Amount.Visible = False
            Textbox_Amount.Text = String.Empty
            GroupBox_Bill_Type.Enabled = True

        ElseIf GroupBox_Amount.Text = "Membership Fee bill" Then

            RadioButton_Membership_Fee.Checked = False
            GroupBox_Amount.Visible = False
            Textbox_Amount.Text = String.Empty
            GroupBox_Bill_Type.Enabled = True

        ElseIf GroupBox_Amount.Text = "New Tenant Fee bill" Then

            RadioButton_New_Tenant_Fee.Checked = False
            GroupBox_Amount.Visible = False
            Textbox_Amount.Text = String.Empty
            GroupBox_Bill_Type.Enabled = True

        ElseIf GroupBox_Amount.Text = "Water Connection Fee bill" Then

            RadioButton_Water_Connection_Fee.Checked = False
            GroupBox_Amount.Visible = False
            Textbox_Amount.Text = String.Empty
            GroupBox_Bill_Type.Enabled = True

        ElseIf GroupBox_Amount.Text = "Electricity Connection Fee bill" Then

            RadioButton_Electricity_Connection_Fee.Checked = False
            GroupBox_Amount.Visible = False
            Textbox_Amount.Text = String.Empty
            GroupBox_Bill_Type.Enabled = True

        ElseIf GroupBox_Amount.Text = "Others bill" Then

            ' Others is the only type that also clears the particulars text, since that text is
            ' entered by hand for this bill type.
            RadioButton_Others.Checked = False
            GroupBox_Amount.Visible = False
            Textbox_Amount.Text = String.Empty
            TextBox_Particulars.Text = String.Empty
            GroupBox_Bill_Type.Enabled = True

        End If

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Both compute buttons share Compute_Meter_Bill. The kind string must match the settings
    ''' column prefix (Water_Minimum) and the caption Button_Cancel_Click tests for ("Water bill").
    ''' </summary>
    Private Sub Button_Compute_Manual_Water_Click(sender As Object, e As EventArgs) Handles Button_Compute_Water.Click
        Compute_Meter_Bill("Water", TextBox_Present_Water_Reading, TextBox_Previous_Water_Reading, TextBox_Consumption_Water, TextBox_Rate_Water, GroupBox_Water_Bill)
    End Sub
    Private Sub Button_Compute_Manual_Electricity_Click(sender As Object, e As EventArgs) Handles Button_Compute_Electricity.Click
        Compute_Meter_Bill("Electricity", TextBox_Present_Electricity_Reading, TextBox_Previous_Electricity_Reading, TextBox_Consumption_Electricity, TextBox_Rate_Electricity, GroupBox_Electricity_Bill)
    End Sub
    ''' <summary>
    ''' The water or electricity bill from two readings: kind names the settings column
    ''' (kind_Minimum) and the amount group's caption (kind bill).
    ''' </summary>
    Private Sub Compute_Meter_Bill(kind As String, present As TextBox, previous As TextBox, consumption_box As TextBox, rate As TextBox, readings As GroupBox)
        ' Follows the settings lookup, then subtracts the readings, applies the rate and floors
        ' the result at the configured minimum. It then locks the inputs and shows the amount
        ' group with the Bill button as the next action.
        Me.Cursor = Cursors.WaitCursor

        Dim dt As New DataTable
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Reads the settings row for this KB_ID. If there is no row, Rows(0) throws, and the
            ' Catch block reports the error and nothing is computed.
            LoadDB("Select * from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt2, connection)

            ' The column value is converted to Integer. A non-numeric or null value throws, and
            ' the exception goes to Catch.
            Dim Minimum As Integer = dt2.Rows(0)(kind & "_Minimum") 'Integer

            Dim Consumption As Decimal

            ' CInt throws on empty or non-numeric text, which ends up in Catch. Fractional
            ' readings are rounded to whole numbers before the comparison and the subtraction.
            If CInt(present.Text) >= CInt(previous.Text) Then

                Consumption = CInt(present.Text) - CInt(previous.Text)

                consumption_box.Text = Consumption.ToString()

                ' Example: present 150 and previous 120 give 30. At a rate of 4 that is 120, and
                ' with Minimum 100 the amount is 120. At a rate of 2.5 it is 75, which is below
                ' 100, so the else branch bills 100 and shows Label_Minimum.
                If Consumption * CDec(rate.Text) >= Minimum Then

                    Dim Amount As Decimal = Consumption * CDec(rate.Text)

                    ' Swapping Cancel for the Bill button makes billing the next step. Cancel can
                    ' only return once the amount group is dismissed.
                    Button_Bill_Manual.Visible = True
                    Button_Cancel.Visible = False

                    Textbox_Amount.Text = Amount.ToString()

                    readings.Enabled = False

                Else
                    Button_Bill_Manual.Visible = True
                    Label_Minimum.Visible = True
                    Button_Cancel.Visible = False

                    Textbox_Amount.Text = Minimum.ToString

                    readings.Enabled = False

                End If

                ' The bill type stays locked while an amount is pending, so the caption set below
                ' keeps matching the chosen type.
                GroupBox_Bill_Type.Enabled = False
                ' The Bill button sits in this group; Button_Cancel_Click goes by its caption.
                GroupBox_Amount.Visible = True
                GroupBox_Amount.Enabled = True
                ' This caption is the key Button_Cancel_Click matches on, so its text must stay
                ' "<kind> bill".
                GroupBox_Amount.Text = kind & " bill"

            Else
                ' When the present reading is lower than the previous one, nothing is computed and
                ' no groups change. Focus returns to the present reading so it can be re-entered.
                Me.Cursor = Cursors.Default
                MsgBox("Enter Present " & kind & " Meter Reading higher than Or equal To " & previous.Text.ToString(), vbInformation, "AlbeLia®")
                present.Focus()

            End If

            ' The Enter key triggers whichever of Cancel or Bill is visible. After a successful
            ' computation Cancel is hidden, so Enter bills.
            If Button_Cancel.Visible = True Then

                Me.AcceptButton = Button_Cancel

            ElseIf Button_Cancel.Visible = False Then

                Me.AcceptButton = Button_Bill_Manual

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Exit Sub still runs Finally, so the connection is closed again there. The extra
            ' close does nothing on a closed connection.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub

        Finally
            dt.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Clicking the form background clears the grid selection, so no row looks chosen after the
    ''' user clicks away from the grid.
    ''' </summary>
    Private Sub Billing_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick

        DataGridView_Billing.ClearSelection()

    End Sub
    ''' <summary>
    ''' Deletion starts from the reference number and type cached by the grid's right-click handler.
    ''' The row is looked up again in the database, and the delete group is shown only if the row is
    ''' neither a protected transaction type nor a bill whose status is Paid or Used.
    ''' </summary>
    Private Sub EditToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Menu_Strip_Delete.Click
        Me.Cursor = Cursors.WaitCursor

        Label_TRN_To_Be_Deleted.Text = Transaction_Reference_Number_Ram

        ' The reference is empty when no row has been right-clicked yet. In that case the user is
        ' told how to select a row, and the form itself is closed.
        If Label_TRN_To_Be_Deleted.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("To select a particular transaction for deletion, place the cursor and right-click or left-click inside the bounding lines of its corresponding row.", vbInformation, "AlbeLia®")
            Me.Close()
            Exit Sub
        End If

        Label_Delete_Bill.Text = Transaction_Type_Ram

        Dim dt As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Both user-derived values are passed through MySqlHelper.EscapeString, so quotes
            ' inside them do not end the string literals.
            LoadDB("Select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Reference_Number='" & MySqlHelper.EscapeString(Label_TRN_To_Be_Deleted.Text) & "' and Transaction_Type='" & MySqlHelper.EscapeString(Label_Delete_Bill.Text) & "'", dt, connection)

            ' If no row matches, nothing is shown and the method just restores the cursor.
            If dt.Rows.Count > 0 Then

                ' Type checks run before status checks. For example, a Payment row marked Paid
                ' gets the payment message, not the paid-bill message.
                If dt.Rows(0)("Transaction_Type").ToString() = "Payment" Then

                    ' Each refusal follows the same pattern. It hides the bill groups, stops
                    ' Timer1 and briefly shows the delete group, then after the message it reloads
                    ' the form through Billing_Load and shows the bill groups again.
                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Payment transaction can not be deleted. You may utilize the DISCOUNT feature in PAYMENT if necessary to reimburse the amount, just enter the same value in the DISCOUNT.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                ElseIf dt.Rows(0)("Transaction_Type").ToString() = "Discount" Then

                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Discount can not be deleted. You may utilize OTHER bill in BILLING if necessary to bill back the discount amount.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                ElseIf dt.Rows(0)("Transaction_Type").ToString() = "Advance Payment" Then

                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Advance Payment transaction can not be deleted. You may utilize the DISCOUNT feature in PAYMENT if necessary to reimburse the amount, just enter the same value in the DISCOUNT.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                ElseIf dt.Rows(0)("Transaction_Type").ToString() = "Officer Monthly Incentive" Then

                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Officer Monthly Incentive can not be deleted. You may utilize OTHER bill in BILLING if necessary to bill back the incentive amount.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                ElseIf dt.Rows(0)("Transaction_Type").ToString() = "Membership Fee bill" Then

                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Membership Fee bill transaction can not be deleted. You may utilize the DISCOUNT feature in PAYMENT if necessary to reimburse the amount, just enter the same value in the DISCOUNT.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                ElseIf dt.Rows(0)("Transaction_Type").ToString() = "New Tenant Fee bill" Then

                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("New Tenant Fee bill transaction can not be deleted. You may utilize the DISCOUNT feature in PAYMENT if necessary to reimburse the amount, just enter the same value in the DISCOUNT.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                ElseIf dt.Rows(0)("Transaction_Type").ToString() = "Monthly Dues bill" Then

                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Monthly Dues bill transaction can not be deleted. You may utilize the DISCOUNT feature in PAYMENT if necessary to reimburse the amount, just enter the same value in the DISCOUNT.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                ElseIf dt.Rows(0)("Transaction_Type").ToString() = "Parking Fee bill" Then

                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Parking Fee bill transaction can not be deleted. You may utilize the DISCOUNT feature in PAYMENT if necessary to reimburse the amount, just enter the same value in the DISCOUNT.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                ElseIf dt.Rows(0)("Bill_Status").ToString() = "Paid" Then

                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Paid bill can not de deleted.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                ElseIf dt.Rows(0)("Bill_Status").ToString() = "Used" Then

                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True

                    Me.Cursor = Cursors.Default
                    MsgBox("Used bill can not de deleted.", vbInformation, "AlbeLia®")
                    Billing_Load(sender, e)
                    Groupbox_bill_show()

                Else

                    ' This row may be deleted. The grid is disabled so the selected row cannot
                    ' change while the delete group is showing.
                    Groupbox_bill_hide()
                    GroupBox_Unit.Visible = False
                    Timer1.Enabled = False
                    GroupBox_Delete_Billing.Visible = True
                    DataGridView_Billing.Enabled = False

                End If

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub

        Finally
            dt.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Copies the account fields cached from the last right-clicked row into the Payment form
    ''' before showing it. If no row was cached, the fields carry whatever the *_Ram variables last
    ''' held.
    ''' </summary>
    Private Sub PaymentToolStripMenuItem_Click(sender As Object, e As EventArgs)

        Payment.Textbox_Account_Number.Text = Account_Number_Ram
        Payment.Textbox_First_Name.Text = First_Name_Ram
        Payment.Textbox_Last_Name.Text = Last_Name_Ram

        Payment.Show()

    End Sub

    ''' <summary>
    ''' The search button is enabled only when there is text to search for. Typed text is forced to
    ''' upper case from the first character.
    ''' </summary>
    Private Sub TextBoxSearch_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSearch.TextChanged

        If TextBoxSearch.Text = String.Empty Or TextBoxSearch.Text = Nothing Then

            Button_Search.Enabled = False

        Else
            TextBoxSearch.CharacterCasing = CharacterCasing.Upper
            Button_Search.Enabled = True

        End If

    End Sub

    ''' <summary>
    ''' Only a right-click on a data cell is handled; header clicks have index -1 and are skipped.
    ''' It caches every listed column of that row into the *_Ram fields that the delete and payment
    ''' handlers read. Left clicks do not change the cache.
    ''' </summary>
    Private Sub DataGridView_Billing_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView_Billing.CellMouseDown
        Me.Cursor = Cursors.WaitCursor

        Try
            If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

                ' Setting CurrentCell first makes CurrentRow the clicked row, so the row index
                ' read below is the one under the mouse.
                DataGridView_Billing.CurrentCell = DataGridView_Billing(e.ColumnIndex, e.RowIndex)

                Dim index As Integer
                With DataGridView_Billing

                    If e.RowIndex >= 0 Then

                        index = .CurrentRow.Index

                        ' A missing column name throws, and so does a cell whose Value is Nothing.
                        ' Both cases are reported by the Catch block. DBNull values turn into
                        ' empty strings.
                        Transaction_Reference_Number_Ram = .Rows(index).Cells("Transaction_Reference_Number").Value.ToString()
                        Transaction_Date_Ram = .Rows(index).Cells("Transaction_Date").Value.ToString()
                        Transaction_Type_Ram = .Rows(index).Cells("Transaction_Type").Value.ToString()
                        Particulars_Ram = .Rows(index).Cells("Particulars").Value.ToString()
                        For_Month_Year_Ram = .Rows(index).Cells("For_Month_Year").Value.ToString()
                        Amount_Ram = .Rows(index).Cells("Amount").Value.ToString()
                        Bill_Status_Ram = .Rows(index).Cells("Bill_Status").Value.ToString()
                        Payment_Reference_Ram = .Rows(index).Cells("Payment_Reference").Value.ToString()
                        Remarks_Ram = .Rows(index).Cells("Remarks").Value.ToString()


                    End If

                End With

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")

        End Try

        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Checks the month picked for a manual Monthly Dues bill against the months already billed and
    ''' against the account's billing window. It then fills in the dues amount, which is either a
    ''' fixed amount or the rate times the unit area.
    ''' </summary>
    Private Sub DateTimePicker_Manual_MD_ValueChanged(sender As Object, e As EventArgs) Handles DateTimePicker_Manual_Monthly_Dues.ValueChanged
        Me.Cursor = Cursors.WaitCursor

        Dim dt As New DataTable
        Dim dt1 As New DataTable
        Dim dt2 As New DataTable
        Dim dt3 As New DataTable
        Dim dt4 As New DataTable
        Dim dt6 As New DataTable

        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' DATE_FORMAT '%Y-%m' yields the same text as .NET's "yyyy-MM". Because the text is
            ' zero-padded year first, string comparison matches date order, for example "2023-09"
            ' < "2023-10".
            LoadDB("Select DATE_FORMAT(For_Month_Year, '%Y-%m') as MD_billed_month_year from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "' and Transaction_Type='Monthly Dues bill'", dt, connection)
            LoadDB("select Monthly_Dues from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt1, connection)
            LoadDB("select DATE_FORMAT(Previous_Month_Year_MD, '%Y-%m') as previous_billing_monthMD from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt2, connection)
            ' This is the previous dues month plus one, i.e. the next month due. For example, a
            ' previous month of 2024-03 gives 2024-04.
            LoadDB("select DATE_FORMAT(DATE_ADD(Previous_Month_Year_MD, INTERVAL +1 MONTH), '%Y-%m') as present_billing_monthMD from " & TableName1 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt3, connection)
            LoadDB("select Unit_Area from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & MySqlHelper.EscapeString(Textbox_Account_Number.Text) & "'", dt4, connection)
            LoadDB("select Monthly_Dues_Fixed_Amount from " & TableName2 & " where KB_ID='" & My.Settings.KB_ID & "'", dt6, connection)

            Dim Monthly_Dues_Amount As Decimal

            ' Yes means a flat amount. No multiplies the rate by the unit area, for example 25.00
            ' × 40 = 1,000.00. Any other value leaves the amount at 0.
            If dt6.Rows(0)("Monthly_Dues_Fixed_Amount").ToString() = "Yes" Then

                Monthly_Dues_Amount = dt1.Rows(0)("Monthly_Dues")

            ElseIf dt6.Rows(0)("Monthly_Dues_Fixed_Amount").ToString() = "No" Then

                Monthly_Dues_Amount = CDec(dt1.Rows(0)("Monthly_Dues")) * CDec(dt4.Rows(0)("Unit_Area"))

            End If


            Dim MD As Integer

            If dt.Rows.Count > 0 Then

                ' The loop stops at the first billed month equal to the picked month. Otherwise
                ' each row repeats the same range tests against the picked month, so a later match
                ' still hides the amount shown by an earlier pass.
                For MD = 0 To dt.Rows.Count - 1

                    If dt.Rows(MD)("MD_billed_month_year").ToString() = DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM") Then

                        MsgBox(DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM") & " Monthly Dues bill is already billed.")
                        Textbox_Amount.Enabled = True
                        Textbox_Amount.Text = String.Empty
                        GroupBox_Amount.Visible = False
                        Exit For

                    ElseIf DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM") < dt2.Rows(0)("previous_billing_monthMD").ToString() Then

                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = Monthly_Dues_Amount.ToString("n2")
                        GroupBox_Amount.Visible = True

                    ElseIf DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM") > dt3.Rows(0)("present_billing_monthMD").ToString() Then

                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = Monthly_Dues_Amount.ToString("n2")
                        GroupBox_Amount.Visible = True

                    ElseIf DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM") = dt3.Rows(0)("present_billing_monthMD").ToString() Then

                        Textbox_Amount.Enabled = False
                        Textbox_Amount.Text = Monthly_Dues_Amount.ToString("n2")
                        GroupBox_Amount.Visible = True

                    End If

                Next

            Else

                ' When no dues bill exists yet, every month falls into one of these two branches.
                ' That is because present is always exactly one month after previous.
                If DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM") = dt2.Rows(0)("previous_billing_monthMD").ToString() OrElse DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM") < dt2.Rows(0)("previous_billing_monthMD").ToString() Then

                    Textbox_Amount.Enabled = False
                    Textbox_Amount.Text = Monthly_Dues_Amount.ToString("n2")
                    GroupBox_Amount.Visible = True

                ElseIf DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM") > dt3.Rows(0)("present_billing_monthMD").ToString() OrElse DateTimePicker_Manual_Monthly_Dues.Value.ToString("yyyy-MM") = dt3.Rows(0)("present_billing_monthMD").ToString() Then

                    Textbox_Amount.Enabled = False
                    Textbox_Amount.Text = Monthly_Dues_Amount.ToString("n2")
                    GroupBox_Amount.Visible = True

                End If

            End If


            ' Enter bills only when the Bill button is already showing. Otherwise AcceptButton
            ' stays as it was.
            If Button_Bill_Manual.Visible = True Then

                Me.AcceptButton = Button_Bill_Manual

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
            Exit Sub

        Finally
            dt.Dispose()
            dt1.Dispose()
            dt2.Dispose()
            dt3.Dispose()
            dt4.Dispose()
            dt6.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Appends a line to the log box from any thread. When called off the UI thread, it calls
    ''' itself again through dLogger on the text box's thread, and Invoke blocks the caller until
    ''' the append finishes.
    ''' </summary>
    Private Sub Log(ByVal str As String)
        If TextBox_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            TextBox_Log.Invoke(d, New Object() {str})
        Else
            TextBox_Log.AppendText(str & vbNewLine)
            ' Putting the caret near the end before ScrollToCaret keeps the newest line in view.
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0) ' start highlight last line
            TextBox_Log.ScrollToCaret()
        End If

    End Sub
    ''' <summary>
    ''' Its signature matches Log so that AddressOf Log can build the delegate passed to Invoke.
    ''' </summary>
    Delegate Sub dLogger(ByVal str As String)

End Class
