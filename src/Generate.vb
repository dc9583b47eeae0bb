' Filters what can be typed into the search box, strips apostrophes from it, and provides four
' loggers that each append a line to their own log textbox. Each logger can be called from any
' thread, because off the UI thread it re-invokes itself through the dLogger delegate.
Imports System.ComponentModel
Partial Public Class Generate
    Inherits System.Windows.Forms.Form

    Private Sub TextBox_Search_All_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox_Search_All.KeyPress
        ' The key is discarded only when it matches none of the allowed kinds: backspace, a
        ' separator such as space, a letter, a digit, or one of the three listed character codes.
        e.Handled = (Not e.KeyChar = ChrW(Keys.Back) And Not Char.IsSeparator(e.KeyChar) And Not Char.IsLetter(e.KeyChar) And Not Char.IsDigit(e.KeyChar) And
                    Not Asc(e.KeyChar) = 241 And Not Asc(e.KeyChar) = 95 And Not Asc(e.KeyChar) = 209) 'BLOCKS ANY ILLEGAL CHARACTERS. ALLOWED NA CHARACTERS: LETTER, BACKSPACE, SPACE, DIGIT
    End Sub

    ''' <summary>
    ''' Pasted text never passes through KeyPress, so apostrophes are also stripped here when focus
    ''' leaves the box.
    ''' </summary>
    Private Sub Textbox_Search_All_Validating(sender As Object, e As CancelEventArgs) Handles TextBox_Search_All.Validating
        TextBox_Search_All.Text = TextBox_Search_All.Text.Replace("'", "") 'BLOCKS THE APOSTROPHE ON STRING DATAYPES
    End Sub

    Private Sub Log(str As String)
        ' Off the UI thread the method calls itself again through Invoke, so the Else branch
        ' always runs on the control's own thread.
        If TextBox_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log)
            TextBox_Log.Invoke(d, New Object() {str})
        Else
            TextBox_Log.AppendText(str & vbNewLine)
            ' The caret is placed just before the final character so that ScrollToCaret keeps the
            ' newest line in view.
            TextBox_Log.Select(TextBox_Log.TextLength - 1, 0)
            TextBox_Log.ScrollToCaret()
        End If
    End Sub

    Private Sub Log1(str As String)
        If TextBox1_Log.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log1)
            TextBox1_Log.Invoke(d, New Object() {str})
        Else
            TextBox1_Log.AppendText(str & vbNewLine)
            TextBox1_Log.Select(TextBox1_Log.TextLength - 1, 0)
            TextBox1_Log.ScrollToCaret()
        End If
    End Sub

    Private Sub Log_Email_BS(str As String)
        If TextBox_Log_Email_BS.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log_Email_BS)
            TextBox_Log_Email_BS.Invoke(d, New Object() {str})
        Else
            TextBox_Log_Email_BS.AppendText(str & vbNewLine)
            TextBox_Log_Email_BS.Select(TextBox_Log_Email_BS.TextLength - 1, 0)
            TextBox_Log_Email_BS.ScrollToCaret()
        End If
    End Sub

    Private Sub Log_Memo(str As String)
        If TextBox_Log_Memo.InvokeRequired Then
            Dim d As New dLogger(AddressOf Log_Memo)
            TextBox_Log_Memo.Invoke(d, New Object() {str})
        Else
            TextBox_Log_Memo.AppendText(str & vbNewLine)
            TextBox_Log_Memo.Select(TextBox_Log_Memo.TextLength - 1, 0)
            TextBox_Log_Memo.ScrollToCaret()
        End If
    End Sub

End Class
