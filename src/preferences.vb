' Declares a Windows Forms window of billing preferences: checkboxes, radio-button pairs and text
' boxes with _PSM and _FA suffixes for monthly dues, membership and new tenant fees, plus Gmail ID
' and app password text boxes. The constructor runs InitializeComponent, and Dispose releases the
' components container before the base form. Public String and Decimal fields hold billing choices
' and rates for other code to read or set on the form instance.
Imports System.ComponentModel
Imports System.Net.IPAddress
Imports System.Security.Cryptography
Imports System.Deployment
Imports System.Runtime.Serialization.Formatters
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic.ApplicationServices

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class preferences
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run before any control field is read, because the WithEvents fields
    ''' stay Nothing until assigned.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the component container
        ' throws.
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone; components is also Nothing when no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each fee has its own _PSM and _FA radio buttons, and WithEvents lets Handles clauses bind to
    ''' their events.
    ''' </summary>
    Friend WithEvents RadioButton_Monthly_Dues_PSM As RadioButton
    Friend WithEvents TextBox_Membership_PSM As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_Membership_PSM As RadioButton
    Friend WithEvents RadioButton_Membership_FA As RadioButton
    Friend WithEvents TextBox_New_Tenant_PSM As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_New_Tenant_PSM As RadioButton
    Friend WithEvents RadioButton_New_Tenant_FA As RadioButton
    Friend WithEvents TextBox_Monthly_Dues_FA As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_Monthly_Dues As CheckBox
    Friend WithEvents RadioButton_Monthly_Dues_FA As RadioButton
    Friend WithEvents TextBox_Monthly_Dues_PSM As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_Membership As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label_Number_Of_Units As Label
    Friend WithEvents Label_Password As Label
    Friend WithEvents TextBox_Gmail_ID As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents TextBox_App_Password As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label

    'global declarations
    'billing globals 
    Public monthly_dues_bill, monthly_dues_fixed_amount, membership_fee_bill, membership_fee_fixed_amount, new_tenant_fee_bill, new_tenant_fee_fixed_amount, water_bill, electricity_bill, parking_bill, other_bill As String
    ''' <summary>
    ''' Decimal keeps these amounts in exact base-10 arithmetic, unlike Single or Double.
    ''' </summary>
    Public officer_incentive_amount, monthly_dues_amount, membership_amount, new_tenant_amount As Decimal
    'preferences globals
    Public water_rate, water_minimum, water_connection, electricity_rate, electricity_minimum, electricity_connection, parking_monthly_fee, membership_fee, new_tenant_fee As Decimal

End Class
