' Declares a Windows Forms report window with date-range radio buttons, a results grid, text boxes
' for totals, and a group of labels for one transaction's details. Public string fields hold a
' from/to date pair and one value per abbreviated label, so any code holding the form can read or
' set them. The constructor builds the controls, and Dispose releases the component container
' before the base form cleans itself up. A SendMessage import lets the form send a Win32 message
' carrying a wide string to a window handle.
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports MySql.Data.MySqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class reports
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers attach through Handles clauses, and each of these radio buttons is
    ''' named after a reporting period.
    ''' </summary>
    Friend WithEvents RadioButton_FTVB As RadioButton
    Friend WithEvents RadioButton_Last_Year As RadioButton
    Friend WithEvents RadioButton_Yesterday As RadioButton
    Friend WithEvents RadioButton_Last_Week As RadioButton
    Friend WithEvents RadioButton_This_Week As RadioButton
    Friend WithEvents RadioButton_This_Year As RadioButton
    Friend WithEvents RadioButton_Last_Month As RadioButton
    Friend WithEvents RadioButton_This_Month As RadioButton
    Friend WithEvents RadioButton_Today As RadioButton
    ''' <summary>
    ''' Grid that shows the report rows, with the totals text boxes below it.
    ''' </summary>
    Friend WithEvents DataGridView_Report As DataGridView
    Friend WithEvents TextBox_Total_Not_Yet_Collected As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents TextBox_Total_Discount_Given As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents TextBox_Advance_Payment_Unused As TextBox
    Friend WithEvents TextBox_OMI_Unused As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents Label_Connecting As Label
    Friend WithEvents GroupBox_Transaction As GroupBox
    Friend WithEvents Label_Transaction_Date As Label
    Friend WithEvents Label_For_Month_Year As Label
    Friend WithEvents Label_Particulars As Label
    Friend WithEvents Label_Amount As Label
    Friend WithEvents Label_Bill_Status As Label
    Friend WithEvents Label_Transaction_Type As Label
    Friend WithEvents Label_Transaction_Reference_Number As Label
    Friend WithEvents Label_Transaction_Date_Used As Label
    Friend WithEvents Label_Transaction_Date_Paid As Label
    Friend WithEvents Label_Payment_Reference As Label
    Friend WithEvents Label_Remarks As Label
    Friend WithEvents Label_Account_Number As Label
    Friend WithEvents Label_Unit_Number As Label
    Friend WithEvents Label_First_Name As Label
    Friend WithEvents Label_Last_Name As Label
    Friend WithEvents Label_AN As Label
    Friend WithEvents Label_UN As Label
    Friend WithEvents Label_FN As Label
    Friend WithEvents Label_LN As Label
    Friend WithEvents Label_TDU As Label
    Friend WithEvents Label_TDP As Label
    Friend WithEvents Label_PR As Label
    Friend WithEvents Label_R As Label
    Friend WithEvents Label_FMY As Label
    Friend WithEvents Label_P As Label
    Friend WithEvents Label_A As Label
    Friend WithEvents Label_BS As Label
    Friend WithEvents Label_TT As Label
    Friend WithEvents Label_TRN As Label
    Friend WithEvents Label_TD As Label
    Friend WithEvents Label_help As Label
    Friend WithEvents Label_Search As Label
    Friend WithEvents Button_Clear As Button
    Friend WithEvents Button_Search As Button
    Friend WithEvents Label_Leftclick As Label

    ''' <summary>
    ''' These dates are kept as plain strings rather than DateTime, so whoever sets them must use
    ''' the format their consumer expects.
    ''' </summary>
    Public from_date As String
    Public to_date As String
    ''' <summary>
    ''' There is one public string per abbreviated label, sharing that label's abbreviation.
    ''' Assigning a field does not by itself change any label's Text.
    ''' </summary>
    Public Label_TD_Ram As String
    Public Label_TRN_Ram As String
    Public Label_TT_Ram As String
    Public Label_BS_Ram As String
    Public Label_A_Ram As String
    Public Label_P_Ram As String
    Public Label_FMY_Ram As String
    Public Label_R_Ram As String
    Public Label_PR_Ram As String
    Public Label_TDP_Ram As String
    Public Label_TDU_Ram As String
    Public Label_LN_Ram As String
    Public Label_FN_Ram As String
    Public Label_UN_Ram As String
    Public Label_AN_Ram As String

    ''' <summary>
    ''' Declare Auto binds the Unicode entry point on current Windows, and LPWStr marshals lParam as
    ''' a UTF-16 pointer. The result is whatever the target window returns for the message.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer

    ''' <summary>
    ''' InitializeComponent runs first so that each WithEvents control exists before any handler or
    ''' caller touches it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base cleanup run even if disposing the components throws.
        Try
            ' On the finalizer path disposing is False, and managed components must not be touched
            ' there. The components field can be Nothing, so it is checked first.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
