' Restricts the form's amount boxes, keystroke by keystroke, to digits, backspace and a single
' decimal point with at most two digits after it. When focus leaves one of these boxes, or the
' Gmail ID or app password box, every single quote is stripped from its text. Each amount box has
' its own KeyPress handler with identical logic and its own Validating handler. The handlers share
' no state beyond their own text box. KeyPress runs before the character is inserted, so every
' check sees the text as it was before the key.
Imports EASendMail
Imports System.Security
Imports System.Security.Cryptography
Imports System.Data.Odbc
Imports MySql.Data.MySqlClient
Partial Public Class preferences
    Inherits System.Windows.Forms.Form

    Private Sub TextBox_Monthly_Dues_FA_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Monthly_Dues_FA.KeyPress
        ' The three tests are joined with non-short-circuit And, so a key is refused only when it
        ' is none of backspace, a digit or a point. Letters, minus signs, commas and quotes are
        ' all dropped here.
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        ' IndexOf gives -1 when no point exists, so a second point is refused. For example, "3.5"
        ' followed by "." stays "3.5".
        If e.KeyChar = "." And Not TextBox_Monthly_Dues_FA.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        ' The first point is accepted wherever the caret sits. The decimal-place limit below is
        ' checked only when a digit is typed.
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        ' Backspace passes the first test, fails both point tests and is not a digit, so it falls
        ' through here and is never blocked.
        If Char.IsDigit(e.KeyChar) Then
            ' With no point in the text, any number of digits is allowed before one is typed.
            If TextBox_Monthly_Dues_FA.Text.IndexOf(".") = -1 Then Return

            ' For example, "12.3" has its point at index 2 and a length of 4, which is below 5, so
            ' the digit is accepted. "12.34" has a length of 5, so further digits after the point
            ' are refused, while digits before the point are not.
            If TextBox_Monthly_Dues_FA.SelectionStart > TextBox_Monthly_Dues_FA.Text.IndexOf(".") AndAlso TextBox_Monthly_Dues_FA.Text.Length >= TextBox_Monthly_Dues_FA.Text.IndexOf(".") + 3 Then
                ' Setting Handled to True stops the text box from inserting the digit.
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Monthly_Dues_FA_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Monthly_Dues_FA.Validating
        ' The handler never sets e.Cancel, so focus always moves on, and the box keeps its text
        ' with every ' removed.
        Me.TextBox_Monthly_Dues_FA.Text = Me.TextBox_Monthly_Dues_FA.Text.Replace("'", "")
    End Sub


    ''' <summary>
    ''' The Gmail ID box has no KeyPress filter in this class, so quote removal is its only text
    ''' rule here.
    ''' </summary>
    Private Sub Textbox_Gmail_ID_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Gmail_ID.Validating
        Me.TextBox_Gmail_ID.Text = Me.TextBox_Gmail_ID.Text.Replace("'", "")
    End Sub

    Private Sub Textbox_App_Password_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_App_Password.Validating
        ' Only the ' character is removed from the app password. Spaces and all other characters
        ' are kept as entered.
        Me.TextBox_App_Password.Text = Me.TextBox_App_Password.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Applies the same four-step order as the FA dues box: refuse foreign keys, refuse a second
    ''' point, accept a first point, then limit digits after the point.
    ''' </summary>
    Private Sub TextBox_Monthly_Dues_PSM_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Monthly_Dues_PSM.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        ' The point test must come before the digit branch, because a point is not a digit and
        ' would otherwise skip every limit.
        If e.KeyChar = "." And Not TextBox_Monthly_Dues_PSM.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        If Char.IsDigit(e.KeyChar) Then
            If TextBox_Monthly_Dues_PSM.Text.IndexOf(".") = -1 Then Return

            ' For "7.05" the point is at index 1. With the caret at 0, 0 > 1 fails and the digit
            ' is accepted in front. With the caret at 4, 4 > 1 holds and the length 4 is at least
            ' 1 + 3, so the digit is refused.
            If TextBox_Monthly_Dues_PSM.SelectionStart > TextBox_Monthly_Dues_PSM.Text.IndexOf(".") AndAlso TextBox_Monthly_Dues_PSM.Text.Length >= TextBox_Monthly_Dues_PSM.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Monthly_Dues_PSM_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Monthly_Dues_PSM.Validating
        ' Clears quotes whenever the box loses focus, including when its text was not typed and so
        ' never passed through KeyPress.
        Me.TextBox_Monthly_Dues_PSM.Text = Me.TextBox_Monthly_Dues_PSM.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Uses the same filter for the water rate box, so a rate can carry at most two decimal places
    ''' when typed.
    ''' </summary>
    Private Sub TextBox_Water_Rate_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Water_Rate.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        ' A typed second point is refused even if the caret sits right beside the existing one.
        If e.KeyChar = "." And Not TextBox_Water_Rate.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        If Char.IsDigit(e.KeyChar) Then
            If TextBox_Water_Rate.Text.IndexOf(".") = -1 Then Return

            ' With text "0.5", point index 1 and length 3, 3 >= 4 fails, so one more decimal digit
            ' is allowed and gives "0.55".
            If TextBox_Water_Rate.SelectionStart > TextBox_Water_Rate.Text.IndexOf(".") AndAlso TextBox_Water_Rate.Text.Length >= TextBox_Water_Rate.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Water_Rate_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Water_Rate.Validating
        ' Runs on focus loss, after all typing in the box is done.
        Me.TextBox_Water_Rate.Text = Me.TextBox_Water_Rate.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Guards the water minimum box with the same character and decimal-place rules as the other
    ''' amount boxes.
    ''' </summary>
    Private Sub TextBox_Water_Water_Minimum_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Water_Minimum.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        If e.KeyChar = "." And Not TextBox_Water_Minimum.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        If Char.IsDigit(e.KeyChar) Then
            ' Returning without setting Handled leaves the key to the text box's default handling,
            ' so it is inserted.
            If TextBox_Water_Minimum.Text.IndexOf(".") = -1 Then Return

            ' The caret test lets digits still be added before the point once two decimals exist.
            ' For example, "5.00" with the caret at 0 becomes "15.00".
            If TextBox_Water_Minimum.SelectionStart > TextBox_Water_Minimum.Text.IndexOf(".") AndAlso TextBox_Water_Minimum.Text.Length >= TextBox_Water_Minimum.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Water_Minimum_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Water_Minimum.Validating
        ' Strips quotes from the water minimum text on focus loss.
        Me.TextBox_Water_Minimum.Text = Me.TextBox_Water_Minimum.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Gives the water connection box the same rules, copied with its own control name in each
    ''' check.
    ''' </summary>
    Private Sub TextBox_Water_Connection_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Water_Connection.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        If e.KeyChar = "." And Not TextBox_Water_Connection.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        If Char.IsDigit(e.KeyChar) Then
            ' Digits typed before any point is present are never limited.
            If TextBox_Water_Connection.Text.IndexOf(".") = -1 Then Return

            ' The limit holds only while the caret is past the point, so a digit in the integer
            ' part is still accepted when two decimals exist.
            If TextBox_Water_Connection.SelectionStart > TextBox_Water_Connection.Text.IndexOf(".") AndAlso TextBox_Water_Connection.Text.Length >= TextBox_Water_Connection.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Water_Connection_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Water_Connection.Validating
        ' Leaves focus free to move, since Cancel is untouched.
        Me.TextBox_Water_Connection.Text = Me.TextBox_Water_Connection.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Electricity rate input follows the same rules: digits, backspace and one point with two
    ''' decimals at most.
    ''' </summary>
    Private Sub TextBox_Electricity_Rate_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Electricity_Rate.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        ' This test and the one above use Text.IndexOf each time, so each check reflects the
        ' current text, not a cached position.
        If e.KeyChar = "." And Not TextBox_Electricity_Rate.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        If Char.IsDigit(e.KeyChar) Then
            If TextBox_Electricity_Rate.Text.IndexOf(".") = -1 Then Return

            ' The digit is refused when the caret is after the point and two characters already
            ' follow it. For example, "9.99" with the caret at 4 is refused.
            If TextBox_Electricity_Rate.SelectionStart > TextBox_Electricity_Rate.Text.IndexOf(".") AndAlso TextBox_Electricity_Rate.Text.Length >= TextBox_Electricity_Rate.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Electricity_Rate_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Electricity_Rate.Validating
        ' Removes quotes from the electricity rate on focus loss.
        Me.TextBox_Electricity_Rate.Text = Me.TextBox_Electricity_Rate.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Electricity minimum uses the same keystroke filter as every other amount box.
    ''' </summary>
    Private Sub TextBox_Electricity_Minimum_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Electricity_Minimum.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        If e.KeyChar = "." And Not TextBox_Electricity_Minimum.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        If Char.IsDigit(e.KeyChar) Then
            If TextBox_Electricity_Minimum.Text.IndexOf(".") = -1 Then Return

            ' With text "12." the point is at index 2 and the length is 3, below 5, so the first
            ' decimal digit is accepted.
            If TextBox_Electricity_Minimum.SelectionStart > TextBox_Electricity_Minimum.Text.IndexOf(".") AndAlso TextBox_Electricity_Minimum.Text.Length >= TextBox_Electricity_Minimum.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Electricity_Minimum_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Electricity_Minimum.Validating
        ' Strips ' characters when leaving the electricity minimum box.
        Me.TextBox_Electricity_Minimum.Text = Me.TextBox_Electricity_Minimum.Text.Replace("'", "")
    End Sub


    ''' <summary>
    ''' Electricity connection follows the same filter, with the same order of checks.
    ''' </summary>
    Private Sub TextBox_Electricity_Connection_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Electricity_Connection.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        If e.KeyChar = "." And Not TextBox_Electricity_Connection.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        If Char.IsDigit(e.KeyChar) Then
            If TextBox_Electricity_Connection.Text.IndexOf(".") = -1 Then Return

            ' A refused digit leaves the text unchanged. Backspace never reaches this test.
            If TextBox_Electricity_Connection.SelectionStart > TextBox_Electricity_Connection.Text.IndexOf(".") AndAlso TextBox_Electricity_Connection.Text.Length >= TextBox_Electricity_Connection.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Electricity_Connection_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Electricity_Connection.Validating
        ' Quote removal for the electricity connection box happens on focus loss.
        Me.TextBox_Electricity_Connection.Text = Me.TextBox_Electricity_Connection.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Parking fee uses the same filter, so it accepts values such as "150" or "150.5".
    ''' </summary>
    Private Sub TextBox_Parking_Fee_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Parking_Fee.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        If e.KeyChar = "." And Not TextBox_Parking_Fee.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        If Char.IsDigit(e.KeyChar) Then
            If TextBox_Parking_Fee.Text.IndexOf(".") = -1 Then Return

            ' For "150.50" the point is at index 3 and the length is 6, which is at least 6, so
            ' further digits after the point are dropped.
            If TextBox_Parking_Fee.SelectionStart > TextBox_Parking_Fee.Text.IndexOf(".") AndAlso TextBox_Parking_Fee.Text.Length >= TextBox_Parking_Fee.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Parking_Fee_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Parking_Fee.Validating
        ' Strips ' from the parking fee when focus leaves.
        Me.TextBox_Parking_Fee.Text = Me.TextBox_Parking_Fee.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Membership FA is the last amount box, and it uses the same rules.
    ''' </summary>
    Private Sub TextBox_Membership_FA_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Membership_FA.KeyPress
        If e.KeyChar <> ChrW(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Return
        End If

        If e.KeyChar = "." And Not TextBox_Membership_FA.Text.IndexOf(".") = -1 Then
            e.Handled = True
            Return
        End If
        If e.KeyChar = "." Then
            e.Handled = False
            Return
        End If

        If Char.IsDigit(e.KeyChar) Then
            If TextBox_Membership_FA.Text.IndexOf(".") = -1 Then Return

            ' Digits before the point are still allowed here, since this limit applies only when
            ' SelectionStart is past the point.
            If TextBox_Membership_FA.SelectionStart > TextBox_Membership_FA.Text.IndexOf(".") AndAlso TextBox_Membership_FA.Text.Length >= TextBox_Membership_FA.Text.IndexOf(".") + 3 Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub Textbox_Membership_FA_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Membership_FA.Validating
        ' Removes quotes from the membership FA text on focus loss, matching every other
        ' Validating handler in this class.
        Me.TextBox_Membership_FA.Text = Me.TextBox_Membership_FA.Text.Replace("'", "")
    End Sub

End Class
