Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Generate
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TextBox_Log As TextBox
    Friend WithEvents Button_Generate_Bill As Button
    Friend WithEvents DateTimePickerTD As DateTimePicker
    Friend WithEvents DateTimePickerFMY As DateTimePicker
    Friend WithEvents TextBox_Account_Number As TextBox
    Friend WithEvents TextBox_Total_Unpaid As TextBox
    Friend WithEvents Button_Export_To_Notepad As Button
    Friend WithEvents Button_Generate_SOA As Button
    Friend WithEvents TextBox_Advance_Payment As TextBox
    Friend WithEvents TextBox_Balance As TextBox
    Friend WithEvents Button_Generate_Owner As Button
    Friend WithEvents Button_Generate_Collectibles As Button
    Friend WithEvents Button_Generate_Previous_Water_Meter_Reading As Button
    Friend WithEvents Button_Generate_Vehicles As Button
    Friend WithEvents Button_Generate_Expenses As Button
    Friend WithEvents Button_Generate_Previous_Electricity_Meter_Reading As Button
    Friend WithEvents Button_Generate_Tenant As Button
    Friend WithEvents Label_Generate As Label
    Friend WithEvents Button_Generate_SOA_Screen As Button
    Friend WithEvents Button_Generate_Bill_Screen As Button
    Friend WithEvents TextBox_To_Notepad As TextBox
    Friend WithEvents TextBox_Total_Balance As TextBox
    Friend WithEvents Button_Email_Billing As Button
    Friend WithEvents Button_Send_BS As Button
    Friend WithEvents TextBox_Log_Email_BS As TextBox
    Friend WithEvents Label_TSR As Label
    Friend WithEvents Label_SR As Label
    Friend WithEvents Label_ES As Label
    Friend WithEvents Label_Sent As Label
    Friend WithEvents Label_Sending As Label
    Friend WithEvents Button_Email_Memo As Button
    Friend WithEvents TextBox_Log_Memo As TextBox
    Friend WithEvents Label_Subject As Label
    Friend WithEvents TextBox_Subject As TextBox
    Friend WithEvents Label_Memo_Number As Label
    Friend WithEvents TextBox_Memo_Number As TextBox
    Friend WithEvents Label_Content As Label
    Friend WithEvents TextBox_Content As TextBox
    Friend WithEvents Label_Date As Label
    Friend WithEvents TextBox_Date As TextBox
    Friend WithEvents Button_Send_Memo As Button
    Friend WithEvents Button_Cancel As Button
    Friend WithEvents Button_MRB As Button
    Friend WithEvents Textbox_Transaction_Reference_Number As TextBox
    Friend WithEvents Button_Random As Button
    Friend WithEvents TextBox1_Log As TextBox
    Friend WithEvents Button_Payment_Summary As Button
    Friend WithEvents Label_To As Label
    Friend WithEvents Label_From As Label
    Friend WithEvents DateTimePicker_End As DateTimePicker
    Friend WithEvents DateTimePicker_Start As DateTimePicker
    Friend WithEvents DataGridView_Generate As DataGridView
    Friend WithEvents CheckBox_Select_All As CheckBox
    Friend WithEvents TextBox_Search_All As TextBox
    Friend WithEvents CheckBox_Search_All_byLastName As CheckBox
    Friend WithEvents CheckBox_Search_All_byAccountNumber As CheckBox
    Friend WithEvents GroupBox_Date_Range_Filter As GroupBox
    Friend WithEvents RadioButton_Manual As RadioButton
    Friend WithEvents RadioButton_FTVB As RadioButton
    Friend WithEvents RadioButton_Last_Year As RadioButton
    Friend WithEvents RadioButton_Yesterday As RadioButton
    Friend WithEvents RadioButton_Last_Week As RadioButton
    Friend WithEvents RadioButton_This_Week As RadioButton
    Friend WithEvents RadioButton_This_Year As RadioButton
    Friend WithEvents RadioButton_Last_Month As RadioButton
    Friend WithEvents RadioButton_This_Month As RadioButton
    Friend WithEvents RadioButton_Today As RadioButton
    Friend WithEvents GroupBox_Select_Manually As GroupBox
    Friend WithEvents Button_OT_History As Button
    Friend WithEvents CheckBox_Include_Past_Owner As CheckBox
    Friend WithEvents Button_Payment_History As Button
    Friend WithEvents Button_OMI_History As Button
    Friend WithEvents TextBox_Unit_Number_Temp As TextBox
    Friend WithEvents Button_MFB As Button
    Friend WithEvents Button_NTF As Button
    Friend WithEvents Selected As DataGridViewCheckBoxColumn
    Friend WithEvents Button_Generate_Other_Income As Button
    Friend WithEvents Button_Subsc_Hist As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox_DVG_Generate As GroupBox
    Friend WithEvents Button_Clear_Search_All As Button
    Friend WithEvents Button_Search_All As Button

    Private chkListBox As CheckedListBox
    Private chkListBox_Memo As CheckedListBox
    Private AN As String
    Private cts As System.Threading.CancellationTokenSource

    <DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=CharSet.Auto)> _
    Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer
    End Function
End Class
