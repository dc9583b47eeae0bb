' Handles the menu actions that add, edit, view and delete tenant and owner records for the unit
' chosen on the Unit_management form. Each handler first reads the current selection from the
' form's *_Ram fields and stops with a prompt when it is empty. It then opens the shared
' connection if it is closed and fills DataTables through LoadDB, using SQL built by string
' concatenation. Every handler's Finally disposes its tables and closes the connection. Selected
' text values pass through Sql_Text before they are placed inside a quoted literal. The delete
' handlers only show a login dialog after the record passes their status checks.
Option Strict On
Imports MySql.Data.MySqlClient
Imports EASendMail
Partial Public Class Unit_management
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Escapes a value with MySqlHelper.EscapeString so it can sit between the single quotes of the
    ''' concatenated queries below. Nothing yields String.Empty rather than an exception.
    ''' </summary>
    Private Function Sql_Text(ByVal Value As String) As String
        If Value Is Nothing Then Return String.Empty
        Return MySqlHelper.EscapeString(Value)
    End Function

    ''' <summary>
    ''' Prepares the tenant group box for a new tenant of the selected unit. It first requires that
    ''' the unit's first owner row has an account number, then that the account in
    ''' Account_Number_Ram is not a Past Owner.
    ''' </summary>
    Private Sub add_New_Tenant_Click(sender As Object, e As EventArgs) Handles add_new_tenant.Click
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Unit Management (AlbeLia®) - Add New Tenant"
        Button_Update_Owner.Visible = False
        Label_Unit.Visible = True
        Label_Unit_Number.Visible = True
        Label_Back.Visible = True
        Label_Unit_Number.Text = Unit_Number_Ram
        Button_Add_Owner.Visible = False
        ' A new account number is generated before the reset, and it is copied into TextBox_TAN
        ' after Button_Clear_Click, so nothing that handler resets can undo the copy.
        Button_Random_AN_Click(sender, e)
        Button_Clear_Click(sender, e)
        Textbox_Account_Number.Clear()
        TextBox_TAN.Text = Textbox_Random_Account_Number.Text
        ' This unit check runs after a number was already generated and copied, so the early exit
        ' clears those boxes again.
        If Len(Label_Unit_Number.Text) = 0 Then
            Button_Add_Owner.Visible = False
            Textbox_Account_Number.Clear()
            TextBox_TAN.Clear()
            Label_Back.Visible = False
            Me.Cursor = Cursors.Default
            MsgBox("To select a unit, place the cursor and right-click or left-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®")
            Exit Sub
        End If
        Dim Dt_Owner As New DataTable
        Dim Dt_Owner_Tenant As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Rows(0) below assumes the unit returns at least one row. With none, the indexing
            ' throws and the Catch reports it as a connection problem.
            LoadDB("Select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & Sql_Text(Unit_Number_Ram) & "'", Dt_Owner, connection)
            ' Only the first returned row is examined. A null Account_Number there counts as a
            ' unit without an owner record.
            If IsDBNull(Dt_Owner.Rows(0).Item("Account_Number")) Then
                Me.Cursor = Cursors.Default
                MsgBox("This unit has no owner record yet. New tenant can only be added if the unit has already an owner record.", MsgBoxStyle.Information, "AlbeLia®")
                GroupBox_Owner.Text = String.Empty
                Textbox_Account_Number.Text = String.Empty
                Hide_all_buttons()
                GroupBox_Owner.Visible = False
            Else
                ' The second query narrows the match to the account in Account_Number_Ram, so the
                ' status test applies to that owner record rather than to the unit's first row.
                LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & Sql_Text(Unit_Number_Ram) & "' and Account_Number='" & Sql_Text(Account_Number_Ram) & "'", Dt_Owner_Tenant, connection)
                If Dt_Owner_Tenant.Rows(0).Item("Status").ToString = "Past Owner" Then
                    MsgBox("Account number " & Account_Number_Ram & " is the of Past Owner of Unit Number " & Label_Unit_Number.Text & ", You can only add tenant to Present Owner accounts.", MsgBoxStyle.Information, "AlbeLia®")
                Else
                    GroupBox_Owner.Enabled = True
                    GroupBox_Owner.Text = ""
                    GroupBox_Owner.Visible = False
                    GroupBox_Tenant.Visible = True
                    Label_Unit_Number.Text = Dt_Owner_Tenant.Rows(0).Item("Unit_Number").ToString
                    ' The generate, reset and copy sequence is repeated in the same order as at
                    ' the top, now that the owner has been accepted.
                    Button_Random_AN_Click(sender, e)
                    Button_Clear_Click(sender, e)
                    Textbox_Account_Number.Clear()
                    TextBox_TAN.Text = Textbox_Random_Account_Number.Text
                    Button_Add_Tenant.Visible = True
                    TextBox_TFN.Clear()
                    TextBox_TLN.Clear()
                    TextBox_TEA.Clear()
                    TextBox_TMN.Clear()
                    Label_Present_Tenant.Text = "Enter New Tenant Information Below:"
                End If
            End If
            ' This line runs in every branch that raises no exception, including the two refusals
            ' above, so Enter then targets Button_Add_Tenant.
            Me.AcceptButton = Button_Add_Tenant
        Catch ex As Exception
            ' Exit Sub skips the cursor reset at the end, so the cursor is restored here. The
            ' Finally block still runs and closes the connection again.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            Dt_Owner_Tenant.Dispose()
            Dt_Owner.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the tenant matching the selected unit and the names in First_Name_Ram and
    ''' Last_Name_Ram into the tenant boxes, and makes Button_Update_Tenant the Enter target.
    ''' </summary>
    Private Sub Edit_Tenant_Click(sender As Object, e As EventArgs) Handles edit_tenant.Click
        Me.Cursor = Cursors.WaitCursor
        Label_Back.Visible = True
        Button_Update_Tenant.Visible = True
        GroupBox_Owner.Enabled = True
        Label_Unit.Visible = True
        Label_Unit_Number.Visible = True
        Label_Unit_Number.Text = Unit_Number_Ram
        If Len(Label_Unit_Number.Text) = 0 Then
            Label_Back.Visible = False
            Button_Update_Tenant.Visible = False
            Label_Unit.Visible = False
            Label_Unit_Number.Visible = False
            Me.Cursor = Cursors.Default
            MsgBox("To select a unit, place the cursor and right-click or left-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®")
            Exit Sub
        End If
        Dim Dt_Tenant As New DataTable
        ' The tenant is matched by first and last name within KB_ID and the selected unit, with no
        ' account filter. When several rows match, the first one returned is the one edited.
        LoadDB("Select First_Name,Last_Name,Email_Address,Mobile_Phone,Tenant_Account_Number from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & Sql_Text(Unit_Number_Ram) & "' and First_Name='" & Sql_Text(First_Name_Ram) & "' and Last_Name = '" & Sql_Text(Last_Name_Ram) & "'", Dt_Tenant, connection)
        ' The Try covers only the reads from Dt_Tenant. An empty result throws at Rows(0) and is
        ' reported through the Catch.
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            GroupBox_Tenant.Visible = True
            Label_Present_Tenant.Text = "Edit Tenant Information Below:"
            TextBox_TFN.Text = Dt_Tenant.Rows(0).Item("First_Name").ToString
            TextBox_TLN.Text = Dt_Tenant.Rows(0).Item("Last_Name").ToString
            TextBox_TEA.Text = Dt_Tenant.Rows(0).Item("Email_Address").ToString
            TextBox_TMN.Text = Dt_Tenant.Rows(0).Item("Mobile_Phone").ToString
            TextBox_TAN.Text = Dt_Tenant.Rows(0).Item("Tenant_Account_Number").ToString
            ' The names are also copied, as loaded, into the _Temp boxes, so the pre-edit values
            ' stay available after the user changes TextBox_TFN and TextBox_TLN.
            TextBox_TFN_Temp.Text = Dt_Tenant.Rows(0).Item("First_Name").ToString
            TextBox_TLN_Temp.Text = Dt_Tenant.Rows(0).Item("Last_Name").ToString
            Me.AcceptButton = Button_Update_Tenant
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            Dt_Tenant.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub


    'VIEW TENANTS

    Private Sub View_All_Tenant_Click(sender As Object, e As EventArgs) Handles view_all_tenants.Click

        ' Shows every tenant row of the selected unit in DataGridView_Tenant and hides the owner
        ' and all-units group boxes. The add and update buttons are hidden first.
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Unit Management (AlbeLia®) - View All Tenants"
        Label_Back.Visible = True
        Label_Unit.Visible = True
        Label_Unit_Number.Visible = True
        Label_Unit_Number.Text = Unit_Number_Ram
        If Len(Label_Unit_Number.Text) = 0 Then
            Button_Add_Owner.Visible = False
            TextBox_TAN.Clear()
            Label_Back.Visible = False
            Me.Cursor = Cursors.Default
            MsgBox("To select a unit, place the cursor and right-click or left-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®")
            Exit Sub
        End If

        Button_Add_Owner.Visible = False
        Button_Update_Owner.Visible = False
        Button_Add_Tenant.Visible = False
        Button_Update_Tenant.Visible = False
        Button_Search_Tenant.Enabled = False

        Dim DT_Search_Tenant As New DataTable
        Dim DT_AC As New DataTable

        Try
            'Added ng Auto Capital
            If TextBox_Search_Tenant.Text = Nothing Then
                ' An empty search box gets normal casing and the prompt text through SendMessage.
                ' Once it holds text, typing is forced to upper case.
                TextBox_Search_Tenant.CharacterCasing = CharacterCasing.Normal
                SendMessage(Me.TextBox_Search_Tenant.Handle, &H1501, &H0, "Type here to search record")
            Else
                TextBox_Search_Tenant.CharacterCasing = CharacterCasing.Upper
            End If
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' The filter uses the label text, which was just set from Unit_Number_Ram and checked
            ' to be non-empty.
            LoadDB("select Tenant_Account_Number,First_Name,Last_Name,Status,Mobile_Phone,Email_Address,Tenant_Date_Started from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & Sql_Text(Label_Unit_Number.Text) & "'", DT_Search_Tenant, connection)

            ' A unit with no tenant rows returns an empty table, and that case also ends in this
            ' message.
            If DT_Search_Tenant.Rows.Count = 0 OrElse IsDBNull(DT_Search_Tenant.Rows(0).Item("Tenant_Account_Number")) Then
                Me.Cursor = Cursors.Default
                MsgBox("This unit has no tenant record yet.", MsgBoxStyle.Information, "AlbeLia®")
                Label_Back.Visible = False
            Else
                Label_Present_Tenant.Text = "Tenant Information Below:"
                Label_help.Visible = True
                Label_Unit.Visible = True
                Label_Unit_Number.Visible = True
                GroupBox_All.Visible = False
                GroupBox_All_Owner.Visible = False
                GroupBox_All_Tenant.Visible = True
                Button_Export_To_Excel_Tenant.Visible = True
                GroupBox_Owner.Visible = False
                GroupBox_Owner.Text = ""
                Button_Clear_Click(sender, e)
                Textbox_Account_Number.Clear()
                TextBox_TAN.Clear()
                ' The previous table is unbound before the new result is bound. Column 0 is
                ' Tenant_Account_Number, per the select list, so that is the column centred below.
                DataGridView_Tenant.DataSource = Nothing
                DataGridView_Tenant.DataSource = DT_Search_Tenant
                DataGridView_Tenant.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DataGridView_Tenant.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Tenant.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Tenant.ClearSelection()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            DT_Search_Tenant.Dispose()
            DT_AC.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    'DELETE TENANT 

    Private Sub Delete_Tenant_Click(sender As Object, e As EventArgs) Handles delete_tenant.Click

        ' CHECK KUNG YUNG ACCOUNT NA DE DELETE AY HINDI PRESENT TENANT!!!!
        Me.Cursor = Cursors.WaitCursor
        ' Refuses deletion of a present tenant or of a tenant already billed the New Tenant Fee.
        ' Otherwise it opens the login dialog for deletion.
        GroupBox_Tenant.Visible = False
        Button_Update_Tenant.Visible = False
        Label_Unit.Visible = True
        Label_Unit_Number.Visible = True
        Label_Unit_Number.Text = Unit_Number_Ram
        ' The check uses the account picked in the tenant grid, not the unit, so a missing grid
        ' selection stops here even when a unit is chosen.
        TextBox_TAN.Text = DGV_Tenant_Account_Number_Ram
        If Len(TextBox_TAN.Text) = 0 Then
            Label_Unit.Visible = False
            Label_Unit_Number.Visible = False
            Label_Back.Visible = False
            TextBox_TAN.Clear()
            Me.Cursor = Cursors.Default
            MsgBox("To select an account, place the cursor and right-click or left-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®")
            Exit Sub
        End If
        Dim Dt_TANDT As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' The tenant is looked up by KB_ID and account number alone. Rows(0) below assumes the
            ' account still has a row, and an empty result goes to the Catch.
            LoadDB("select * from " & TableName6 & " where KB_ID='" & My.Settings.KB_ID & "' and Tenant_Account_Number='" & Sql_Text(TextBox_TAN.Text) & "'", Dt_TANDT, connection)

            ' The two guards run in order. A Present Tenant is refused first, then any account
            ' whose New_Tenant_Fee reads Billed. For example, a past tenant marked Billed is still
            ' refused by the second test.
            If Dt_TANDT.Rows(0).Item("Status").ToString = "Present Tenant" Then
                Me.Cursor = Cursors.Default
                MsgBox("Tenant Account number " & TextBox_TAN.Text & " is the Present Tenant of Unit Number " & Label_Unit_Number.Text & ", Present tenant accounts can not be deleted. You can only delete this particular tenant account after adding new tenant.", MsgBoxStyle.Information, "AlbeLia®")
                GroupBox_Tenant.Visible = True
                Button_Clear_Click(sender, e)
                Textbox_Account_Number.Clear()
                TextBox_TAN.Clear()
            ElseIf Dt_TANDT.Rows(0).Item("New_Tenant_Fee").ToString = "Billed" Then
                Me.Cursor = Cursors.Default
                MsgBox("Tenant Account Number " & TextBox_TAN.Text & " of Unit Number " & Label_Unit_Number.Text & " has been billed already with New Tenant Fee. Tenant accounts that are already billed with New Tenant Fee can't be deleted.", MsgBoxStyle.Information, "AlbeLia®")
                GroupBox_Tenant.Visible = True
                Button_Clear_Click(sender, e)
                Textbox_Account_Number.Clear()
                TextBox_TAN.Clear()
            Else
                ' Only an account that passed both guards reaches the modal LoginFormTenantDelete
                ' dialog. This handler runs no DELETE itself.
                LoginFormTenantDelete.ShowDialog()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            Dt_TANDT.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Shows every owner row of the selected unit in DataGridView_Owner and hides the tenant and
    ''' all-units group boxes. It mirrors the tenant view.
    ''' </summary>
    Private Sub View_all_owners_Click(sender As Object, e As EventArgs) Handles view_all_owners.Click
        Me.Cursor = Cursors.WaitCursor
        Me.Text = "Unit Management (AlbeLia®) - View All Owners"
        Label_Back.Visible = True
        Label_Unit.Visible = True
        Label_Unit_Number.Visible = True
        Label_Unit_Number.Text = Unit_Number_Ram
        If Len(Label_Unit_Number.Text) = 0 Then
            Button_Add_Owner.Visible = False
            Textbox_Account_Number.Clear()
            Label_Back.Visible = False
            Me.Cursor = Cursors.Default
            MsgBox("To select a unit, place the cursor and right-click or left-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®")
            Exit Sub
        End If

        Button_Add_Owner.Visible = False
        Button_Update_Owner.Visible = False
        Button_Add_Tenant.Visible = False
        Button_Update_Tenant.Visible = False
        Button_Search_Owner.Enabled = False

        Dim DT_Search_Owner As New DataTable
        Dim DT_AC As New DataTable

        Try
            'Added ng Auto Capital
            If TextBox_Search_Owner.Text = Nothing Then
                TextBox_Search_Owner.CharacterCasing = CharacterCasing.Normal
                SendMessage(Me.TextBox_Search_Owner.Handle, &H1501, &H0, "Type here to search record")
            Else
                TextBox_Search_Owner.CharacterCasing = CharacterCasing.Upper
            End If
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Eleven columns are selected. Account_Number comes first, so it is the grid column
            ' centred below.
            LoadDB("Select Account_Number,First_Name,Last_Name,Status,Mobile_Phone,Unit_Area,Email_Address,Owner_Date_Started,Bill_Monthly_Dues,Officer,Active from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & Sql_Text(Label_Unit_Number.Text) & "'", DT_Search_Owner, connection)

            ' Unlike the tenant view, there is no row-count test here. A unit with no rows makes
            ' Rows(0) throw into the Catch, while a first row with a null Account_Number gets the
            ' no-owner message.
            If IsDBNull(DT_Search_Owner.Rows(0).Item("Account_Number")) Then
                Me.Cursor = Cursors.Default
                MsgBox("This unit has no owner record yet.", MsgBoxStyle.Information, "AlbeLia®")
            Else
                Label_Present_Owner.Text = "Owner Information Below:"
                Label_help.Visible = True
                Label_Unit.Visible = True
                Label_Unit_Number.Visible = True
                GroupBox_All_Owner.Visible = True
                GroupBox_All.Visible = False
                GroupBox_All_Tenant.Visible = False
                GroupBox_Tenant.Visible = False
                GroupBox_Owner.Text = ""
                Button_Clear_Click(sender, e)
                Textbox_Account_Number.Clear()
                TextBox_TAN.Clear()
                DataGridView_Owner.DataSource = Nothing
                DataGridView_Owner.DataSource = DT_Search_Owner
                DataGridView_Owner.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DataGridView_Owner.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Owner.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Owner.ClearSelection()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            DT_Search_Owner.Dispose()
            DT_AC.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Delete_owner_account_Click(sender As Object, e As EventArgs) Handles delete_owner_account.Click


        ' Refuses deletion of a Present Owner or of an account with recorded transactions.
        ' Otherwise it opens the login dialog for deletion.
        Me.Cursor = Cursors.WaitCursor
        Label_Unit.Visible = True
        Label_Unit_Number.Visible = True
        Label_Unit_Number.Text = Unit_Number_Ram
        Textbox_Account_Number.Text = DGV_Owner_Account_Number_Ram
        If Len(Textbox_Account_Number.Text) = 0 Then
            Button_Add_Owner.Visible = False
            Textbox_Account_Number.Clear()
            Label_Back.Visible = False
            Me.Cursor = Cursors.Default
            MsgBox("To select an account, place the cursor and right-click or left-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®")
            Exit Sub
        End If
        Dim Dt_Owner As New DataTable
        Dim Dt_PO As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' The match uses the unit plus the account picked in the owner grid, so a past owner
            ' of the same unit is found by its own account number.
            LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Unit_Number='" & Sql_Text(Unit_Number_Ram) & "' and Account_Number='" & Sql_Text(DGV_Owner_Account_Number_Ram) & "'", Dt_PO, connection)
            ' A Present Owner is refused outright. Any other status, including an empty one, goes
            ' on to the transaction check.
            If Dt_PO.Rows(0).Item("Status").ToString = "Present Owner" Then
                Me.Cursor = Cursors.Default
                MsgBox("Account number " & Textbox_Account_Number.Text & " is the of Present Owner of Unit Number " & Label_Unit_Number.Text & ", Present Owner accounts can not be deleted. You can only delete this particular account after adding new unit owner.", MsgBoxStyle.Information, "AlbeLia®")
                GroupBox_Owner.Visible = True
                Button_Clear_Click(sender, e)
                Textbox_Account_Number.Clear()
                TextBox_TAN.Clear()
            Else
                ' This query reads the rows of the TableName table for this account whose
                ' Transaction_Type is not null. Any such row blocks deletion, whatever its unit.
                LoadDB("select * from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Sql_Text(DGV_Owner_Account_Number_Ram) & "' and Transaction_Type is not null", Dt_Owner, connection)
                If Dt_Owner.Rows.Count > 0 Then
                    Me.Cursor = Cursors.Default
                    ' The count is shown as is. With 3 matching rows, the message reads "has 3
                    ' transaction record already".
                    MsgBox("Account number " & Textbox_Account_Number.Text & " is the of Past Owner of Unit Number " & Label_Unit_Number.Text & ". This particular account has " & Dt_Owner.Rows.Count.ToString() & " transaction record already. Accounts with recorded transaction can't be deleted.", MsgBoxStyle.Information, "AlbeLia®")
                    GroupBox_Owner.Visible = True
                    Button_Clear_Click(sender, e)
                    Textbox_Account_Number.Clear()
                    TextBox_TAN.Clear()
                Else
                    ' Only accounts that are not the Present Owner and have zero such transaction
                    ' rows reach the modal LoginFormHomeownerDelete dialog.
                    LoginFormHomeownerDelete.ShowDialog()
                End If
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " " & "Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            Dt_PO.Dispose()
            Dt_Owner.Dispose()
            connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
