' Lists homeowner records for the current KB_ID in a grid and lets the user search them by
' account-number or last-name prefix, with or without past owners. Each load or search opens the
' shared connection only if it is closed, fills a new DataTable through LoadDB, rebinds the grid,
' and closes the connection in Finally. Right-clicking a row copies four of its cells into the
' public *_Ram fields. The Payment, SOA and Billing menu items then copy those fields onto their
' forms before showing them. Two generators produce nine-digit zero-padded random numbers and
' retry until the number is not already stored.
Imports System.ComponentModel
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices

Public Class unittransaction

    ''' <summary>
    ''' Public so other code can read them. In this class only the unit, account, first-name and
    ''' last-name fields are written, by the right-click handler, and the three menu handlers read
    ''' them back.
    ''' </summary>
    Public KB_ID_Ram, Unit_Number_Ram, Account_Number_Ram, First_Name_Ram, Last_Name_Ram, Mobile_Phone_Ram, Unit_Location_Ram, Tenant_Name_Ram, Status_Ram As String

    ''' <summary>
    ''' Win32 SendMessage with a Unicode string lParam. Here it is only sent &amp;H1501
    ''' (EM_SETCUEBANNER) with wParam 0, which sets the grey hint text the search box shows while it
    ''' is empty.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function SendMessage(
                                        ByVal hWnd As IntPtr,
                                        ByVal msg As Integer,
                                        ByVal wParam As Integer,
                                        <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer
    End Function

    Private Sub TextBoxSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxSearch.KeyPress
        ' Setting Handled to True discards the key. A key is kept only if it is backspace, a
        ' separator such as space, a letter, a digit, or one of the three listed character codes.
        ' Punctuation such as the single quote is therefore dropped while typing.
        e.Handled = ((Not e.KeyChar = ControlChars.Back) _
                And (Not Char.IsSeparator(e.KeyChar)) _
                And (Not Char.IsLetter(e.KeyChar)) _
                And (Not Char.IsDigit(e.KeyChar)) _
                And (Not Asc(e.KeyChar) = 241) _
                And (Not Asc(e.KeyChar) = 95) _
                And (Not Asc(e.KeyChar) = 209))
    End Sub

    Private Sub TextBoxSearch_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxSearch.Validating
        ' Runs when focus leaves the box. It removes every single quote, so O'NEIL becomes ONEIL,
        ' and this also covers pasted text that KeyPress never filtered.
        TextBoxSearch.Text = TextBoxSearch.Text.Replace("'", "")
    End Sub

    Private Sub Unit_Transaction_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Busy cursor for the first query. Every exit path below, including the empty and error
        ' ones, resets it to Default.
        Cursor = Cursors.WaitCursor
        Me.Size = New Size(850, 700)
        Me.CenterToScreen()
        TextBoxSearch.CharacterCasing = CharacterCasing.Normal
        ' Last-name search is the default mode, and the paired CheckedChanged handlers then
        ' uncheck the account-number box.
        CheckBoxSearchbyLastName.Checked = True
        Button_Refresh.Visible = False
        ' Search stays disabled until TextChanged sees non-empty text.
        Button_Search.Enabled = False
        Dim dt As New DataTable
        Try
            ' When the box is empty the cue text is set; otherwise the existing text is shown in
            ' upper case.
            If TextBoxSearch.Text = vbNullString Then
                TextBoxSearch.CharacterCasing = CharacterCasing.Normal
                SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
            Else
                TextBoxSearch.CharacterCasing = CharacterCasing.Upper
            End If
            ' The connection is shared beyond this form, so it is opened only when closed, because
            ' Open on an already open connection throws.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Loads only present owners for this KB_ID, ordered by unit. The select list puts
            ' Unit_Number at index 0, which is the column centred below.
            LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Unit_Location from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Status='Present Owner' order by Unit_Number", dt, connection)
            If dt.Rows.Count > 0 Then
                ' Clearing DataSource before rebinding drops the columns generated for the
                ' previous table.
                DataGridView_Unit_Transaction.DataSource = Nothing
                DataGridView_Unit_Transaction.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Unit_Transaction.DataSource = dt
                DataGridView_Unit_Transaction.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' No row starts selected, so nothing looks chosen before the user right-clicks.
                DataGridView_Unit_Transaction.ClearSelection()
            Else
                ' With zero present owners the form has nothing to act on, so it shows the message
                ' and closes itself. Finally still runs after Exit Sub and closes the connection.
                Cursor = Cursors.Default
                MsgBox("No homeowner record found. Click UNIT MANAGEMENT button to add owner information to a unit.", MsgBoxStyle.Information, "AlbeLia®")
                connection.Close()
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            ' Any failure, including a failed Open, is reported with its message, and the form
            ' stays open with whatever the grid held.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            ' Runs on every path, so the connection is always left closed after a load.
            dt.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub Textbox_Initial_Water_Meter_Reading_keypress(sender As Object, e As KeyPressEventArgs)
        ' Accepts only digits, the decimal point and control keys such as backspace; pasted text
        ' is not filtered by this handler.
        e.Handled = Not ((Char.IsDigit(e.KeyChar) Or e.KeyChar = ".") Or Char.IsControl(e.KeyChar))
    End Sub

    Private Sub Textbox_Vehicles_keypress(sender As Object, e As KeyPressEventArgs)
        ' Same filter as the meter-reading handler: digits, '.' and control keys.
        e.Handled = Not ((Char.IsDigit(e.KeyChar) Or e.KeyChar = ".") Or Char.IsControl(e.KeyChar))
    End Sub

    ''' <summary>
    ''' Reloads every row for this KB_ID, past owners included, and resets the search box and its
    ''' cue text. The button is hidden at load, and Button_Delete_Click calls this handler directly.
    ''' </summary>
    Private Sub Button_Refresh_Click(sender As Object, e As EventArgs) Handles Button_Refresh.Click
        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' select * returns the table's full column list. Column 0, and the named columns the
            ' right-click handler reads, therefore depend on the table layout rather than on a
            ' select list.
            LoadDB("select * from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "'", dt, connection)
            DataGridView_Unit_Transaction.DataSource = Nothing
            DataGridView_Unit_Transaction.DataSource = dt
            DataGridView_Unit_Transaction.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
            DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            DataGridView_Unit_Transaction.ClearSelection()
            ' Clear raises TextChanged, which disables the search button again.
            TextBoxSearch.Clear()
            SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            dt.Dispose()
            connection.Close()
        End Try
    End Sub

    Private Sub Button_Generate_Click(sender As Object, e As EventArgs)
        ' Delegates to the account-number generator, so it fills Textbox_Random_Account_Number.
        Button_Random_AN_Click(sender, e)
    End Sub

    Private Sub DataGridViewTable_Homeowner_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView_Unit_Transaction.CellMouseDown
        Cursor = Cursors.WaitCursor
        Try
            ' Only right-clicks on data rows count; RowIndex is -1 on the column header row.
            If e.Button = MouseButtons.Right AndAlso e.RowIndex >= 0 Then
                ' Moving the current cell selects the clicked row, so the CurrentRow lookup below
                ' reads that row. Math.Max turns a row-header click (ColumnIndex -1) into column
                ' 0.
                DataGridView_Unit_Transaction.CurrentCell = DataGridView_Unit_Transaction(Math.Max(e.ColumnIndex, 0), e.RowIndex)
                With DataGridView_Unit_Transaction
                    If e.RowIndex >= 0 Then
                        Dim i As Integer = .CurrentRow.Index
                        ' Cells are read by column name, so any table bound to the grid needs
                        ' these four columns. A DBNull value becomes an empty string through
                        ' ToString.
                        Unit_Number_Ram = .Rows(i).Cells("Unit_Number").Value.ToString
                        Account_Number_Ram = .Rows(i).Cells("Account_Number").Value.ToString
                        First_Name_Ram = .Rows(i).Cells("First_Name").Value.ToString
                        Last_Name_Ram = .Rows(i).Cells("Last_Name").Value.ToString
                    End If
                End With
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            ' A missing column or a null cell value ends up here; any fields already copied keep
            ' their new values.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub PaymentToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PaymentToolStripMenuItem.Click
        ' Copies the values saved by the last right-click onto the Payment form's default
        ' instance, then shows it. If no row has been right-clicked yet the fields are Nothing,
        ' and the text boxes end up empty.
        Payment.Label_Unit_Number.Text = Unit_Number_Ram
        Payment.Textbox_Account_Number.Text = Account_Number_Ram
        Payment.Textbox_First_Name.Text = First_Name_Ram
        Payment.Textbox_Last_Name.Text = Last_Name_Ram
        Payment.Show()
    End Sub

    Private Sub SOAToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SOAToolStripMenuItem.Click
        ' Same hand-off as the Payment item, to the SOA form.
        SOA.Label_Unit_Number.Text = Unit_Number_Ram
        SOA.Textbox_Account_Number.Text = Account_Number_Ram
        SOA.Textbox_First_Name.Text = First_Name_Ram
        SOA.Textbox_Last_Name.Text = Last_Name_Ram
        SOA.Show()
    End Sub

    Private Sub BillingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BillingToolStripMenuItem.Click
        ' Same hand-off as the Payment item, to the Billing form.
        Billing.Label_Unit_Number.Text = Unit_Number_Ram
        Billing.Textbox_Account_Number.Text = Account_Number_Ram
        Billing.Textbox_First_Name.Text = First_Name_Ram
        Billing.Textbox_Last_Name.Text = Last_Name_Ram
        Billing.Show()
    End Sub

    ''' <summary>
    ''' Generates a nine-digit transaction reference number and looks it up in TableName for this
    ''' KB_ID. If the number is already stored, the handler calls itself to try a new one.
    ''' </summary>
    Private Sub Button_Random_Click(sender As Object, e As EventArgs) Handles Button_Random.Click
        Try
            Dim RandomClass As Random = New Random()
            ' Next's upper bound is exclusive, so the value runs from 1 to 999999998. For example,
            ' 4217 has four digits and PadLeft makes it 000004217; PadRight then leaves the nine
            ' characters unchanged.
            Dim RandomNumber As String = RandomClass.Next(1, 999999999).ToString
            If RandomNumber.Length < 9 Then
                RandomNumber = RandomNumber.PadLeft(9, "0").PadRight(9, "0")
            End If
            ' The duplicate query below checks the text box value, not the local string.
            Textbox_Transaction_Reference_Number.Text = RandomNumber
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try

        Dim ds As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Only existence matters: any returned row means the number is already in use.
            LoadDB("select Transaction_Reference_Number from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Reference_Number='" & Textbox_Transaction_Reference_Number.Text & "'", ds, connection)
            If ds.Rows.Count > 0 Then
                ' Each retry makes a new number and runs its own query and Finally. That inner
                ' Finally closes the connection, and this call's Finally closes it again when
                ' control returns.
                Button_Random_Click(sender, e)
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            ds.Dispose()
            connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Empties the search box and reloads the unfiltered list for the current past-owner setting:
    ''' all rows for KB_ID when checked, present owners only otherwise.
    ''' </summary>
    Private Sub Button_Clear_Click(sender As Object, e As EventArgs) Handles Button_Clear.Click
        TextBoxSearch.Clear()
        Button_Search.Enabled = False
        If CheckBox_Include_Past_Owner.Checked = True Then
            Cursor = Cursors.WaitCursor
            Dim myData As New DataTable()
            Try
                ' Casing goes back to Normal so the cue text shows while the box is empty.
                TextBoxSearch.CharacterCasing = CharacterCasing.Normal
                SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If
                ' No Status filter here, so past owners are listed too.
                LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Unit_Location from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' order by Unit_Number", myData, connection)
                DataGridView_Unit_Transaction.DataSource = Nothing
                DataGridView_Unit_Transaction.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Unit_Transaction.DataSource = myData
                DataGridView_Unit_Transaction.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Unit_Transaction.ClearSelection()
            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                myData.Dispose()
                connection.Close()
            End Try
            Cursor = Cursors.Default
            Exit Sub
        ElseIf CheckBox_Include_Past_Owner.Checked = False Then
            Cursor = Cursors.WaitCursor
            Dim myData As New DataTable()
            Try
                TextBoxSearch.CharacterCasing = CharacterCasing.Normal
                SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If
                LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Unit_Location from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Status='Present Owner' order by Unit_Number", myData, connection)
                DataGridView_Unit_Transaction.DataSource = Nothing
                DataGridView_Unit_Transaction.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Unit_Transaction.DataSource = myData
                DataGridView_Unit_Transaction.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Unit_Transaction.ClearSelection()
            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                myData.Dispose()
                connection.Close()
            End Try
            Cursor = Cursors.Default
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The mode handlers keep exactly one of the two search-mode boxes checked, so one query in the
    ''' chosen branch runs. A match rebinds the grid; no match leaves the previous rows and shows a
    ''' message.
    ''' </summary>
    Private Sub Button_Search_Click(sender As Object, e As EventArgs) Handles Button_Search.Click
        Cursor = Cursors.WaitCursor
        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Past owners included, so there is no Status condition.
            If CheckBox_Include_Past_Owner.Checked = True Then
                If CheckBoxSearchbyAccountNumber.Checked = True Then
                    ' This is a prefix match, so "SANT" finds SANTOS. EscapeString handles quotes,
                    ' and the underscore that the key filter lets through is escaped, so it matches
                    ' only itself.
                    LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Unit_Location from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number like'" + MySqlHelper.EscapeString(TextBoxSearch.Text.Replace("_", "\_")) + "%'", dt, connection)
                    ' Zero rows keeps the grid's current contents.
                    If dt.Rows.Count > 0 Then
                        DataGridView_Unit_Transaction.DataSource = Nothing
                        DataGridView_Unit_Transaction.DataSource = dt
                        DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        Cursor = Cursors.Default
                        MsgBox(TextBoxSearch.Text & " not found.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        TextBoxSearch.Focus()
                    End If
                End If

                If CheckBoxSearchbyLastName.Checked = True Then
                    ' Same prefix match, on Last_Name.
                    LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Unit_Location from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Last_Name like'" + MySqlHelper.EscapeString(TextBoxSearch.Text.Replace("_", "\_")) + "%'", dt, connection)
                    If dt.Rows.Count > 0 Then
                        DataGridView_Unit_Transaction.DataSource = Nothing
                        DataGridView_Unit_Transaction.DataSource = dt
                        DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        Cursor = Cursors.Default
                        MsgBox(TextBoxSearch.Text & " not found.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        TextBoxSearch.Focus()
                    End If
                End If
            ElseIf CheckBox_Include_Past_Owner.Checked = False Then
                ' Present owners only: each query here adds Status='Present Owner' to the same
                ' prefix match.
                If CheckBoxSearchbyAccountNumber.Checked = True Then
                    LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Unit_Location from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Status='Present Owner' and Account_Number like'" + MySqlHelper.EscapeString(TextBoxSearch.Text.Replace("_", "\_")) + "%'", dt, connection)
                    If dt.Rows.Count > 0 Then
                        DataGridView_Unit_Transaction.DataSource = Nothing
                        DataGridView_Unit_Transaction.DataSource = dt
                        DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        Cursor = Cursors.Default
                        MsgBox(TextBoxSearch.Text & " not found.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        TextBoxSearch.Focus()
                    End If
                End If

                If CheckBoxSearchbyLastName.Checked = True Then
                    LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Unit_Location from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Status='Present Owner' and Last_Name like'" + MySqlHelper.EscapeString(TextBoxSearch.Text.Replace("_", "\_")) + "%'", dt, connection)
                    If dt.Rows.Count > 0 Then
                        DataGridView_Unit_Transaction.DataSource = Nothing
                        DataGridView_Unit_Transaction.DataSource = dt
                        DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    Else
                        Cursor = Cursors.Default
                        MsgBox(TextBoxSearch.Text & " not found.", MsgBoxStyle.Exclamation, "AlbeLia®")
                        TextBoxSearch.Focus()
                    End If
                End If
            End If

        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            ' dt is shared by both queries of a branch, but the mode boxes let only one of them
            ' run.
            dt.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Account-number counterpart of Button_Random_Click. It builds a nine-digit zero-padded
    ''' number, checks it against Account_Number in TableName5, and calls itself again while a row
    ''' matches.
    ''' </summary>
    Private Sub Button_Random_AN_Click(sender As Object, e As EventArgs) Handles Button_Random_AN.Click
        Try
            Dim RandomClass As Random = New Random()
            Dim RandomNumber As String = RandomClass.Next(1, 999999999).ToString
            If RandomNumber.Length < 9 Then
                RandomNumber = RandomNumber.PadLeft(9, "0").PadRight(9, "0")
            End If
            Textbox_Random_Account_Number.Text = RandomNumber
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try

        Dim ds As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If
            ' Any existing row with this account number for the KB_ID counts as a collision,
            ' whether it belongs to a present or a past owner.
            LoadDB("select Account_Number from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number='" & Textbox_Random_Account_Number.Text & "'", ds, connection)
            If ds.Rows.Count > 0 Then
                Button_Random_AN_Click(sender, e)
            End If
        Catch ex As Exception
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            ds.Dispose()
            connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the grid when the past-owner box changes. Any typed search text stays in the box but
    ''' is not applied.
    ''' </summary>
    Private Sub CheckBox_Include_Past_Owner_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_Include_Past_Owner.CheckedChanged
        If CheckBox_Include_Past_Owner.Checked = True Then
            Cursor = Cursors.WaitCursor
            Dim dt As New DataTable
            Try
                If TextBoxSearch.Text = vbNullString Then
                    TextBoxSearch.CharacterCasing = CharacterCasing.Normal
                    SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
                Else
                    TextBoxSearch.CharacterCasing = CharacterCasing.Upper
                End If
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If
                ' Checked: rows of any Status, but only those with an Account_Number.
                ' Button_Clear_Click's matching query has no such condition.
                LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Unit_Location from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number is not null order by Unit_Number", dt, connection)
                DataGridView_Unit_Transaction.DataSource = Nothing
                DataGridView_Unit_Transaction.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Unit_Transaction.DataSource = dt
                DataGridView_Unit_Transaction.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Unit_Transaction.ClearSelection()
            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt.Dispose()
                connection.Close()
            End Try
            Cursor = Cursors.Default
            Exit Sub
        ElseIf CheckBox_Include_Past_Owner.Checked = False Then
            Cursor = Cursors.WaitCursor
            Dim dt As New DataTable
            Try
                If TextBoxSearch.Text = vbNullString Then
                    TextBoxSearch.CharacterCasing = CharacterCasing.Normal
                    SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
                Else
                    TextBoxSearch.CharacterCasing = CharacterCasing.Upper
                End If
                If connection.State = ConnectionState.Closed Then
                    connection.Open()
                End If
                LoadDB("select Unit_Number,Account_Number,First_Name,Last_Name,Mobile_Phone,Email_Address,Status,Unit_Location from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Status='Present Owner' order by Unit_Number", dt, connection)
                DataGridView_Unit_Transaction.DataSource = Nothing
                DataGridView_Unit_Transaction.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Unit_Transaction.DataSource = dt
                DataGridView_Unit_Transaction.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
                DataGridView_Unit_Transaction.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                DataGridView_Unit_Transaction.ClearSelection()
            Catch ex As Exception
                Cursor = Cursors.Default
                MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
                connection.Close()
                Exit Sub
            Finally
                dt.Dispose()
                connection.Close()
            End Try
            Cursor = Cursors.Default
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Shows the delete login dialog modally, so the reloads below run only after it closes.
    ''' Refresh first binds all rows, then Clear rebinds the list for the current past-owner
    ''' setting, and that list is what stays on screen.
    ''' </summary>
    Private Sub Button_Delete_Click(sender As Object, e As EventArgs)
        LoginFormHomeownerDelete.ShowDialog()
        SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        Button_Refresh_Click(sender, e)
        Button_Clear_Click(sender, e)
    End Sub

    Private Sub CheckBoxSearchbyLastName_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSearchbyLastName.CheckedChanged
        ' Keeps the two search-mode boxes exclusive: checking one unchecks the other, and
        ' unchecking one checks the other. For example, checking account number unchecks last
        ' name; that box's handler then sets account number to True, which it already is, so no
        ' further event fires.
        If CheckBoxSearchbyLastName.Checked = True Then
            CheckBoxSearchbyAccountNumber.Checked = False
        End If
        If CheckBoxSearchbyLastName.Checked = False Then
            CheckBoxSearchbyAccountNumber.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the last-name handler.
    ''' </summary>
    Private Sub CheckBoxSearchbyAccountNumber_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxSearchbyAccountNumber.CheckedChanged
        If CheckBoxSearchbyAccountNumber.Checked = True Then
            CheckBoxSearchbyLastName.Checked = False
        End If
        If CheckBoxSearchbyAccountNumber.Checked = False Then
            CheckBoxSearchbyLastName.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Runs on every edit, including the Clear calls made elsewhere in this class.
    ''' </summary>
    Private Sub TextBoxSearch_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSearch.TextChanged
        ' VB's = treats Nothing and the empty string as equal, so both tests match the same case,
        ' and empty text disables search.
        If TextBoxSearch.Text = String.Empty Or TextBoxSearch.Text = vbNullString Then
            Button_Search.Enabled = False
            Exit Sub
        End If
        ' Switches to upper-case input once something has been typed, and enables search for any
        ' non-empty text.
        TextBoxSearch.CharacterCasing = CharacterCasing.Upper
        Button_Search.Enabled = True
    End Sub


    ''' <summary>
    ''' Appends a line to TextBox_Log from any thread. When called off the UI thread it re-invokes
    ''' itself on the control's thread through dLogger, and Invoke waits until that append has
    ''' finished.
    ''' </summary>
    Private Sub Log(ByVal str As String)
        If TextBox_Log.InvokeRequired Then
            Dim dlg As New dLogger(AddressOf Log)
            TextBox_Log.Invoke(dlg, New Object() {[str]})
        Else
            TextBox_Log.AppendText(str & ControlChars.NewLine)
            ' Placing the caret at the end before ScrollToCaret keeps the newest line in view.
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            TextBox_Log.ScrollToCaret()
        End If
    End Sub

    ''' <summary>
    ''' The signature matches Log, so AddressOf Log can build the delegate passed to Invoke.
    ''' </summary>
    Public Delegate Sub dLogger(ByVal str As String)
End Class
