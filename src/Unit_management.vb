' Windows form holding buttons, a label, public string fields and a Unicode SendMessage import,
' and releasing its designer components when disposed.
Imports System.Runtime.InteropServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Unit_management
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block lets the base form release its resources even if disposing the
        ' component container throws.
        Try
            ' Components are released only on an explicit Dispose call, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button_Clear_Search_Tenant As Button
    Friend WithEvents Button_Search_Tenant As Button
    Friend WithEvents Label_Search As Label
    Friend WithEvents Button_Clear As Button

    ''' <summary>
    ''' None of these fields has an initializer, so each starts as Nothing until assigned.
    ''' </summary>
    Public Unit_Number_Ram As String
    Public Account_Number_Ram As String
    Public Tenant_Account_Number_Ram As String
    Public DGV_Owner_Account_Number_Ram As String
    Public DGV_Tenant_Account_Number_Ram As String
    Public First_Name_Ram As String
    Public Last_Name_Ram As String
    Public Status_Ram As String
    Public Owner_Date_Started_Ram As String
    Public Email_Address_Ram As String
    Public Mobile_Phone_Ram As String
    Public Unit_Location_Ram As String

    ''' <summary>
    ''' The lParam string is always marshalled as a wide-character pointer, whatever character set
    ''' Auto selects.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" (
    ByVal hWnd As IntPtr,
    ByVal msg As Integer,
    ByVal wParam As Int32,
    <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Int32

    Public Sub New()
        InitializeComponent()
    End Sub

End Class
