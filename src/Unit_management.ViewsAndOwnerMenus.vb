Imports MySql.Data.MySqlClient

Partial Public Class Unit_management
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebinds the grid to every unit of the current KB_ID and adds a column with each owner's
    ''' start date, formatted by MySQL.
    ''' </summary>
    Private Sub Button_Refresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Refresh.Click
        Dim DT02 As DataTable = New DataTable()

        Dim DT02b As DataTable = New DataTable()

        Try
            ' The shared connection is opened only when closed and always closed again in Finally,
            ' so each handler starts and ends with it closed.
            If connection.State = ConnectionState.Closed Then connection.Open()

            LoadDB("Select Unit_Number,Account_Number,First_Name,Last_Name,Status from " & TableName5 & " where KB_ID='" & Sql_Escape(My.Settings.KB_ID) & "'", DT02, connection)

            DataGridView_All.DataSource = Nothing

            ' This code will automatically adjust the size of the datagridview and the datagridview will fill the panel.
            DataGridView_All.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells

            DataGridView_All.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Change the color of every other row's background color for readability
            DataGridView_All.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue

            DataGridView_All.DataSource = DT02 ' Display the records on the datagridview

            ' The column is unbound, so its cells are filled by hand below and are looked up by
            ' the Name "ownerdatestarted", not by HeaderText.
            If DataGridView_All.Columns.Contains("ownerdatestarted") Then DataGridView_All.Columns.Remove("ownerdatestarted")
            Dim Owner_Date_Started As New DataGridViewTextBoxColumn()
            Owner_Date_Started.HeaderText = "Owner_Date_Started"
            Owner_Date_Started.Name = "ownerdatestarted"
            DataGridView_All.Columns.Add(Owner_Date_Started)

            ' DATE_FORMAT gives the time first, then weekday, month name and year, with no day of
            ' month.
            LoadDB("Select DATE_FORMAT(Owner_Date_Started, '%H:%i:%s - %W %M %Y') As owner_date,Account_Number,Status from " & TableName5 & " where KB_ID='" & Sql_Escape(My.Settings.KB_ID) & "'", DT02b, connection)

            ' If this KB_ID has no units, the loop below runs zero times and the date column stays
            ' empty.

            ' Dates are placed by row position, not by Account_Number, so both queries must keep
            ' the same WHERE clause and return rows in the same order; a filter or sort added to
            ' one must go into the other too.
            For i As Integer = 0 To DT02b.Rows.Count - 1 'Finding where to start the loop.
                DataGridView_All.Rows(i).Cells("ownerdatestarted").Value = DT02b.Rows(i).Item("owner_date")
            Next

            ' Binding selects the first row by default; clearing it leaves no unit looking
            ' selected.
            DataGridView_All.ClearSelection()

            TextBox_Search_All.Clear()

            SendMessage(TextBox_Search_All.Handle, &H1501, 0, "Type here To search record")

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®") ' Display error message.
            connection.Close()
        Finally ' Using finally block will allow us to execute all the remaining code after an Error message is encountered.
            DT02.Dispose()
            DT02b.Dispose()
            connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Generates a nine-digit account number and redraws until no owner record of this KB_ID has
    ''' it.
    ''' </summary>
    Private Sub Button_Random_AN_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Random_AN.Click
        Try
            Dim GenerateRandNum = New Random()
            Dim Limit As Integer = (999999999)
            ' Next excludes its upper bound, so the value runs from 1 to 999999998, never exceeds
            ' nine digits and is never zero.
            Dim Temp_Text As String = GenerateRandNum.Next(1, Limit).ToString()

            ' Check to make sure it is 9 characters long
            If Temp_Text.Length < 9 Then

                ' Pad left
                Temp_Text = Temp_Text.PadLeft(9, "0"c)

                ' Optional: Pad right
                Temp_Text = Temp_Text.PadRight(9, "0"c)
            End If

            ' Always nine characters here: a draw of 4521 has been left-padded to 000004521.
            Textbox_Random_Account_Number.Text = Temp_Text

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®") ' Display error message.
        End Try

        Dim DT04 As DataTable = New DataTable()

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' The clash check covers only records of the current KB_ID in TableName5, so an
            ' account number is unique per KB_ID, not across the whole table.
            LoadDB("Select Account_Number from " & TableName5 & " where KB_ID='" & Sql_Escape(My.Settings.KB_ID) & "' and Account_Number='" & Sql_Escape(Textbox_Random_Account_Number.Text) & "'", DT04, connection)

            If DT04.Rows.Count > 0 Then
                ' On a clash the handler calls itself for a new number; each nested call opens and
                ' closes the connection on its own, and the textbox ends up holding the number
                ' from the deepest call, the one that found no match.
                Button_Random_AN_Click(sender, e)
            Else

                Exit Sub

            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®") ' Display error message.
            connection.Close()
        Finally ' Using finally block will allow us to execute all the remaining code after an Error message is encountered.
            DT04.Dispose()
            connection.Close()
        End Try
    End Sub

    Private Sub EditToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        GroupBox_Owner.Enabled = True
    End Sub

    Private Sub Button_Generate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Generate.Click
        ' Order matters: Button_Random_AN_Click fills Textbox_Random_Account_Number, which is
        ' copied only after it returns.
        Call Button_Random_AN_Click(sender, e)
        Textbox_Account_Number.Text = Textbox_Random_Account_Number.Text
    End Sub

    ''' <summary>
    ''' Puts the form back in list mode: the all-units box is shown, the owner and tenant add and
    ''' update buttons are hidden, and only the owner export stays visible.
    ''' </summary>
    Private Sub Formload_default_view()
        GroupBox_Owner.Visible = True
        GroupBox_Tenant.Visible = True
        Textbox_Account_Number.Text = String.Empty

        Me.Text = "AlbeLia® - Unit Management"
        Label_Present_Owner.Text = "Present Owner Information"
        Label_Present_Tenant.Text = "Present Tenant Information"
        Label_Back.Visible = False
        Label_Unit_Number.Text = String.Empty

        GroupBox_All.Visible = True
        GroupBox_All_Owner.Visible = False
        GroupBox_All_Tenant.Visible = False
        GroupBox_Owner.Text = String.Empty

        Button_Add_Owner.Visible = False
        Button_Add_Tenant.Visible = False
        Button_Update_Owner.Visible = False
        Button_Update_Tenant.Visible = False

        Button_Export_To_Excel_Tenant.Visible = False
        Button_Export_To_Excel_Owner.Visible = True
    End Sub

    Private Sub Show_all_buttons()
        Button_Add_Owner.Visible = True
        Button_Add_Tenant.Visible = True
        Button_Update_Owner.Visible = True
        Button_Update_Tenant.Visible = True
    End Sub

    Private Sub Hide_all_buttons()
        Button_Add_Owner.Visible = False
        Button_Add_Tenant.Visible = False
        Button_Update_Owner.Visible = False
        Button_Update_Tenant.Visible = False
    End Sub

    Private Sub Show_tenant()
        Me.Cursor = Cursors.WaitCursor   'Change the pointer to waiting pointer

        Dim DT01b As DataTable = New DataTable()

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Only the first row's Status is tested for DBNull: a null there hides the tenant box
            ' without looking at later rows, and a unit with no rows makes Rows(0) throw into the
            ' Catch.
            LoadDB("Select * from " & TableName6 & " where KB_ID='" & Sql_Escape(My.Settings.KB_ID) & "' and Unit_Number='" & Sql_Escape(Unit_Number_Ram) & "'", DT01b, connection)

            ' 'This part is used to display the matching records on the text boxes.
            If Not IsDBNull(DT01b.Rows(0).Item("Status")) Then

                ' The first row whose Status is exactly "Present Tenant" fills the boxes and ends
                ' the loop; if no row matches, the box stays hidden.
                For i As Integer = 0 To DT01b.Rows.Count - 1

                    If DT01b.Rows(i).Item("Status").ToString = "Present Tenant" Then

                        Label_Present_Tenant.Text = "Present Tenant Information"
                        TextBox_TFN.Text = DT01b.Rows(i).Item("First_Name").ToString
                        TextBox_TLN.Text = DT01b.Rows(i).Item("Last_Name").ToString
                        TextBox_TEA.Text = DT01b.Rows(i).Item("Email_Address").ToString
                        TextBox_TMN.Text = DT01b.Rows(i).Item("Mobile_Phone").ToString
                        TextBox_TAN.Text = DT01b.Rows(i).Item("Tenant_Account_Number").ToString
                        GroupBox_Tenant.Visible = True

                        Exit For

                    Else

                        GroupBox_Tenant.Visible = False

                    End If

                Next

            Else

                GroupBox_Tenant.Visible = False

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®") ' Display error message.
            connection.Close()
        Finally ' Using finally block will allow us to execute all the remaining code after an Error message is encountered.
            DT01b.Dispose()
            DT01b.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Shows or hides billing fields from the KB_ID's settings in TableName2; it changes Visible
    ''' only, never Enabled.
    ''' </summary>
    Private Sub Hide_show_label_textbox_bill()
        Me.Cursor = Cursors.WaitCursor   'Change the pointer to waiting pointer

        Dim DT01c As DataTable = New DataTable()

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Only the first settings row of the KB_ID is read; with none, Rows(0) throws and
            ' every field keeps its previous visibility.
            LoadDB("Select * from " & TableName2 & " where KB_ID='" & Sql_Escape(My.Settings.KB_ID) & "'", DT01c, connection)

            'We are basically checking wich item was chosen by the user on the previus form and will show or hide certain fields.
            Dim OMI As String = DT01c.Rows(0).Item("OMI").ToString
            Dim MD As String
            Dim PB As String

            ' The monthly dues field is hidden only when OMI, Monthly_Dues_Bill and Parking_Bill
            ' are all "No"; no branch here makes it visible again.
            If OMI = "No" Then

                MD = DT01c.Rows(0).Item("Monthly_Dues_Bill").ToString

                If MD = "No" Then

                    PB = DT01c.Rows(0).Item("Parking_Bill").ToString

                    If PB = "No" Then

                        Label_Bill_MD.Visible = False
                        ComboBox_Bill_MD.Visible = False

                    End If

                End If

            End If

            ' For this and the Select blocks below, a value other than "Yes" or "No" matches no
            ' Case and leaves the controls as they were.
            Select Case DT01c.Rows(0).Item("OMI").ToString

                Case "Yes"

                    Label_Officer.Visible = True
                    ComboBox_Officer.Visible = True

                Case "No"

                    Label_Officer.Visible = False
                    ComboBox_Officer.Visible = False

            End Select

            Dim WB As String = DT01c.Rows(0).Item("Water_Bill").ToString

            Select Case WB

                Case "Yes"

                    Label_WMSN.Visible = True
                    Textbox_Water_Meter_Serial_Number.Visible = True
                    Label_IWMR.Visible = True
                    TextBox_Initial_Water_Meter_Reading.Visible = True

                Case "No"

                    Label_WMSN.Visible = False
                    Textbox_Water_Meter_Serial_Number.Visible = False
                    Label_IWMR.Visible = False
                    TextBox_Initial_Water_Meter_Reading.Visible = False

            End Select

            Dim EB As String = DT01c.Rows(0).Item("Electricity_Bill").ToString

            Select Case EB

                Case "Yes"

                    Label_EMSN.Visible = True
                    TextBox_Electricity_Meter_Serial_Number.Visible = True
                    Label_IEMR.Visible = True
                    TextBox_Initial_Electricity_Meter_Reading.Visible = True

                Case "No"

                    Label_EMSN.Visible = False
                    TextBox_Electricity_Meter_Serial_Number.Visible = False
                    Label_IEMR.Visible = False
                    TextBox_Initial_Electricity_Meter_Reading.Visible = False

            End Select

            Select Case DT01c.Rows(0).Item("Parking_Bill").ToString

                Case "Yes"

                    Label_Vehicles.Visible = True
                    TextBox_Vehicles.Visible = True

                Case "No"

                    Label_Vehicles.Visible = False
                    TextBox_Vehicles.Visible = False

            End Select

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®") ' Display error message.
            connection.Close()
        Finally ' Using finally block will allow us to execute all the remaining code after an Error message is encountered.
            DT01c.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Generates a nine-digit transaction reference number and redraws until TableName has no match
    ''' for this KB_ID.
    ''' </summary>
    Private Sub Button_Random_OMI_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Random_OMI.Click
        Try
            Dim GenerateRandNum = New Random()
            Dim Limit As Integer = (999999999)
            Dim Temp_Text As String = GenerateRandNum.Next(1, Limit).ToString()

            ' Check to make sure it is 9 characters long
            If Temp_Text.Length < 9 Then

                ' Pad left
                Temp_Text = Temp_Text.PadLeft(9, "0"c)

                ' Optional: Pad right
                Temp_Text = Temp_Text.PadRight(9, "0"c)
            End If

            ' Same nine-digit rule as the account number, so a draw of 70312 is stored as
            ' 000070312.
            Textbox_Transaction_Reference_Number_OMI.Text = Temp_Text ' Attache Temp_text to the textbox.

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®") ' Display error message.
        End Try

        Dim DT04 As DataTable = New DataTable()

        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Same check as for account numbers, but against TableName and keyed on
            ' Transaction_Reference_Number within the current KB_ID.
            LoadDB("Select Transaction_Reference_Number from " & TableName & " where KB_ID='" & Sql_Escape(My.Settings.KB_ID) & "' and Transaction_Reference_Number='" & Sql_Escape(Textbox_Transaction_Reference_Number_OMI.Text) & "'", DT04, connection)

            If DT04.Rows.Count > 0 Then
                Button_Random_OMI_Click(sender, e)
            Else

                Exit Sub

            End If

        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®") ' Display error message.
            connection.Close()
        Finally ' Using finally block will allow us to execute all the remaining code after an Error message is encountered.
            DT04.Dispose()
            connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the owner box for a new owner of the selected unit, with a fresh account number and
    ''' bill fields preset from the settings.
    ''' </summary>
    Private Sub add_new_owner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles add_new_owner.Click
        Me.Cursor = Cursors.WaitCursor   'Change the pointer to waiting pointer

        Me.Text = "Unit Management (AlbeLia®) - Add New Owner"

        Label_Present_Owner.Text = "Enter New Owner Information Below:"

        Button_Update_Owner.Visible = False

        Label_Back.Visible = True

        GroupBox_Owner.Enabled = True

        Label_Unit.Visible = True

        Label_Unit_Number.Visible = True

        Label_Unit_Number.Text = Unit_Number_Ram ' This will connect with the datagrid view at the Unit_management form. Also, Change label text to Unit_Number_Ram.

        ' The number is generated before the unit check below, so this database lookup runs even
        ' when no unit is selected.
        Call Button_Random_AN_Click(sender, e) ' Generate a random Account_Number.

        Call Button_Clear_Click(sender, e) ' Clear all fields for adding a new owner.

        TextBox_TAN.Clear() ' At the Edit owner - Tenant's information groupbox.

        ' Copied only after Button_Clear_Click so that clearing the form cannot blank the new
        ' number.
        Textbox_Account_Number.Text = Textbox_Random_Account_Number.Text

        Button_Add_Tenant.Visible = False

        Button_Add_Owner.Visible = True

        ' Label_Unit_Number was just set from Unit_Number_Ram, so an empty label means no unit is
        ' selected; the handler then stops before the settings are read.
        If Len(Label_Unit_Number.Text) = 0 Then ' If no owner is selected, display a message. Else, load the unit's information (Owner's info expect Account number) if existing.

            Button_Add_Owner.Visible = False

            Textbox_Account_Number.Clear()

            Label_Back.Visible = False

            Me.Cursor = Cursors.Default   'Change the pointer to Default pointer

            MsgBox("To select a unit, place the cursor and right-click or left-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®") ' Display error message.

            Exit Sub

        Else

            GroupBox_Owner.Visible = True

            GroupBox_Tenant.Visible = False

            Call Hide_show_label_textbox_bill()

        End If

        Dim DT01b As DataTable = New DataTable()

        Try
            ' Hide_show_label_textbox_bill closed the shared connection in its Finally, so it is
            ' reopened here.
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Fields for bills set to "No" are disabled and prefilled with 0, the others are
            ' emptied for entry; this handler never re-enables them, while Edit_owner_Click
            ' enables all of them again.
            LoadDB("Select * from " & TableName2 & " where KB_ID='" & Sql_Escape(My.Settings.KB_ID) & "'", DT01b, connection)

            ' Check if Water_Bill = No and disable the water text boxes. Check if Electricity_Bill = No and disable the electricity text boxes.
            If DT01b.Rows(0).Item("Water_Bill").ToString = "No" Then

                Textbox_Water_Meter_Serial_Number.Enabled = False ' Disable the Water Meter Serial Number Textbox.
                TextBox_Initial_Water_Meter_Reading.Enabled = False ' Disable the Initial Water Reading Textbox.
                ' Insert a zero in those records that are not used.
                Textbox_Water_Meter_Serial_Number.Text = CStr(0)
                TextBox_Initial_Water_Meter_Reading.Text = CStr(0)

            Else
                Textbox_Water_Meter_Serial_Number.Text = String.Empty
                TextBox_Initial_Water_Meter_Reading.Text = String.Empty
            End If

            If DT01b.Rows(0).Item("Electricity_Bill").ToString = "No" Then

                TextBox_Electricity_Meter_Serial_Number.Enabled = False ' Disable the Electricity Meter Serial Number Textbox.
                TextBox_Initial_Electricity_Meter_Reading.Enabled = False ' Disable the Initial Electricity Reading Textbox.
                ' Insert a zero in those records that are not used.
                TextBox_Electricity_Meter_Serial_Number.Text = CStr(0)
                TextBox_Initial_Electricity_Meter_Reading.Text = CStr(0)
            Else
                TextBox_Electricity_Meter_Serial_Number.Text = String.Empty
                TextBox_Initial_Electricity_Meter_Reading.Text = String.Empty
            End If

            If DT01b.Rows(0).Item("Parking_Bill").ToString = "No" Then

                TextBox_Vehicles.Enabled = False ' Disable the Vehicles or Parking field.
                ' Insert a zero in the record that is not used.
                TextBox_Vehicles.Text = CStr(0)

            Else
                TextBox_Vehicles.Text = String.Empty
            End If

            ' Pressing Enter in the form now triggers Button_Add_Owner.
            Me.AcceptButton = Button_Add_Owner

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®") ' Display error message.
            connection.Close()
        Finally ' Using finally block will allow us to execute all the remaining code after an Error message is encountered.
            DT01b.Dispose()
            connection.Close()
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Loads the selected owner into the form for editing; an owner counts as present when the
    ''' unit's first row has a non-null Account_Number.
    ''' </summary>
    Private Sub Edit_owner_Click(ByVal sender As Object, ByVal e As EventArgs) Handles edit_owner.Click
        Me.Cursor = Cursors.WaitCursor   'Change the pointer to waiting pointer

        Label_Back.Visible = True

        Label_Unit.Visible = True

        Label_Unit_Number.Visible = True

        Label_Unit_Number.Text = Unit_Number_Ram ' This will connect with the datagrid view at the Unit_management form. Also, Change label text to Unit_Number_Ram.

        Button_Add_Owner.Visible = False

        Button_Add_Tenant.Visible = False

        If Len(Label_Unit_Number.Text) = 0 Then ' If no owner is selected, display a message. Else, load the unit's information (Owner's info expect Account number) if existing.

            Button_Add_Owner.Visible = False

            Textbox_Account_Number.Clear()

            Label_Back.Visible = False

            Me.Cursor = Cursors.Default   'Change the pointer to Default pointer

            MsgBox("To select a unit, place the cursor and right-click or left-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®") ' Display error message.

            Exit Sub

        Else

            Dim DT01b As DataTable = New DataTable()
            Dim DT02 As DataTable = New DataTable()

            Try
                If connection.State = ConnectionState.Closed Then connection.Open()

                ' DT01b holds every owner row of the unit and decides whether an owner exists;
                ' DT02 narrows that to Account_Number_Ram and supplies the values shown.
                Call LoadDB("select * from " & TableName5 & " where KB_ID='" & Sql_Escape(My.Settings.KB_ID) & "' and Unit_Number='" & Sql_Escape(Unit_Number_Ram) & "'", DT01b, connection)

                Call LoadDB("select * from " & TableName5 & " where KB_ID='" & Sql_Escape(My.Settings.KB_ID) & "' and Unit_Number='" & Sql_Escape(Unit_Number_Ram) & "' and Account_Number='" & Sql_Escape(Account_Number_Ram) & "'", DT02, connection) ' Sub call line: load RS with the selection found in SQL command text.

                ' 'This part is used to display the matching records on the text boxes.
                If IsDBNull(DT01b.Rows(0).Item("Account_Number")) Then

                    Me.Cursor = Cursors.Default   'Change the pointer to Default pointer

                    MsgBox("This unit has no owner record yet.", MsgBoxStyle.Information, "AlbeLia®") ' Display error message.

                    Call Button_Clear_Click(sender, e) ' Clear all fields for adding a new owner.

                    Textbox_Account_Number.Clear() ' At the Edit owner - Tenant's information groupbox.

                    TextBox_TAN.Clear() ' At the Edit owner - Tenant's information groupbox.

                    GroupBox_Owner.Text = String.Empty

                    Textbox_Account_Number.Text = String.Empty

                    Call Hide_all_buttons()

                    GroupBox_Owner.Visible = False

                Else

                    GroupBox_Owner.Enabled = True ' Groupbox_Owner is disabled by default and you have to enable it in order to the textboxes.

                    Me.Text = "Unit Management (AlbeLia®) - Edit Owner"

                    Label_Present_Owner.Text = "Edit Owner Information Below:"

                    ' Enable all updatable fields.
                    Textbox_First_Name.Enabled = True
                    Textbox_Last_Name.Enabled = True
                    Textbox_Email.Enabled = True
                    Textbox_Mobile.Enabled = True
                    TextBox_Area.Enabled = True
                    TextBox_Unit_Location.Enabled = True
                    Textbox_Water_Meter_Serial_Number.Enabled = True ' Enable ''textboxes'' if the user checked the Bill_WB = Yes. Will be disabled if Bill_WB = No
                    TextBox_Initial_Water_Meter_Reading.Enabled = True
                    TextBox_Electricity_Meter_Serial_Number.Enabled = True ' Enable ''textboxes'' if the user checked the Utility_Bill_EB = Yes. Will be disabled if Utility_Bill_EB = No
                    TextBox_Initial_Electricity_Meter_Reading.Enabled = True
                    TextBox_Vehicles.Enabled = True
                    ComboBox_Bill_MD.Enabled = True
                    ComboBox_Officer.Enabled = True ' We disabled the officer if not checked in the group of the settings.
                    ComboBox_Active.Enabled = True

                    GroupBox_Owner.Visible = True

                    GroupBox_Tenant.Visible = False

                    ' The fields above are enabled without regard to the settings; for bills set
                    ' to "No" this call hides them instead of disabling them.
                    Call Hide_show_label_textbox_bill()

                    ' If Account_Number_Ram matches no row of this unit, DT02 is empty, Rows(0)
                    ' throws and the Catch shows its message after the fields above were already
                    ' enabled.
                    Label_Unit_Number.Text = DT02.Rows(0).Item("Unit_Number").ToString
                    Textbox_Account_Number.Text = DT02.Rows(0).Item("Account_Number").ToString
                    Textbox_First_Name.Text = DT02.Rows(0).Item("First_Name").ToString
                    Textbox_Last_Name.Text = DT02.Rows(0).Item("Last_Name").ToString
                    Textbox_Email.Text = DT02.Rows(0).Item("Email_Address").ToString
                    Textbox_Mobile.Text = DT02.Rows(0).Item("Mobile_Phone").ToString
                    TextBox_Area.Text = DT02.Rows(0).Item("Unit_Area").ToString
                    TextBox_Unit_Location.Text = DT02.Rows(0).Item("Unit_Location").ToString
                    Textbox_Water_Meter_Serial_Number.Text = DT02.Rows(0).Item("Water_Meter_Serial_Number").ToString
                    TextBox_Initial_Water_Meter_Reading.Text = DT02.Rows(0).Item("Initial_Water_Meter_Reading").ToString
                    TextBox_Electricity_Meter_Serial_Number.Text = DT02.Rows(0).Item("Electricity_Meter_Serial_Number").ToString
                    TextBox_Initial_Electricity_Meter_Reading.Text = DT02.Rows(0).Item("Initial_Electricity_Meter_Reading").ToString
                    TextBox_Vehicles.Text = DT02.Rows(0).Item("Vehicles").ToString
                    ComboBox_Bill_MD.Text = DT02.Rows(0).Item("Bill_Monthly_Dues").ToString
                    ComboBox_Officer.Text = DT02.Rows(0).Item("Officer").ToString
                    ComboBox_Active.Text = DT02.Rows(0).Item("Active").ToString

                    Button_Update_Owner.Show()

                End If

                Me.AcceptButton = Button_Update_Owner

            Catch ex As Exception
                Me.Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®") ' Display error message.
                connection.Close()
            Finally ' Using finally block will allow us to execute all the remaining code after an Error message is encountered.
                DT01b.Dispose()
                DT02.Dispose()
                connection.Close()
            End Try

        End If

        Me.Cursor = Cursors.Default

    End Sub

    ' Escape a value before it is placed inside a quoted SQL string.
    Private Shared Function Sql_Escape(ByVal value As String) As String
        ' Nothing is escaped as an empty string, so callers need no null check; only values placed
        ' inside quotes go through here, while table names are joined into the query as they are.
        Return MySqlHelper.EscapeString(If(value, String.Empty))
    End Function

End Class
