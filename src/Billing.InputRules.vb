' Keystroke filters and focus-leave cleanup for the Billing form's text boxes. Each KeyPress
' handler sets e.Handled to drop any character outside that field's allowed set before it reaches
' the box. Each Validating handler runs when focus leaves and strips single quotes from the final
' text, which also covers pasted text that KeyPress never sees. The water and electricity reading
' boxes share handlers through multi-control Handles clauses.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Partial Public Class Billing
    Inherits System.Windows.Forms.Form

    Private Sub Textbox_Particulars_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Particulars.KeyPress
        ' Accepts backspace (8), separators, letters, digits, underscore (95), period (46) and
        ' codes 241 and 209. The apostrophe is not in this set, so a quote can only arrive by
        ' paste, which Validating then removes.
        e.Handled = Not (Asc(e.KeyChar) = 8 Or
                         Char.IsSeparator(e.KeyChar) Or
                 Char.IsLetter(e.KeyChar) Or
                 Char.IsDigit(e.KeyChar) Or
                 Asc(e.KeyChar) = 241 Or
                 Asc(e.KeyChar) = 95 Or
                 Asc(e.KeyChar) = 209 Or
                 Asc(e.KeyChar) = 46)
    End Sub
    Private Sub Textbox_Particulars_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Particulars.Validating
        TextBox_Particulars.Text = TextBox_Particulars.Text.Replace("'", "")
    End Sub
    Private Sub Textbox_Remarks_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Textbox_Remarks.KeyPress
        ' Uses the same accepted set as the Particulars box.
        e.Handled = Not (Asc(e.KeyChar) = 8 Or
                         Char.IsSeparator(e.KeyChar) Or
                 Char.IsLetter(e.KeyChar) Or
                 Char.IsDigit(e.KeyChar) Or
                 Asc(e.KeyChar) = 241 Or
                 Asc(e.KeyChar) = 95 Or
                 Asc(e.KeyChar) = 209 Or
                 Asc(e.KeyChar) = 46)
    End Sub
    Private Sub Textbox_Remarks_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Textbox_Remarks.Validating
        Textbox_Remarks.Text = Textbox_Remarks.Text.Replace("'", "")
    End Sub
    Private Sub TextboxSearch_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBoxSearch.KeyPress
        ' Allows digits, backspace and periods without limiting how many periods appear, unlike
        ' the Amount box.
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or Asc(e.KeyChar) = 8 Or e.KeyChar = "."c)
    End Sub
    Private Sub TextboxSearch_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBoxSearch.Validating
        TextBoxSearch.Text = TextBoxSearch.Text.Replace("'", "")
    End Sub
    Private Sub Textbox_Amount_keypress(sender As Object, e As KeyPressEventArgs) Handles Textbox_Amount.KeyPress
        ' Builds the text as it would look once the key replaces the current selection, so the
        ' checks below judge the result rather than the old text.
        Dim newText As String = Textbox_Amount.Text.Remove(Textbox_Amount.SelectionStart, Textbox_Amount.SelectionLength).Insert(Textbox_Amount.SelectionStart, e.KeyChar.ToString())
        If Not (e.KeyChar = Chr(8)) And Not (Char.IsDigit(e.KeyChar)) And Not (e.KeyChar = ".") Then
            e.Handled = True
        ElseIf e.KeyChar = "." And newText.IndexOf(".") <> newText.LastIndexOf(".") Then
            e.Handled = True
        ElseIf e.KeyChar = "." Then
            e.Handled = False
        ElseIf Char.IsDigit(e.KeyChar) AndAlso newText.IndexOf(".") <> -1 AndAlso newText.Length > newText.IndexOf(".") + 3 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Textbox_Amount_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Textbox_Amount.Validating
        Textbox_Amount.Text = Textbox_Amount.Text.Replace("'", "")
    End Sub
    Private Sub Textbox_Present_Water_Reading_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Present_Water_Reading.KeyPress, TextBox_Present_Electricity_Reading.KeyPress
        ' Shared by the present water and present electricity boxes.
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or Asc(e.KeyChar) = 8 Or e.KeyChar = "."c)
    End Sub
    Private Sub Textbox_Present_Water_Reading_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Present_Water_Reading.Validating
        TextBox_Present_Water_Reading.Text = TextBox_Present_Water_Reading.Text.Replace("'", "")
    End Sub
    Private Sub Textbox_Previous_Water_Reading_keypress(sender As Object, e As KeyPressEventArgs) Handles TextBox_Previous_Water_Reading.KeyPress, TextBox_Previous_Electricity_Reading.KeyPress
        e.Handled = Not (Char.IsNumber(e.KeyChar) Or Asc(e.KeyChar) = 8 Or e.KeyChar = "."c)
    End Sub
    Private Sub Textbox_Previous_Water_Reading_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Previous_Water_Reading.Validating
        TextBox_Previous_Water_Reading.Text = TextBox_Previous_Water_Reading.Text.Replace("'", "")
    End Sub
    ''' <summary>
    ''' The electricity readings follow the water readings' rule.
    ''' </summary>
    Private Sub Textbox_Electricity_Reading_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles TextBox_Present_Electricity_Reading.Validating, TextBox_Previous_Electricity_Reading.Validating
        ' Casting sender lets one handler clean whichever electricity box raised the event.
        Dim reading = DirectCast(sender, TextBox)
        reading.Text = reading.Text.Replace("'", "")
    End Sub
End Class
