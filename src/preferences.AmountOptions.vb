' Keeps the amount text boxes on the preferences form in step with the option controls beside
' them. Ticking the OMI check box clears and locks the incentive box. Each FA/PSM radio pair
' (monthly dues, membership, new tenant) enables the text box of the chosen side and disables the
' other side's, so the editable box follows the selection.
Partial Public Class preferences
    Inherits System.Windows.Forms.Form

    Public Delegate Sub dLogger(str As String)

    Private Sub CheckBox_OMI_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_OMI.CheckedChanged
        ' The text is cleared before the box is disabled, so any incentive typed earlier is
        ' discarded. Unticking re-enables the box but leaves it empty.
        If CheckBox_OMI.Checked Then
            TextBox_Incentive.Text = String.Empty
            TextBox_Incentive.Enabled = False
        Else
            TextBox_Incentive.Enabled = True
        End If
    End Sub

    Private Sub RadioButton_FA_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Monthly_Dues_FA.CheckedChanged
        ' Only the newly checked button acts. The event raised as its partner unchecks is ignored,
        ' so just one handler changes the boxes.
        If RadioButton_Monthly_Dues_FA.Checked Then
            TextBox_Monthly_Dues_FA.Enabled = True
            TextBox_Monthly_Dues_PSM.Enabled = False
        End If
    End Sub

    Private Sub RadioButton_PSM_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Monthly_Dues_PSM.CheckedChanged
        If RadioButton_Monthly_Dues_PSM.Checked Then
            TextBox_Monthly_Dues_PSM.Enabled = True
            TextBox_Monthly_Dues_FA.Enabled = False
        End If
    End Sub

    Private Sub RadioButton_Membership_FA_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Membership_FA.CheckedChanged
        If RadioButton_Membership_FA.Checked Then
            TextBox_Membership_FA.Enabled = True
            TextBox_Membership_PSM.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' New-tenant amounts follow the same pattern as the dues pair.
    ''' </summary>
    Private Sub RadioButton_New_Tenant_FA_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_New_Tenant_FA.CheckedChanged
        If RadioButton_New_Tenant_FA.Checked Then
            TextBox_New_Tenant_FA.Enabled = True
            TextBox_New_Tenant_PSM.Enabled = False
        End If
    End Sub

    Private Sub RadioButton_Membership_PSM_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Membership_PSM.CheckedChanged
        If RadioButton_Membership_PSM.Checked Then
            TextBox_Membership_PSM.Enabled = True
            TextBox_Membership_FA.Enabled = False
        End If
    End Sub
    Private Sub RadioButton_New_Tenant_PSM_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_New_Tenant_PSM.CheckedChanged
        If RadioButton_New_Tenant_PSM.Checked Then
            TextBox_New_Tenant_PSM.Enabled = True
            TextBox_New_Tenant_FA.Enabled = False
        End If
    End Sub
End Class
