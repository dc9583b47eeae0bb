' Stand-in for Microsoft Excel's automation object, which the program makes late bound with
' CreateObject("Excel.Application"). Mono has no COM: its CreateObject looks through the program's
' own folder for a class whose ProgId matches, so this library only has to sit next to the program.
' Only the members that the program calls. It keeps the cells it is given and, where Excel would
' show its window (Visible = True), writes the active sheet as a CSV file instead: into the folder
' in EXCEL_STUB_DIR, else "excel-out" under the current directory.
Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Threading

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Private Shared fileCounter As Integer
        Private shown As Boolean
        Friend ActiveSheet As Worksheet

        Public ReadOnly Property Workbooks As Workbooks

        Public Sub New()
            Workbooks = New Workbooks(Me)
        End Sub

        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(value As Boolean)
                shown = value
                If value AndAlso ActiveSheet IsNot Nothing Then ActiveSheet.WriteCsv(NextFilePath())
            End Set
        End Property

        ' Excel's prompts, such as the offer to save on Quit; a stand-in shows none.
        Public Property DisplayAlerts As Boolean

        ' Closes the instance, dropping the unsaved sheet; nothing is written.
        Public Sub Quit()
            ActiveSheet = Nothing
        End Sub

        Private Shared Function NextFilePath() As String
            Dim folder As String = Environment.GetEnvironmentVariable("EXCEL_STUB_DIR")
            If String.IsNullOrEmpty(folder) Then folder = Path.Combine(Directory.GetCurrentDirectory(), "excel-out")
            Directory.CreateDirectory(folder)
            Return Path.Combine(folder, "excel-" & DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") & "-" &
                                Interlocked.Increment(fileCounter).ToString() & ".csv")
        End Function
    End Class

    Public Class Workbooks
        Private ReadOnly app As Application

        Friend Sub New(app As Application)
            Me.app = app
        End Sub

        ' A new workbook has one sheet, "Sheet1", which becomes the active sheet.
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim book As New Workbook()
            app.ActiveSheet = book.FirstSheet
            Return book
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly FirstSheet As New Worksheet("Sheet1")

        ' By name (any case, as in Excel) or by 1-based number.
        Public ReadOnly Property Sheets(Index As Object) As Worksheet
            Get
                If String.Equals(CStr(Index), FirstSheet.Name, StringComparison.OrdinalIgnoreCase) OrElse CStr(Index) = "1" Then Return FirstSheet
                Throw New COMException("Invalid index.", &H8002000B)
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Name As String
        Private ReadOnly kept As New Dictionary(Of (Integer, Integer), Range)

        Friend Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Cells(RowIndex As Integer, ColumnIndex As Integer) As Range
            Get
                Dim cell As Range = Nothing
                If Not kept.TryGetValue((RowIndex, ColumnIndex), cell) Then
                    cell = New Range()
                    kept((RowIndex, ColumnIndex)) = cell
                End If
                Return cell
            End Get
        End Property

        ' The program only fits columns through it; a CSV file has no column widths.
        Public ReadOnly Property Range(Cell1 As Object) As Range
            Get
                Return New Range()
            End Get
        End Property

        ' Rows by row number and columns by column number, from 1 to the largest given; cells never
        ' given are left empty.
        Friend Sub WriteCsv(filePath As String)
            Dim lastRow, lastColumn As Integer
            For Each key In kept.Keys
                lastRow = Math.Max(lastRow, key.Item1)
                lastColumn = Math.Max(lastColumn, key.Item2)
            Next
            Dim text As New StringBuilder()
            For r As Integer = 1 To lastRow
                Dim fields As New List(Of String)
                For c As Integer = 1 To lastColumn
                    Dim cell As Range = Nothing
                    Dim value As String = If(kept.TryGetValue((r, c), cell) AndAlso cell.Value IsNot Nothing, cell.Value.ToString(), "")
                    If value.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then value = """" & value.Replace("""", """""") & """"
                    fields.Add(value)
                Next
                text.Append(String.Join(",", fields)).Append(ControlChars.CrLf)
            Next
            File.WriteAllText(filePath, text.ToString())
        End Sub
    End Class

    Public Class Range
        Public Property Value As Object

        Public ReadOnly Property Columns As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property EntireColumn As Range
            Get
                Return Me
            End Get
        End Property

        ' Widths have no meaning in the CSV file this stand-in writes.
        Public Function AutoFit() As Object
            Return True
        End Function
    End Class

End Namespace
