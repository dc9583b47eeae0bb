' Drives a reports form backed by the shared MySQL connection. On load it lists each distinct
' transaction type for the configured KB_ID, and a records grid can be filled for the from_date to
' to_date range. The log text box can be saved to a text file and opened in Notepad, and the
' records grid can be copied into a new Excel workbook. Every database method opens the connection
' only if it is closed and closes it again in its Finally block, so no connection stays open
' between actions.
Imports System.IO
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient
Partial Public Class reports
    Inherits System.Windows.Forms.Form


    Private Sub Reports_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Cursor = Cursors.WaitCursor
        Size = New System.Drawing.Size(1080, 700)
        GroupBox_Collection_Status.Visible = True
        GroupBox_Summary.Visible = True
        ' Message &H1501 (EM_SETCUEBANNER) shows this text in grey while the search box is empty.
        SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        Button_Notepad_Financial.Enabled = False
        Button_Generate_Report.Visible = True
        Button_Generate_Records.Visible = True
        Button_Search.Visible = False
        Button_Clear.Visible = False
        TextBox_Log.Visible = True
        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Fetches each distinct Transaction_Type for this KB_ID in alphabetical order, which
            ' is all the overview grid shows.
            LoadDB("Select distinct Transaction_Type from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' order by Transaction_type", dt, connection)
            If dt.Rows.Count > 0 Then
                DataGridView_Report.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
                DataGridView_Report.AlternatingRowsDefaultCellStyle.BackColor = Color.LightSkyBlue
                DataGridView_Report.DataSource = dt
                ' Keeps the first listed type visible while the grid scrolls; this runs only when
                ' at least one row exists, so Rows(0) is present.
                DataGridView_Report.Rows(0).Frozen = True
                DataGridView_Report.ClearSelection()
            Else
                Cursor = Cursors.Default
                MsgBox("Nothing to report because there is no transaction yet.", 64, "AlbeLia®")
                ' Closing from inside Load still lets the Finally block dispose the table and
                ' close the connection.
                Me.Close()
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", 48, "AlbeLia®")
            connection.Close()
            ' Exit Sub skips the cursor reset further down, which is why the cursor is restored
            ' before the message box.
            Exit Sub
        Finally
            dt.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub
    Private Sub Log(ByVal str As String)
        ' When called from a non-UI thread, Log re-invokes itself through a dLogger delegate, so
        ' the nested call takes the Else branch on the UI thread.
        If TextBox_Log.InvokeRequired Then
            Dim logger As New dLogger(AddressOf Log)
            TextBox_Log.Invoke(logger, str)
        Else
            TextBox_Log.AppendText(str & vbNewLine)
            ' Moving the caret to the end lets ScrollToCaret keep the newest line in view.
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            TextBox_Log.ScrollToCaret()
        End If
    End Sub
    Private Sub Button_Export_To_Notepad_Click(sender As Object, e As EventArgs) Handles Button_Notepad_Financial.Click
        Cursor = Cursors.WaitCursor
        Try
            ' Define the path to your Documents folder
            Dim documents_folder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "AlbeLia®_Files\" & "Financial_Report\")

            ' Check if the folder exists; if not, create it
            If Not IO.Directory.Exists(documents_folder) Then
                IO.Directory.CreateDirectory(documents_folder)
            End If

            ' Define the complete path for your file
            Dim file_path As String = Path.Combine(documents_folder, "From_" & from_date & "_to_" & to_date & "_Financial_Report.txt")
            ' Check if the file exists; if not, create it
            If Not IO.File.Exists(file_path) Then
                ' The handle from File.Create is disposed at once so the StreamWriter below can
                ' open the file.
                IO.File.Create(file_path).Dispose()
            End If
            ' Write content to the file
            Dim writer As New StreamWriter(file_path, False) ' False means overwrite existing content
            writer.WriteLine(TextBox_Log.Text)
            writer.Close()

            ' Open the file in Notepad
            Dim notepadProcess As New Process()
            notepadProcess.StartInfo.FileName = "Notepad.exe"
            ' Wrapping the path in quotes keeps a path containing spaces as a single Notepad
            ' argument.
            notepadProcess.StartInfo.Arguments = """" & file_path & """"
            notepadProcess.Start()
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", 48, "AlbeLia®")
        End Try
        Cursor = Cursors.Default
    End Sub
    Private Sub TextBox_Log_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Log.TextChanged
        ' Saving is possible only while the log holds text, so an empty report is never exported.
        If TextBox_Log.Text = String.Empty Then
            Button_Notepad_Financial.Enabled = False
        Else
            Button_Notepad_Financial.Enabled = True
        End If
    End Sub
    Private Sub TextBoxSearch_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSearch.TextChanged
        If TextBoxSearch.Text = String.Empty Or TextBoxSearch.Text = Nothing Then
            Button_Search.Enabled = False
        Else
            ' Once text is entered, the box upper-cases further typing, and nothing here switches
            ' that back.
            TextBoxSearch.CharacterCasing = CharacterCasing.Upper
            Button_Search.Enabled = True
        End If
    End Sub
    Private Sub Button_Export_To_Excel_Click(sender As Object, e As EventArgs) Handles Button_Export_To_Excel.Click
        Cursor = Cursors.WaitCursor
        Button_Export_To_Excel.Visible = False
        Label_Exporting.Visible = True
        ProgressBar_Excel.Visible = True
        Dim xlApp As Object
        Dim xlWorkBook As Object
        Dim xlWorkSheet As Object
        Dim misValue As Object
        Dim columnCount As Integer
        Try
            ' Create application instance 
            xlApp = CreateObject("Excel.Application")
            misValue = Reflection.Missing.Value
            xlWorkBook = xlApp.Workbooks.Add(misValue)
            xlWorkSheet = xlWorkBook.Sheets("sheet1")
            columnCount = DataGridViewReports.Columns.Count

            For Each column As Object In DataGridViewReports.Columns
                ' Headers go in sheet row 1 from the grid column names, which is why data rows
                ' start at row 2.
                xlWorkSheet.Cells(1, column.Index + 1).Value = column.Name
            Next

            ' Run a loop while row index is less than DataGridView row count 
            ' Use different loop for setting the export status
            ProgressBar_Excel.Minimum = 0
            ProgressBar_Excel.Maximum = DataGridViewReports.RowCount

            For IX = 0 To DataGridViewReports.Rows.Count - 1
                Dim columnIndex = 0
                ' Run a different loop to go through column cells 
                Do Until columnIndex = columnCount
                    ' Exporting to Excel 
                    xlWorkSheet.Cells(IX + 2, columnIndex + 1).Value = DataGridViewReports.Item(columnIndex, IX).Value.ToString
                    columnIndex = columnIndex + 1
                    ' AutoFit covers only columns A to Z, so columns past the 26th keep the
                    ' default width.
                    xlWorkSheet.Range("A1:Z1").Columns.EntireColumn.AutoFit()
                Loop
                ProgressBar_Excel.Value = IX
            Next

            ' Make Excel app visible 
            xlApp.Visible = True
            Button_Export_To_Excel.Visible = True
            Label_Exporting.Visible = False
            ProgressBar_Excel.Visible = False

        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " MS Excel not found..", 64, "AlbeLia®")
            ' The Excel instance created so far is passed on when the export fails.
            QuitHiddenExcel(xlApp)
        End Try
        ' Restores the export button and hides the progress controls after both success and
        ' failure.
        Button_Export_To_Excel.Visible = True
        Label_Exporting.Visible = False
        ProgressBar_Excel.Visible = False

        Cursor = Cursors.Default
    End Sub

    Private Sub Button_Generate_Records_Click(sender As Object, e As EventArgs)
        Cursor = Cursors.WaitCursor
        TextBox_Log.Visible = False
        Button_Notepad_Financial.Visible = False
        Button_Export_To_Excel.Visible = True
        TextBoxSearch.Visible = True
        DataGridViewReports.Visible = True
        SendMessage(TextBoxSearch.Handle, &H1501, 0, "Type here to search record")
        Dim dt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' BETWEEN includes both end dates, and the rows are grouped by ordering on
            ' Transaction_Type.
            LoadDB("Select Transaction_Date,Transaction_Type,Amount,For_Month_Year,Last_Name,First_Name,Unit_Number,Account_Number,Transaction_Reference_Number,Particulars,Bill_Status,Payment_Reference,Remarks,Water_Previous_Meter_Reading,Water_Present_Meter_Reading,Electricity_Previous_Meter_Reading,Electricity_Present_Meter_Reading,For_Week from " & TableName & " where KB_ID='" & MySqlHelper.EscapeString(My.Settings.KB_ID) & "' and Transaction_Date between '" & MySqlHelper.EscapeString(from_date) & "' and '" & MySqlHelper.EscapeString(to_date) & "' order by Transaction_Type", dt, connection)
            ' Clearing the DataSource first makes the grid rebuild its columns from the new table.
            DataGridViewReports.DataSource = Nothing
            DataGridViewReports.DataSource = dt
            DataGridViewReports.ClearSelection()
            ' The named columns must exist in the result, or the lookup throws and the Catch
            ' reports it; Amount shows two decimals, so 1234.5 appears as 1234.50.
            DataGridViewReports.Columns("Amount").DefaultCellStyle.Format = "0.00"
            ' The full month-and-year format takes effect only when For_Month_Year holds date
            ' values.
            DataGridViewReports.Columns("For_Month_Year").DefaultCellStyle.Format = "MMMM yyyy"
            DataGridViewReports.Columns("Amount").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            DataGridViewReports.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        Catch ex As Exception
            Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", 48, "AlbeLia®")
            connection.Close()
            Exit Sub
        Finally
            dt.Dispose()
            connection.Close()
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub DateTimePickerEnd_ValueChanged(sender As Object, e As EventArgs)
        ' Hides all result and export controls and shows both generate buttons, so output from an
        ' older range is not shown after this change.
        Button_Generate_Report.Visible = True
        Button_Generate_Records.Visible = True
        TextBox_Log.Visible = False
        Button_Notepad_Financial.Visible = False
        Button_Export_To_Excel.Visible = False
        TextBoxSearch.Visible = False
        DataGridViewReports.Visible = False
        Button_Search.Visible = False
        Button_Clear.Visible = False
    End Sub
End Class
