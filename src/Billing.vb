' Runs a Windows Forms billing screen for one unit, which must already be chosen: if the unit
' label is empty when the form loads, the form closes at once. On load it draws a new transaction
' reference that is checked against a MySQL table. It then starts a timer that keeps the
' transaction date current, resets the panels to the unit and bill-type view, and sets grey hint
' text in two text boxes through a Win32 message. The shared connection is opened only for the
' reference check and is closed afterwards. The TextChanged handlers keep the compute and bill
' buttons disabled while their input box is empty.
Imports EASendMail
Imports MySql.Data.MySqlClient
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Billing
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox_Previous_Electricity_Reading As TextBox
    Friend WithEvents Label_Bill_Month_Electricity As Label
    Friend WithEvents Label_Rate_Electricity As Label
    Friend WithEvents Label_Consumption_Electricity As Label
    Friend WithEvents Label_Present_Electricity As Label
    Friend WithEvents Label_Previous_Electricity As Label
    Friend WithEvents DateTimePicker_Manual_Monthly_Dues As DateTimePicker
    Friend WithEvents DateTimePicker_Manual_Parking_Fee As DateTimePicker
    Friend WithEvents Button_Bill_Manual As Button
    Friend WithEvents Button_Cancel As Button
    Friend WithEvents Label_help As Label
    Friend WithEvents Label_Minimum As Label
    Friend WithEvents DateTimePicker_Manual_Water As DateTimePicker
    Friend WithEvents CheckBox_Edit_Prev_Water As CheckBox
    Friend WithEvents CheckBox_Edit_BM_Water As CheckBox
    Friend WithEvents CheckBox_Edit_Prev_Electricity As CheckBox
    Friend WithEvents CheckBox_Edit_BM_Electricity As CheckBox
    Friend WithEvents GroupBox_Amount As GroupBox
    Friend WithEvents Button_Cancel_Delete As Button
    Friend WithEvents DataGridView_Billing As DataGridView
    Friend WithEvents TextBoxSearch As TextBox
    Friend WithEvents Button_Random As Button
    Friend WithEvents TextBox_Log As TextBox
    Friend WithEvents Label_Officer As Label
    Friend WithEvents RadioButton_Officer_Yes As RadioButton
    Friend WithEvents RadioButton_Officer_No As RadioButton
    Friend WithEvents Label_To_Be_Deleted As Label
    Friend WithEvents Label_Unit_Number As Label
    Friend WithEvents Textbox_Transaction_Reference_Number As TextBox
    Friend WithEvents Textbox_Transaction_Date As TextBox
    Friend WithEvents Textbox_First_Name As TextBox
    Friend WithEvents Textbox_Last_Name As TextBox
    Friend WithEvents Textbox_Account_Number As TextBox
    Friend WithEvents Label_Transaction_Reference_Number As Label
    Friend WithEvents Label_Date_Time As Label
    Friend WithEvents Label_First_Name As Label
    Friend WithEvents Label_Last_Name As Label
    Friend WithEvents Label_Account_Number As Label
    Friend WithEvents Label_Unit As Label
    Friend WithEvents GroupBox_Unit As GroupBox
    Friend WithEvents GroupBox_Delete_Billing As GroupBox
    Friend WithEvents Label_Delete_Bill As Label
    Friend WithEvents Label_Delete_Billing As Label
    Friend WithEvents Label_TRN_To_Be_Deleted As Label
    Friend WithEvents Button_Clear As Button
    Friend WithEvents Button_Search As Button
    Friend WithEvents Label_Search As Label

    'RAMS
    Dim Unit_Number_Ram As String
    Dim Account_Number_Ram As String
    Dim First_Name_Ram As String
    Dim Last_Name_Ram As String
    Dim Transaction_Reference_Number_Ram As String
    Dim Transaction_Date_Ram As String
    Dim Transaction_Type_Ram As String
    Dim Particulars_Ram As String
    Dim For_Month_Year_Ram As String
    Dim Amount_Ram As String
    Dim Bill_Status_Ram As String
    Dim Payment_Reference_Ram As String
    Dim Discount_Ram As String
    Dim Remarks_Ram As String

    ''' <summary>
    ''' Declared with a String lParam marshaled as a wide string, so the hint text reaches the edit
    ''' control as Unicode.
    ''' </summary>
    <DllImport("user32.dll", CharSet:=CharSet.Auto)>
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer
    End Function

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base form is disposed even if disposing the designer
        ' components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Public Sub Billing_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' An empty unit label means no row was chosen. Without this guard, the reference check and
        ' the billing would run with no unit.
        If Label_Unit_Number.Text = String.Empty Then
            Me.Cursor = Cursors.Default
            MsgBox("To select a particular unit for billing transaction, place the cursor and right-click inside the bounding lines of its corresponding row.", MsgBoxStyle.Information, "AlbeLia®")
            ' Exit Sub is needed after Close because Close does not stop this handler, and the
            ' setup below would still run.
            Me.Close()
            Exit Sub
        End If

        ' Draws the transaction reference before anything else is shown. If the database check
        ' fails, the reference box keeps its earlier text.
        Button_Random_Click(sender, e)
        ' From here on, each tick rewrites the transaction date, so a bill records the time shown
        ' when it was made, not the time the form opened.
        Timer1.Enabled = True

        ' Puts the form back in unit view, because the delete panel may have been left open by an
        ' earlier visit.
        GroupBox_Delete_Billing.Visible = False
        GroupBox_Unit.Visible = True
        DataGridView_Billing.Enabled = True
        GroupBox_Bill_Type.Enabled = True
        ' The delete panel hid the bill types; LoginFormBillingDelete reloads through here only.
        Groupbox_bill_show()

        Button_Clear_Click(sender, e)
        ' &H1501 is the Win32 EM_SETCUEBANNER message. With wParam 0, the hint disappears as soon
        ' as the box gets focus and shows only while the box is empty.
        SendMessage(Textbox_Remarks.Handle, &H1501, 0, "Type here no special character")
        SendMessage(TextBox_Particulars.Handle, &H1501, 0, "Type here no special character")
    End Sub

    ''' <summary>
    ''' Hides the bill-type chooser, every bill-detail group and the amount group together.
    ''' </summary>
    Private Sub Groupbox_bill_hide()
        GroupBox_Bill_Type.Visible = False
        GroupBox_Water_Bill.Visible = False
        GroupBox_Electricity_Bill.Visible = False
        GroupBox_MD.Visible = False
        GroupBox_PF.Visible = False
        GroupBox_Amount.Visible = False
    End Sub

    ''' <summary>
    ''' Only the bill-type chooser is shown again, so the detail groups hidden by Groupbox_bill_hide
    ''' stay hidden until a type is picked.
    ''' </summary>
    Private Sub Groupbox_bill_show()
        GroupBox_Bill_Type.Visible = True
    End Sub

    Private Sub Button_Random_Click(sender As Object, e As EventArgs) Handles Button_Random.Click
        Dim reference As String
        Dim draw As New Random()
        Try
            ' Opens the shared connection only if it is closed, so an already open connection is
            ' reused, not reopened.
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' One command is built once and only its @trn value changes on each loop, so a redraw
            ' costs just one more COUNT query.
            Using cmd As New MySqlCommand("Select count(*) from " & TableName & " where KB_ID=@kb and Account_Number=@acct and Transaction_Reference_Number=@trn", connection)
                cmd.Parameters.AddWithValue("@kb", My.Settings.KB_ID)
                cmd.Parameters.AddWithValue("@acct", Textbox_Account_Number.Text)
                cmd.Parameters.AddWithValue("@trn", "")
                ' A reference already used for this account is drawn again.
                Do
                    ' Random.Next excludes the upper bound, so values run from 1 to 999999998.
                    ' Each is padded to nine digits; for example, 4821 becomes "000004821".
                    reference = draw.Next(1, 999999999).ToString.PadLeft(9, "0")
                    cmd.Parameters("@trn").Value = reference
                Loop While CInt(cmd.ExecuteScalar()) > 0
            End Using
            ' Written only after a draw that no row uses yet for this KB_ID and account.
            Textbox_Transaction_Reference_Number.Text = reference
        Catch ex As Exception
            ' Any failure, including a failure to connect, lands here, and the reference box is
            ' left unchanged.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", MsgBoxStyle.Exclamation, "AlbeLia®")
        Finally
            ' Closes the connection after success or failure, so the next database call opens it
            ' fresh.
            connection.Close()
        End Try
    End Sub

    Private Sub TextBox_Present_Water_Reading_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Present_Water_Reading.TextChanged
        ' Text made only of spaces still counts as not empty, so the compute button is enabled for
        ' it.
        Button_Compute_Water.Enabled = TextBox_Present_Water_Reading.Text <> String.Empty
    End Sub

    Private Sub TextBox_Present_Electricity_Reading_TextChanged(sender As Object, e As EventArgs) Handles TextBox_Present_Electricity_Reading.TextChanged
        Button_Compute_Electricity.Enabled = TextBox_Present_Electricity_Reading.Text <> String.Empty
    End Sub

    Private Sub Textbox_Amount_TextChanged(sender As Object, e As EventArgs) Handles Textbox_Amount.TextChanged
        Button_Bill_Manual.Enabled = Textbox_Amount.Text <> String.Empty
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Uses the machine's local time in the current culture's default format.
        Textbox_Transaction_Date.Text = Date.Now.ToString()
    End Sub

    Private Sub Button_Delete_Click(sender As Object, e As EventArgs) Handles Button_Delete.Click
        ' Shown modally, so this form waits until the login dialog closes.
        LoginFormBillingDelete.ShowDialog()
    End Sub
End Class
