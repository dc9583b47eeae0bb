' Sets up the billing generation form and exports its log. On load it uses the shared connection,
' filtered by the saved KB_ID. If no transaction exists, the form closes. If every owner row lacks
' an account number, matching the configured unit count, all generation controls are disabled.
' Otherwise it shows present owners in the grid and disables buttons for bill types switched off
' in the settings table. The export handler writes TextBox_Log to a text file and opens it in
' Notepad.
Imports MySql.Data.MySqlClient
Imports EASendMail
Imports System.IO
Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    Private Sub Generate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' VB initialises this to 0. It counts owner rows whose Account_Number is null.
        Dim counting_of_irrelevant_information_where_account_number_and_ot_is_null As Integer
        Main.Label_Connecting.Visible = True
        Me.Cursor = Cursors.WaitCursor

        Size = New Size(1080, 700)

        Button_Export_To_Notepad.Enabled = False
        Button_Search_All.Enabled = False
        TextBox_Search_All.CharacterCasing = CharacterCasing.Normal
        ' Message 0x1501 is the Win32 edit-control cue banner, so the hint text shows in grey
        ' while the search box is empty.
        SendMessage(Me.TextBox_Search_All.Handle, &H1501, 0, "Type here to search record")
        Dim dt_grid_1, dt_grid_2, dt_owner_table, dt_check_table_input As New DataTable
        Dim dt_transaction_status, dt_table_input_first_and_last_letter_kb As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            'check if there is a transaction in the table
            LoadDB("select Transaction_Type from " + TableName + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", dt_transaction_status, connection)

            ' Any Transaction_Type row for this KB_ID allows generation. Zero rows take the Else
            ' branch, which closes the form.
            If dt_transaction_status.Rows.Count > 0 Then
                LoadDB("select Account_Number from " + TableName5 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", dt_table_input_first_and_last_letter_kb, connection)

                ' Counts owner rows still lacking an account number, so the next check can tell
                ' whether any unit has been set up.
                For i = 0 To dt_table_input_first_and_last_letter_kb.Rows.Count - 1
                    If IsDBNull(dt_table_input_first_and_last_letter_kb.Rows(i)("Account_Number")) = True Then
                        counting_of_irrelevant_information_where_account_number_and_ot_is_null = counting_of_irrelevant_information_where_account_number_and_ot_is_null + 1
                    End If
                Next

                LoadDB("select * from " + TableName3 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", dt_check_table_input, connection)

                ' Example: with package_unit_count 20 and all 20 owner rows having a null
                ' Account_Number, there is nothing to bill, so every control is disabled. If
                ' TableName3 returns no row, Rows(0) throws and the Catch block handles it.
                If counting_of_irrelevant_information_where_account_number_and_ot_is_null = CInt(dt_check_table_input.Rows(0)("package_unit_count")) Then
                    Button_Generate_Bill.Enabled = False
                    Button_Generate_SOA.Enabled = False
                    Button_Generate_Bill_Screen.Enabled = False
                    Button_Generate_SOA_Screen.Enabled = False
                    Button_Email_Billing.Enabled = False
                    Button_Email_Memo.Enabled = False
                    Button_Generate_Owner.Enabled = False
                    Button_Generate_Tenant.Enabled = False
                    Button_OT_History.Enabled = False
                    Button_Payment_History.Enabled = False
                    Button_OMI_History.Enabled = False
                    Button_Generate_Previous_Water_Meter_Reading.Enabled = False
                    Button_Generate_Previous_Electricity_Meter_Reading.Enabled = False
                    Button_Generate_Vehicles.Enabled = False
                    Button_Generate_Collectibles.Enabled = False
                    Button_Payment_Summary.Enabled = False
                    CheckBox_Include_Past_Owner.Enabled = False
                    CheckBox_Select_All.Enabled = False
                    TextBox_Search_All.Enabled = False
                    Button_MRB.Enabled = False
                    Button_MFB.Enabled = False
                    Button_NTF.Enabled = False
                Else
                    ' Only 'Present Owner' rows are listed, sorted by unit number, so past owners
                    ' never appear here.
                    LoadDB("Select Unit_Number,Last_Name,First_Name,Status,Email_Address,Account_Number from " + TableName5 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "' and Status='Present Owner' order by Unit_Number", dt_grid_1, connection)
                    DataGridView_Generate.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                    DataGridView_Generate.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                    DataGridView_Generate.DataSource = dt_grid_1
                    ' Freezes the first row so it stays visible while scrolling. If the query
                    ' returns no rows, this throws and control goes to the Catch block.
                    DataGridView_Generate.Rows(0).Frozen = True
                    DataGridView_Generate.Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    DataGridView_Generate.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                    DataGridView_Generate.ClearSelection()

                    LoadDB("select * from " + TableName2 + " where KB_ID='" + MySqlHelper.EscapeString(My.Settings.KB_ID) + "'", dt_grid_2, connection)

                    ' Each flag must equal exactly "No" to disable its button. Any other value,
                    ' including null, leaves the button enabled.
                    If dt_grid_2.Rows(0)("Water_Bill").ToString = "No" Then
                        Button_Generate_Previous_Water_Meter_Reading.Enabled = False
                    End If

                    If dt_grid_2.Rows(0)("Electricity_Bill").ToString = "No" Then
                        Button_Generate_Previous_Electricity_Meter_Reading.Enabled = False
                    End If

                    If dt_grid_2.Rows(0)("Parking_Bill").ToString = "No" Then
                        Button_Generate_Vehicles.Enabled = False
                    End If

                    If dt_grid_2.Rows(0)("Membership_Bill").ToString = "No" Then
                        Button_MFB.Enabled = False
                    End If

                    If dt_grid_2.Rows(0)("New_Tenant_Bill").ToString = "No" Then
                        Button_NTF.Enabled = False
                    End If

                    If dt_grid_2.Rows(0)("OMI").ToString = "No" Then
                        Button_OMI_History.Enabled = False
                    End If

                    ' The MRB button covers OMI, monthly dues and parking together, so it is
                    ' disabled only when all three flags are "No".
                    If dt_grid_2.Rows(0)("OMI").ToString = "No" AndAlso dt_grid_2.Rows(0)("Monthly_Dues_Bill").ToString = "No" AndAlso dt_grid_2.Rows(0)("Parking_Bill").ToString = "No" Then
                        Button_MRB.Enabled = False
                    End If

                    CheckBox_Select_All.Checked = False
                End If

            Else
                ' The cursor is reset here because Close skips nothing else in this handler.
                ' Finally and the lines after End Try still run.
                Me.Cursor = Cursors.Default

                MsgBox("Nothing to generate because there is no transaction record yet.", MsgBoxStyle.Information, "AlbeLia®")
                ' Closing from inside Load still lets Finally run, so the tables are disposed and
                ' the connection is closed.
                Me.Close()
            End If
        Catch ex As Exception
            ' The status label and cursor are restored here because Exit Sub skips the same resets
            ' after End Try.
            Me.Cursor = Cursors.Default
            Main.Label_Connecting.Visible = False
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
            ' Finally still runs before the handler returns.
            Exit Sub
        Finally
            dt_grid_1.Dispose()
            dt_grid_2.Dispose()
            dt_owner_table.Dispose()
            dt_check_table_input.Dispose()
            dt_transaction_status.Dispose()
            dt_table_input_first_and_last_letter_kb.Dispose()
            ' Closing in Finally means every path leaves the shared connection closed, including
            ' success, the early close and errors.
            connection.Close()
        End Try
        Main.Label_Connecting.Visible = False
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Writes TextBox_Log to Documents\AlbeLia®_Files\Generated_Files under the name typed in
    ''' TextBox_To_Notepad, then opens it in Notepad.
    ''' </summary>
    Private Sub Button_Export_To_Notepad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_Export_To_Notepad.Click
        Try
            Dim folder_path As String
            ' The folder lives under the user's Documents folder and is created on first export.
            folder_path = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\Generated_Files\")
            If Directory.Exists(folder_path) = False Then
                Directory.CreateDirectory(folder_path)
            End If
            ' The file name is taken exactly as typed, and .txt is appended.
            Dim Filename = TextBox_To_Notepad.Text + ".txt"
            Dim Filepath = Path.Combine(folder_path, Filename)

            If Not File.Exists(Filepath) Then
                Dim myFile As FileStream = File.Create(Filepath)
                myFile.Dispose() 'Release all the resources used by the File Stream
            End If
            'Write to file
            Dim sw As New System.IO.StreamWriter(Filepath, False)
            sw.WriteLine(TextBox_Log.Text)
            sw.Close()

            Dim p = New Process()
            p.StartInfo.FileName = "Notepad.exe"
            ' Wrapping the path in quotes keeps a path containing spaces as a single Notepad
            ' argument.
            p.StartInfo.Arguments = """" & Filepath & """"
            p.Start()
        Catch ex As Exception
            ' Any file or process error is shown in a message box, and nothing is written or
            ' opened after the failing step.
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        End Try

    End Sub
End Class
