' Main window that acts as the hub of the program. On first load it shows the splash dialog, tops
' up missing unit rows, shows the association name, ID and version, and adds one to the sign-in
' count; each button then opens another form. Every query runs on the shared connection through
' QueryTable or ExecuteCommand, whose @p0, @p1 placeholders take their values by position. Each
' routine that queries opens the connection if it is closed and closes it again in Finally.
Imports System.IO
Imports Microsoft.Win32
Imports System.Deployment.Application
Public Class Main
    Public Delegate Sub dLogger(str As String)

    ''' <summary>
    ''' When called from a non-UI thread, Log re-enters itself on the UI thread through the dLogger
    ''' delegate. On the UI thread it appends the line and moves the caret to the end so the box
    ''' scrolls. Update_Number_Of_Units later saves the whole box text, so Log also collects text
    ''' for that save.
    ''' </summary>
    Private Sub Log(str As String)
        If (TextBox_log.InvokeRequired) Then
            Dim d As dLogger = AddressOf Log
            TextBox_log.Invoke(d, New Object() {str})
        Else
            TextBox_log.AppendText(str + vbCrLf)
            TextBox_log.Select(TextBox_log.TextLength - 1, 0)
            TextBox_log.ScrollToCaret()
        End If
    End Sub

    Private Sub AddParameters(cmd As IDbCommand, values() As Object)
        For i As Integer = 0 To values.Length - 1
            Dim p As IDbDataParameter = cmd.CreateParameter()
            p.ParameterName = "@p" & i
            p.Value = values(i)
            cmd.Parameters.Add(p)
        Next
    End Sub

    ''' <summary>
    ''' The caller must open the connection first. All returned rows are loaded into the caller's
    ''' table, and the command and reader are disposed even when an exception is thrown.
    ''' </summary>
    Private Sub QueryTable(query As String, table As DataTable, ParamArray values() As Object)
        Using cmd As IDbCommand = connection.CreateCommand()
            cmd.CommandText = query
            AddParameters(cmd, values)
            Using reader As IDataReader = cmd.ExecuteReader()
                table.Load(reader)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Same parameter binding as QueryTable, for statements that return no rows; the affected-row
    ''' count is ignored.
    ''' </summary>
    Private Sub ExecuteCommand(query As String, ParamArray values() As Object)
        Using cmd As IDbCommand = connection.CreateCommand()
            cmd.CommandText = query
            AddParameters(cmd, values)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
    ''' <summary>
    ''' Show returns at once, so Label_Connecting is visible only while this handler runs.
    ''' </summary>
    Private Sub ButtonHomeowner_Click_1(sender As Object, e As EventArgs) Handles buttonHomeowner.Click

        Label_Connecting.Visible = True
        unittransaction.Show()
        Label_Connecting.Visible = False
    End Sub

    Private Sub ButtonReports_Click(sender As Object, e As EventArgs) Handles buttonReports.Click

        Label_Connecting.Visible = True
        reports.Show()
        Label_Connecting.Visible = False
    End Sub

    Private Sub ButtonAdmin_Click(sender As Object, e As EventArgs) Handles ButtonAdmin.Click

        Label_Connecting.Visible = True
        ' ShowDialog blocks, so the label stays visible until the admin sign-in dialog closes.
        LoginFormAdmin.ShowDialog()
        Label_Connecting.Visible = False
    End Sub

    Private Sub Button_expenses_Click(sender As Object, e As EventArgs) Handles button_expenses.Click

        Label_Connecting.Visible = True
        expenses.Show()
        Label_Connecting.Visible = False
    End Sub


    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Mono raises Load again when a property change re-creates the window (preferences' first
        ' run sets ShowInTaskbar while the splash is still open); the sign-in runs only once.
        Static loaded As Boolean
        If loaded Then Return
        loaded = True
        ' The splash dialog must close before anything else runs. Update_Number_Of_Units opens and
        ' closes the connection itself, so the Try below opens it again.
        SplashScreen1.ShowDialog()
        Update_Number_Of_Units()
        Me.Size = New Size(665, 640)
        Label_KB.Location = New Point(38, 12)
        Dim datatable1 As New DataTable
        Dim datatable2 As New DataTable
        Dim datatable3 As New DataTable


        Try
            If connection.State = ConnectionState.Closed Then connection.Open()

            ' Rows(0) is read from every result below, so an empty result throws an exception; the
            ' Catch shows it as a message and the labels keep their designer text.
            LoadDB("select KB_Version from " & TableName7 & " where status='sampleuser'", datatable2, connection)
            QueryTable("select HOA_Name from " & TableName2 & " where KB_ID=@p0", datatable1, My.Settings.KB_ID)

            Label_HOA.Text = datatable1.Rows(0).Item("HOA_Name").ToString
            Label_KB_ID.Text = My.Settings.KB_ID
            Label_Version.Text = "Version: " + datatable2.Rows(0).Item("KB_Version").ToString


            'adjust label location
            Label_Lic.Location = New Point(Me.Width / 2 - ((Label_Lic.Width + Label_KB_ID.Width + 4) / 2), 548)


            ' Puts the ID label 4 pixels right of the licence label, on the same row at y 548.
            Label_KB_ID.Location = New Point(Label_Lic.Location.X + Label_Lic.Width + 4, 548)
            ' Centres the second pair 4 pixels below the ID label, in the same way as the first
            ' pair.
            Label_Assoc_Name.Location = New Point(Me.Width / 2 - ((Label_Assoc_Name.Width + Label_HOA.Width + 4) / 2), Label_KB_ID.Location.Y + Label_KB_ID.Height + 4)
            Label_HOA.Location = New Point(Label_Assoc_Name.Location.X + Label_Assoc_Name.Width + 4, Label_KB_ID.Location.Y + Label_KB_ID.Height + 4)
            Label_Connecting.Location = New Point(Me.Width / 2 - (Label_Connecting.Width / 2), Label_HOA.Location.Y + Label_HOA.Height + 4)
            Label_Version.Location = New Point(8, 580)

            'increment SIGN IN by 1. 
            QueryTable("Select sign_in from " & TableName3 & " where KB_ID=@p0", datatable3, My.Settings.KB_ID)

            Dim new_value As Integer
            ' A NULL sign_in counts as zero, so the first sign-in stores 1. Otherwise the stored
            ' count plus one is written back, for example 41 becomes 42.
            If IsDBNull(datatable3.Rows(0).Item("sign_in")) Then
                new_value = 1
                ExecuteCommand("update " & TableName3 & " set sign_in=@p0 where KB_ID=@p1", new_value.ToString, My.Settings.KB_ID)
            Else
                new_value = CInt(datatable3.Rows(0).Item("sign_in")) + 1
                ExecuteCommand("update " & TableName3 & " set sign_in=@p0 where KB_ID=@p1", new_value.ToString, My.Settings.KB_ID)
            End If


        Catch ex As Exception
            ' On any failure the user sees the message; Finally then disposes the tables and
            ' closes the connection in every case.
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            datatable1.Dispose()
            datatable2.Dispose()
            datatable3.Dispose()
            connection.Close()
        End Try

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        Me.Close()
    End Sub

    Private Sub Button_Other_Income_Click(sender As Object, e As EventArgs) Handles Button_Other_Income.Click
        Label_Connecting.Visible = True
        other_income.Show()
        Label_Connecting.Visible = False
    End Sub

    Private Sub Button_Generate_Bill_Click(sender As Object, e As EventArgs) Handles Button_Generate_Bill.Click
        Label_Connecting.Visible = True
        Generate.Show()
        label_Connecting.Visible = False
    End Sub

    Private Sub Button_Log_Click(sender As Object, e As EventArgs) Handles Button_Log.Click
        Label_Connecting.Visible = True
        Logs.Show()
        label_Connecting.Visible = False
    End Sub

    Private Sub Button_Property_Click(sender As Object, e As EventArgs) Handles Button_Unit.Click
        Label_Connecting.Visible = True
        Unit_management.Show()
        label_Connecting.Visible = False
    End Sub

    Private Sub Main_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Counts down because closing a form removes it from OpenForms and shifts the later
        ' indices. Index 0, the first form opened, is not closed here.
        For i As Integer = Application.OpenForms.Count - 1 To 1 Step -1
            Application.OpenForms(i).Close()
        Next
    End Sub

    Private Sub Button_Help_Click(sender As Object, e As EventArgs) Handles Button_Help.Click
        HelpKB.Show()
    End Sub

    ''' <summary>
    ''' When the highest Unit_Number is below package_unit_count, inserts the missing unit numbers
    ''' into TableName5 and TableName6. Example: max 8 and count 10 inserts units 9 and 10 into both
    ''' tables. A NULL max (no units yet) creates nothing, and nothing is logged.
    ''' </summary>
    Private Sub Update_Number_Of_Units()
        Dim datatable1 As New DataTable
        Dim datatable2 As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            QueryTable("select package_unit_count from " & TableName3 & " where KB_ID=@p0", datatable1, My.Settings.KB_ID)
            QueryTable("select max(Unit_Number) as max_unit_number from " & TableName5 & " where KB_ID=@p0", datatable2, My.Settings.KB_ID)


            If IsDBNull(datatable2.Rows(0).Item("max_unit_number")) = False Then
                ' Both values are Object, so the comparison and the loop bounds rely on late-bound
                ' conversion.
                If datatable2.Rows(0).Item("max_unit_number") < datatable1.Rows(0).Item("package_unit_count") Then

                    Dim counter As Integer
                    For counter = (datatable2.Rows(0).Item("max_unit_number") + 1) To datatable1.Rows(0).Item("package_unit_count")
                        ExecuteCommand("insert into " & TableName5 & " (KB_ID,Unit_Number) values (@p0,@p1)", My.Settings.KB_ID, counter.ToString)
                        ExecuteCommand("insert into " & TableName6 & " (KB_ID,Unit_Number) values (@p0,@p1)", My.Settings.KB_ID, counter.ToString)
                    Next
                    Log("Number of units generated up to " & datatable1.Rows(0).Item("package_unit_count").ToString)
                    ' Saves the whole log box with a timestamp, so any earlier lines are saved
                    ' too; clearing the box afterwards keeps them from being saved again.
                    ExecuteCommand("insert into " & TableName4 & " (KB_ID, Log_Date, Log) values (@p0,@p1,@p2)", My.Settings.KB_ID, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss"), TextBox_log.Text)
                    TextBox_log.Clear()
                End If

            End If
        Catch ex As Exception
            ' Resets the cursor before the message so the user is not left with a busy cursor.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message + " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
            connection.Close()
        Finally
            datatable1.Dispose()
            datatable2.Dispose()
            connection.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs only on the first start of a network (ClickOnce) deployment. It looks for home.ico in
    ''' the current directory and scans the current user's Uninstall subkeys. At the first one whose
    ''' DisplayName matches, it sets DisplayIcon and stops. Any exception is swallowed, so the
    ''' listing keeps its default icon.
    ''' </summary>
    Private Sub SetAddRemoveProgramsIcon()
        ' Set Add/Remove Programs icon
        If (ApplicationDeployment.IsNetworkDeployed _
          AndAlso ApplicationDeployment.CurrentDeployment.IsFirstRun) Then
            Try
                Dim icoName As String = Path.Combine(Directory.GetCurrentDirectory(), "home.ico")
                If (File.Exists(icoName)) Then
                    Dim parent As String = _
                        "Software\Microsoft\Windows\CurrentVersion\Uninstall"
                    Using parentKey As RegistryKey = _
                        Registry.CurrentUser.OpenSubKey(parent)
                        If (parentKey IsNot Nothing) Then
                            For Each keyName As String In parentKey.GetSubKeyNames()
                                ' The subkey is opened writable because SetValue needs write
                                ' access.
                                Using key As RegistryKey = parentKey.OpenSubKey(keyName, True)
                                    Dim displayName As Object = key.GetValue("DisplayName")
                                    If (displayName IsNot Nothing _
                                      AndAlso displayName.ToString = "AlbeLia®") Then
                                        key.SetValue("DisplayIcon", icoName)
                                        Exit For
                                    End If
                                End Using
                            Next keyName
                        End If
                    End Using
                End If
            Catch ex As Exception
                ' Do nothing
            End Try
        End If
    End Sub
End Class
