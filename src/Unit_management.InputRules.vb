' Keeps the unit form's text boxes to allowed characters, and tidies the form when its background
' is clicked. Each restricted box has a KeyPress handler that rejects a keystroke by setting
' e.Handled to True. Ten of them also have a Validating handler that strips apostrophes when focus
' leaves, which catches text that arrived without a keystroke, such as a paste from the context
' menu. Numeric boxes accept digits, backspace and a dot, and the area box also limits the dot and
' decimals. Name, serial and search boxes accept letters, digits, separators, backspace and three
' extra character codes. The handlers share no state and need no call order.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Partial Public Class Unit_management
    Inherits System.Windows.Forms.Form

#Region "Auto Hide Search Box"
    ''' <summary>
    ''' Fires only for clicks on the form's own surface, not on its child controls. It deselects
    ''' every grid row, then moves focus to Button_Generate so that a focused search box loses focus
    ''' and runs its Validating handler. Finally it passes the search box handle, a message number
    ''' and the prompt text to SendMessage.
    ''' </summary>
    Private Sub Property_management_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        DataGridView_All.ClearSelection()
        Button_Generate.Focus()
        SendMessage(TextBox_Search_All.Handle, &H1501, 0, "Type here to search record")
    End Sub
#End Region
#Region "Restricts"
    ''' <summary>
    ''' Chr(Keys.Back) is the backspace character, so deleting still works while every key other
    ''' than a digit or a dot is swallowed.
    ''' </summary>
    Private Sub Textbox_Mobile_keypress(sender As Object, e As KeyPressEventArgs) Handles Textbox_Mobile.KeyPress
        e.Handled = Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = Chr(Keys.Back) Or e.KeyChar = "."c)
    End Sub
    ''' <summary>
    ''' The KeyPress rule never admits an apostrophe, so this only changes text that reached the box
    ''' another way; with no apostrophe the text is reassigned unchanged.
    ''' </summary>
    Private Sub Textbox_Mobile_Validating(sender As Object, e As CancelEventArgs) Handles Textbox_Mobile.Validating
        Textbox_Mobile.Text = Textbox_Mobile.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' Uses Char.IsNumber rather than Char.IsDigit, which also admits other Unicode numeric
    ''' characters such as fraction and superscript forms, so this box and the others written this
    ''' way accept a wider set than the mobile box.
    ''' </summary>
    Private Sub Textbox_TMN_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_TMN.KeyPress
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = Chr(Keys.Back) Or e.KeyChar = "."c)
    End Sub
    Private Sub TextBox_TMN_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_TMN.Validating
        TextBox_TMN.Text = TextBox_TMN.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' Checks run in order and each exiting branch settles the key: anything but backspace, a digit
    ''' or a dot is refused; a dot is refused if one exists and accepted otherwise; a digit is
    ''' tested against the decimal limit; backspace falls through with Handled left False.
    ''' </summary>
    Private Sub Textbox_Area_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Area.KeyPress
        If e.KeyChar <> Chr(Keys.Back) And Not Char.IsDigit(e.KeyChar) And e.KeyChar <> "." Then
            e.Handled = True
            Exit Sub
        End If
        ' IndexOf returns -1 when no dot is present, so typing a dot into "3.1" is refused while
        ' typing one into "31" is accepted.
        If e.KeyChar = "." And Not TextBox_Area.Text.IndexOf(".") = -1 Then
            e.Handled = True : Exit Sub
        End If
        If e.KeyChar = "." Then
            e.Handled = False : Exit Sub
        End If
        If Char.IsDigit(e.KeyChar) Then
            If Not TextBox_Area.Text.IndexOf(".") = -1 Then
                ' Only a caret after the dot is limited. For "12.5" the dot is at 2 and the length
                ' is 4, below 5, so a digit is accepted. For "12.50" the length is 5, so a further
                ' decimal digit is refused, while one typed before the dot is not.
                If TextBox_Area.SelectionStart > TextBox_Area.Text.IndexOf(".") AndAlso TextBox_Area.Text.Length >= TextBox_Area.Text.IndexOf(".") + 3 Then
                    e.Handled = True : Exit Sub
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Removes apostrophes that came in by paste or code, since typed ones are already refused
    ''' above.
    ''' </summary>
    Private Sub TextBox_Area_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Area.Validating
        TextBox_Area.Text = TextBox_Area.Text.Replace("'", "")
    End Sub
    Private Sub Textbox_TAN_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_TAN.KeyPress
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = Chr(Keys.Back) Or e.KeyChar = "."c)
    End Sub
    Private Sub TextBox_TAN_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_TAN.Validating
        TextBox_TAN.Text = TextBox_TAN.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' Meter readings accept digits and dots with no decimal limit, unlike the area box.
    ''' </summary>
    Private Sub Textbox_Initial_Electricity_Meter_Reading_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Initial_Electricity_Meter_Reading.KeyPress
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = Chr(Keys.Back) Or e.KeyChar = "."c)
    End Sub
    Private Sub TextBox_Initial_Electricity_Meter_Reading_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Initial_Electricity_Meter_Reading.Validating
        TextBox_Initial_Electricity_Meter_Reading.Text = TextBox_Initial_Electricity_Meter_Reading.Text.Replace("'", "")
    End Sub
    Private Sub Textbox_Initial_Water_Meter_Reading_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Initial_Water_Meter_Reading.KeyPress
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = Chr(Keys.Back) Or e.KeyChar = "."c)
    End Sub
    Private Sub TextBox_Initial_Water_Meter_Reading_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Initial_Water_Meter_Reading.Validating
        TextBox_Initial_Water_Meter_Reading.Text = TextBox_Initial_Water_Meter_Reading.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' The vehicles box shares the meter-reading rule, so a dot is accepted here too.
    ''' </summary>
    Private Sub Textbox_Vehicles_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Vehicles.KeyPress
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or e.KeyChar = Chr(Keys.Back) Or e.KeyChar = "."c)
    End Sub
    Private Sub TextBox_Vehicles_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Vehicles.Validating
        TextBox_Vehicles.Text = TextBox_Vehicles.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' Accepts backspace, separator characters such as the space, any Unicode letter or digit, and
    ''' the three listed character codes; other punctuation, apostrophes included, is refused.
    ''' </summary>
    Private Sub Textbox_First_Name_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Textbox_First_Name.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    Private Sub Textbox_Last_Name_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Textbox_Last_Name.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    ''' <summary>
    ''' Unit location, both meter serial numbers and the TFN and TLN boxes reuse the name rule
    ''' unchanged, so they may hold letters and spaces but not a hyphen or slash.
    ''' </summary>
    Private Sub Textbox_Unit_Location_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Unit_Location.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    Private Sub Textbox_Water_Meter_Serial_Number_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Textbox_Water_Meter_Serial_Number.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    Private Sub Textbox_Electricity_Meter_Serial_Number_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Electricity_Meter_Serial_Number.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    Private Sub Textbox_TFN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_TFN.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    Private Sub Textbox_TLN_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_TLN.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    ''' <summary>
    ''' All three search boxes use the same character rule as the names and pair it with an
    ''' apostrophe-stripping Validating handler.
    ''' </summary>
    Private Sub TextBox_Search_All_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Search_All.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    ''' <summary>
    ''' Also runs when the form's MouseClick handler moves focus to Button_Generate while this box
    ''' has focus.
    ''' </summary>
    Private Sub TextBox_Search_All_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Search_All.Validating
        TextBox_Search_All.Text = TextBox_Search_All.Text.Replace("'", "")
    End Sub
    Private Sub TextBox_Search_Owner_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Search_Owner.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    Private Sub TextBox_Search_Owner_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Search_Owner.Validating
        TextBox_Search_Owner.Text = TextBox_Search_Owner.Text.Replace("'", "")
    End Sub
    Private Sub TextBox_Search_Tenant_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Search_Tenant.KeyPress
        e.Handled = Not (e.KeyChar = Chr(Keys.Back) Or Char.IsSeparator(e.KeyChar) Or Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Asc(e.KeyChar) = 241 Or Asc(e.KeyChar) = 95 Or Asc(e.KeyChar) = 209)
    End Sub
    Private Sub TextBox_Search_Tenant_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Search_Tenant.Validating
        TextBox_Search_Tenant.Text = TextBox_Search_Tenant.Text.Replace("'", "")
    End Sub
#End Region
End Class
