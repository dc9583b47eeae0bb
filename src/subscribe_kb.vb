Imports System.Data.Odbc
Public Class subscribe_kb
    ''' <summary>
    ''' Price of the chosen plan, set by the unit and duration radio handlers and sent as the ssa
    ''' value in the checkout query. For example, 100 units for 1 month gives 250.
    ''' </summary>
    Dim ssa As Decimal = 0
    ''' <summary>
    ''' Days credited by the chosen duration: 31, 183 or 366. The payment handlers then add the
    ''' remaining days shown in Label_TRD before building the checkout query.
    ''' </summary>
    Dim tdc As Integer = 0
    ''' <summary>
    ''' Unit count of the chosen plan (100 to 500 in steps of 50), sent as puc.
    ''' </summary>
    Dim puc As Integer = 0
    ''' <summary>
    ''' Highest Unit_Number that has an Account_Number for this KB_ID, read at load. It stays 0 when
    ''' no such row exists. Each unit handler rejects any plan smaller than this value.
    ''' </summary>
    Dim mun As Integer = 0
    ''' <summary>
    ''' Filled from the transaction reference textbox only when a payment button is pressed.
    ''' Button_Random_Click declares its own local trn and does not touch this field.
    ''' </summary>
    Dim trn As String
    Dim kbid As String
    ''' <summary>
    ''' Reads two things from the database: the highest used unit number, and the subscription row
    ''' for the KB_ID stored in My.Settings. From these it shows the remaining credited days in
    ''' Label_TRD. The unit handlers also call it again to refresh after a rejected downgrade. Any
    ''' failure, including a missing subscription row, goes to the message box in Catch.
    ''' </summary>
    Private Sub subscribe_kb_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        Dim dt As New DataTable
        Dim SubscriptionTbl As New DataTable
        Try
            ' Uses the shared connection. It opens it only when closed, and Finally closes it
            ' again, so each call leaves the connection closed.
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' MAX over rows that have an Account_Number returns one row holding NULL when nothing
            ' matches. That is why the next line checks IsDBNull before assigning.
            LoadDB("select max(Unit_Number) as max_unit_number from " & TableName5 & " where KB_ID='" & My.Settings.KB_ID & "' and Account_Number is not null", dt, connection)
            If Not IsDBNull(dt.Rows(0).Item("max_unit_number")) Then
                mun = dt.Rows(0).Item("max_unit_number")
            End If
            ' Rows(0) below assumes exactly one subscription row for the KB_ID. With no row,
            ' indexing throws and the Catch block reports it.
            LoadDB("select * from " & TableName3 & " where KB_ID='" & My.Settings.KB_ID & "'", SubscriptionTbl, connection)
            ' The status picks the start date the credit is counted from. ACTIVE and SUSPENDED
            ' count from status_update_time, and any other status counts from trial_start_time.
            Select Case SubscriptionTbl.Rows(0).Item("status").ToString
                Case "ACTIVE", "SUSPENDED"
                    If Not IsDBNull(SubscriptionTbl.Rows(0).Item("total_days_credited")) Then
                        ' This local tdc is separate from the class field of the same name, so the
                        ' field keeps whatever the radio handlers set.
                        Dim tdc As Integer = SubscriptionTbl.Rows(0).Item("total_days_credited")
                        ' TimeSpan.Days truncates to whole days. For example, 10 days and 20 hours
                        ' since the status update gives 10.
                        Dim ds As Integer = Date.Now.Subtract(SubscriptionTbl.Rows(0).Item("status_update_time")).Days
                        ' Remaining days = credited days minus elapsed days. For example, 31
                        ' credited and 10 elapsed gives 21. A result of zero or less is shown as
                        ' 0, so the payment handlers never add a negative carry-over.
                        Dim trd As Integer = tdc - ds
                        If trd > 0 Then
                            Label_TRD.Text = trd.ToString
                        Else
                            Label_TRD.Text = "0"
                        End If
                    End If
                ' Covers every status other than ACTIVE and SUSPENDED, including an empty one.
                Case Else
                    ' When total_days_credited is NULL, Label_TRD is not changed in either branch
                    ' and keeps its current text.
                    If Not IsDBNull(SubscriptionTbl.Rows(0).Item("total_days_credited")) Then
                        Dim tdc As Integer = SubscriptionTbl.Rows(0).Item("total_days_credited")
                        ' Same calculation as above, counted from trial_start_time instead. For
                        ' example, 7 credited and 3 elapsed shows 4.
                        Dim ds As Integer = Date.Now.Subtract(SubscriptionTbl.Rows(0).Item("trial_start_time")).Days
                        Dim trd As Integer = tdc - ds
                        If trd > 0 Then
                            Label_TRD.Text = trd.ToString
                        Else
                            Label_TRD.Text = "0"
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' The cursor is reset here because Exit Sub skips the reset at the end of the method.
            ' Finally still runs after Exit Sub, disposing the tables and closing the connection.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then connection.Close()
            Exit Sub
        Finally
            dt.Dispose()
            SubscriptionTbl.Dispose()
            If connection.State = ConnectionState.Open Then connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the checkout query from the chosen plan, opens it with xdg-open, and then ends the
    ''' application. A plan must have been chosen first, since ssa, tdc and puc come only from the
    ''' radio handlers.
    ''' </summary>
    Private Sub Button_Gcash_Click(sender As Object, e As EventArgs) Handles Button_Gcash.Click
        ' Generates a fresh reference number into the textbox before it is read below. That
        ' handler also re-draws until the number is not already stored for this KB_ID.
        Button_Random_Click(sender, e)
        ' Carries the remaining days over into the new credit. For example, a 6-month plan (183)
        ' with Label_TRD showing 21 sends tdc=204.
        tdc += CInt(Label_TRD.Text)
        kbid = My.Settings.KB_ID
        trn = Textbox_Transaction_Reference_Number.Text
        ' The email comes from SplashScreen1's textbox, so the splash form must still hold the
        ' address entered there. The values are concatenated into the query string as they are.
        Dim url As String = "https://billing.example/paymongo/checkout.php?email=" & SplashScreen1.TextBox_Enter_Email.Text & "&tdc=" & tdc.ToString & "&puc=" & puc.ToString & "&ssa=" & ssa.ToString & "&kbid=" & kbid.ToString & "&trn=" & trn.ToString
        Dim psi As New ProcessStartInfo
        ' With UseShellExecute, xdg-open hands the URL to the desktop's default handler. The
        ' surrounding quotes keep the URL, with its & separators, as one argument.
        psi.UseShellExecute = True
        psi.FileName = "xdg-open"
        psi.Arguments = """" & url & """"
        Dim myProcess As New System.Diagnostics.Process()
        myProcess.StartInfo = psi
        myProcess.Start()
        ' Close raises FormClosing, which shows SplashScreen1. Application.Exit then ends the
        ' whole application, so this form is not reused after a payment starts.
        Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Same steps as Button_Gcash_Click; only the endpoint path differs. Both query strings must
    ''' carry the same fields in the same form.
    ''' </summary>
    Private Sub Button_Paypal_Click(sender As Object, e As EventArgs) Handles Button_Paypal.Click
        Button_Random_Click(sender, e)
        tdc += CInt(Label_TRD.Text)
        kbid = My.Settings.KB_ID
        trn = Textbox_Transaction_Reference_Number.Text
        Dim url As String = "https://billing.example/paypal/accessToken.php?email=" & SplashScreen1.TextBox_Enter_Email.Text & "&tdc=" & tdc.ToString & "&puc=" & puc.ToString & "&ssa=" & ssa.ToString & "&kbid=" & kbid.ToString & "&trn=" & trn.ToString
        Dim psi As New ProcessStartInfo
        psi.UseShellExecute = True
        psi.FileName = "xdg-open"
        psi.Arguments = """" & url & """"
        Dim myProcess As New System.Diagnostics.Process()
        myProcess.StartInfo = psi
        myProcess.Start()
        Close()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Brings the splash form back, fully opaque, whenever this form closes, including the close
    ''' issued by the payment buttons.
    ''' </summary>
    Private Sub subscribe_kb_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        SplashScreen1.Show()
        SplashScreen1.Opacity = 100
    End Sub

    ''' <summary>
    ''' CheckedChanged fires on both the radio that becomes checked and the one that becomes
    ''' unchecked. The outer test makes only the newly checked radio act. Each inner block pairs
    ''' this unit count with one duration radio.
    ''' </summary>
    Private Sub RadioButton_100_Units_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_100_Units.CheckedChanged
        If RadioButton_100_Units.Checked = True Then
            ' Downgrade guard. For example, with mun = 120, the 100-unit plan is refused here,
            ' while 150 and above pass.
            If mun <= 100 Then
                If RadioButton_1_Month.Checked = True Then
                    ' The 1-month price is 250 for 100 units, plus 50 for each further 50 units,
                    ' up to 650 for 500 units.
                    ssa = 250
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 31
                    puc = 100
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_6_Month.Checked = True Then
                    ' The 6-month price is six monthly prices less 5 percent: 250 × 6 × 0.95 =
                    ' 1425.
                    ssa = 1425
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 183
                    puc = 100
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_12_Month.Checked = True Then
                    RadioButton_12_Month.Checked = True
                    ' The 12-month price is twelve monthly prices less 10 percent: 250 × 12 × 0.9
                    ' = 2700.
                    ssa = 2700
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 366
                    puc = 100
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
            Else
                ' On refusal, ssa, tdc, puc and the payment buttons keep the values from the
                ' previous selection.
                MsgBox("Downgrading to 100 units is not allowed because the highest unit number that has a recorded information is Unit No. " & mun.ToString & ".", vbInformation, "AlbeLia®")
                ' Re-runs the load routine to refresh mun and Label_TRD from the database. It does
                ' not change which radio buttons are checked.
                subscribe_kb_Load(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for 150 units. Monthly 300, 6-month 300 × 6 × 0.95 = 1710, 12-month 300 × 12 ×
    ''' 0.9 = 3240.
    ''' </summary>
    Private Sub RadioButton_150_Units_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_150_Units.CheckedChanged
        If RadioButton_150_Units.Checked = True Then
            If mun <= 150 Then
                If RadioButton_1_Month.Checked = True Then
                    ssa = 300
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 31
                    puc = 150
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_6_Month.Checked = True Then
                    ssa = 1710
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 183
                    puc = 150
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_12_Month.Checked = True Then
                    RadioButton_12_Month.Checked = True
                    ssa = 3240
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 366
                    puc = 150
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
            Else
                MsgBox("Downgrading to 150 units is not allowed because the highest unit number that has recorded information is Unit No. " & mun.ToString & ".", vbInformation, "AlbeLia®")
                subscribe_kb_Load(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for 200 units. Monthly 350, 6-month 350 × 6 × 0.95 = 1995, 12-month 350 × 12 ×
    ''' 0.9 = 3780.
    ''' </summary>
    Private Sub RadioButton_200_Units_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_200_Units.CheckedChanged
        If RadioButton_200_Units.Checked = True Then
            If mun <= 200 Then
                If RadioButton_1_Month.Checked = True Then
                    ssa = 350
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 31
                    puc = 200
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_6_Month.Checked = True Then
                    ssa = 1995
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 183
                    puc = 200
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_12_Month.Checked = True Then
                    RadioButton_12_Month.Checked = True
                    ssa = 3780
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 366
                    puc = 200
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
            Else
                MsgBox("Downgrading to 200 units is not allowed because the highest unit number that has recorded information is Unit No. " & mun.ToString & ".", vbInformation, "AlbeLia®")
                subscribe_kb_Load(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for 250 units. Monthly 400, 6-month 2280, 12-month 4320.
    ''' </summary>
    Private Sub RadioButton_250_Units_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_250_Units.CheckedChanged
        If RadioButton_250_Units.Checked = True Then
            If mun <= 250 Then
                If RadioButton_1_Month.Checked = True Then
                    ssa = 400
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 31
                    puc = 250
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_6_Month.Checked = True Then
                    ssa = 2280
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 183
                    puc = 250
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_12_Month.Checked = True Then
                    RadioButton_12_Month.Checked = True
                    ssa = 4320
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 366
                    puc = 250
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
            Else
                MsgBox("Downgrading to 250 units is not allowed because the highest unit number that has recorded information is Unit No. " & mun.ToString & ".", vbInformation, "AlbeLia®")
                subscribe_kb_Load(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for 300 units. Monthly 450, 6-month 2565, 12-month 4860.
    ''' </summary>
    Private Sub RadioButton_300_Units_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_300_Units.CheckedChanged
        If RadioButton_300_Units.Checked = True Then
            If mun <= 300 Then
                If RadioButton_1_Month.Checked = True Then
                    ssa = 450
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 31
                    puc = 300
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_6_Month.Checked = True Then
                    ssa = 2565
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 183
                    puc = 300
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_12_Month.Checked = True Then
                    RadioButton_12_Month.Checked = True
                    ssa = 4860
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 366
                    puc = 300
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
            Else
                MsgBox("Downgrading to 300 units is not allowed because the highest unit number that has recorded information is Unit No. " & mun.ToString & ".", vbInformation, "AlbeLia®")
                subscribe_kb_Load(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for 350 units. Monthly 500, 6-month 2850, 12-month 5400.
    ''' </summary>
    Private Sub RadioButton_350_Units_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_350_Units.CheckedChanged
        If RadioButton_350_Units.Checked = True Then
            If mun <= 350 Then
                If RadioButton_1_Month.Checked = True Then
                    ssa = 500
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 31
                    puc = 350
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_6_Month.Checked = True Then
                    ssa = 2850
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 183
                    puc = 350
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_12_Month.Checked = True Then
                    RadioButton_12_Month.Checked = True
                    ssa = 5400
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 366
                    puc = 350
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
            Else
                MsgBox("Downgrading to 350 units is not allowed because the highest unit number that has recorded information is Unit No. " & mun.ToString & ".", vbInformation, "AlbeLia®")
                subscribe_kb_Load(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for 400 units. Monthly 550, 6-month 3135, 12-month 5940.
    ''' </summary>
    Private Sub RadioButton_400_Units_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_400_Units.CheckedChanged
        If RadioButton_400_Units.Checked = True Then
            If mun <= 400 Then
                If RadioButton_1_Month.Checked = True Then
                    ssa = 550
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 31
                    puc = 400
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_6_Month.Checked = True Then
                    ssa = 3135
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 183
                    puc = 400
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_12_Month.Checked = True Then
                    RadioButton_12_Month.Checked = True
                    ssa = 5940
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 366
                    puc = 400
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
            Else
                MsgBox("Downgrading to 400 units is not allowed because the highest unit number that has recorded information is Unit No. " & mun.ToString & ".", vbInformation, "AlbeLia®")
                subscribe_kb_Load(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for 450 units. Monthly 600, 6-month 3420, 12-month 6480.
    ''' </summary>
    Private Sub RadioButton_450_Units_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_450_Units.CheckedChanged
        If RadioButton_450_Units.Checked = True Then
            If mun <= 450 Then
                If RadioButton_1_Month.Checked = True Then
                    ssa = 600
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 31
                    puc = 450
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_6_Month.Checked = True Then
                    ssa = 3420
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 183
                    puc = 450
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_12_Month.Checked = True Then
                    RadioButton_12_Month.Checked = True
                    ssa = 6480
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 366
                    puc = 450
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
            Else
                ' The & operator converts mun to text, so this message reads the same as in the
                ' other handlers.
                MsgBox("Downgrading to 450 units is not allowed because the highest unit number that has recorded information is Unit No. " & mun & ".", vbInformation, "AlbeLia®")
                subscribe_kb_Load(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same pattern for 500 units, the largest plan. Monthly 650, 6-month 3705, 12-month 7020.
    ''' </summary>
    Private Sub RadioButton_500_Units_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_500_Units.CheckedChanged
        If RadioButton_500_Units.Checked = True Then
            If mun <= 500 Then
                If RadioButton_1_Month.Checked = True Then
                    ssa = 650
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 31
                    puc = 500
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_6_Month.Checked = True Then
                    ssa = 3705
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 183
                    puc = 500
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
                If RadioButton_12_Month.Checked = True Then
                    RadioButton_12_Month.Checked = True
                    ssa = 7020
                    Label_Amount_Subscription.Text = ssa.ToString
                    tdc = 366
                    puc = 500
                    Button_Gcash.Enabled = True
                    Button_Paypal.Enabled = True
                End If
            Else
                MsgBox("Downgrading to 500 units is not allowed because the highest unit number that has recorded information is Unit No. " & mun.ToString & ".", vbInformation, "AlbeLia®")
                subscribe_kb_Load(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Handles a change of duration when a unit radio is already checked. It sets the same values
    ''' the unit handlers set, so any price change must be made in both places. No mun check is made
    ''' here.
    ''' </summary>
    Private Sub RadioButton_1_Month_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_1_Month.CheckedChanged
        ' As with the unit radios, only the newly checked duration radio proceeds. The unchecked
        ' one returns without changing state.
        If RadioButton_1_Month.Checked = True Then
            If RadioButton_100_Units.Checked = True Then
                ' A 1-month plan always credits 31 days. The price steps by 50 per 50 units, from
                ' 250 for 100 units to 650 for 500.
                ssa = 250
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 31
                puc = 100
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_150_Units.Checked = True Then
                ssa = 300
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 31
                puc = 150
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_200_Units.Checked = True Then
                ssa = 350
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 31
                puc = 200
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_250_Units.Checked = True Then
                ssa = 400
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 31
                puc = 250
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_300_Units.Checked = True Then
                ssa = 450
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 31
                puc = 300
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_350_Units.Checked = True Then
                ssa = 500
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 31
                puc = 350
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_400_Units.Checked = True Then
                ssa = 550
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 31
                puc = 400
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_450_Units.Checked = True Then
                ssa = 600
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 31
                puc = 450
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_500_Units.Checked = True Then
                ssa = 650
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 31
                puc = 500
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 6-month counterpart. It credits 183 days at 95 percent of six monthly prices. For example,
    ''' 200 units costs 350 × 6 × 0.95 = 1995.
    ''' </summary>
    Private Sub RadioButton_6_Month_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_6_Month.CheckedChanged
        If RadioButton_6_Month.Checked = True Then
            If RadioButton_100_Units.Checked = True Then
                ' These figures must stay equal to the 6-month blocks in the unit handlers.
                ssa = 1425
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 183
                puc = 100
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_150_Units.Checked = True Then
                ssa = 1710
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 183
                puc = 150
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_200_Units.Checked = True Then
                ssa = 1995
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 183
                puc = 200
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_250_Units.Checked = True Then
                ssa = 2280
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 183
                puc = 250
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_300_Units.Checked = True Then
                ssa = 2565
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 183
                puc = 300
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_350_Units.Checked = True Then
                ssa = 2850
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 183
                puc = 350
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_400_Units.Checked = True Then
                ssa = 3135
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 183
                puc = 400
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_450_Units.Checked = True Then
                ssa = 3420
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 183
                puc = 450
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_500_Units.Checked = True Then
                ssa = 3705
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 183
                puc = 500
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 12-month counterpart. It credits 366 days at 90 percent of twelve monthly prices. For
    ''' example, 500 units costs 650 × 12 × 0.9 = 7020.
    ''' </summary>
    Private Sub RadioButton_12_Month_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_12_Month.CheckedChanged
        If RadioButton_12_Month.Checked = True Then
            If RadioButton_100_Units.Checked = True Then
                ' These figures must stay equal to the 12-month blocks in the unit handlers.
                ssa = 2700
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 366
                puc = 100
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_150_Units.Checked = True Then
                ssa = 3240
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 366
                puc = 150
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_200_Units.Checked = True Then
                ssa = 3780
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 366
                puc = 200
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_250_Units.Checked = True Then
                ssa = 4320
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 366
                puc = 250
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_300_Units.Checked = True Then
                ssa = 4860
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 366
                puc = 300
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_350_Units.Checked = True Then
                ssa = 5400
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 366
                puc = 350
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_400_Units.Checked = True Then
                ssa = 5940
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 366
                puc = 400
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_450_Units.Checked = True Then
                ssa = 6480
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 366
                puc = 450
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
            If RadioButton_500_Units.Checked = True Then
                ssa = 7020
                Label_Amount_Subscription.Text = ssa.ToString
                tdc = 366
                puc = 500
                Button_Gcash.Enabled = True
                Button_Paypal.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Draws a 9-digit transaction reference number, then queries the table behind TableName for
    ''' the same number under this KB_ID. If it exists, the handler calls itself to draw again. It
    ''' runs from the Button_Random button and at the start of each payment handler.
    ''' </summary>
    Private Sub Button_Random_Click(sender As Object, e As EventArgs) Handles Button_Random.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim Random_Number = New Random
            ' Random.Next excludes its upper bound, so the value lies from 1 to 999999998 and has
            ' at most nine digits.
            Dim trn As String = Random_Number.Next(1, 999999999).ToString
            ' Shorter values are left-padded with zeros to nine characters. For example, 4521
            ' becomes 000004521. PadRight then finds the string already nine long and leaves it as
            ' is.
            If trn.Length < 9 Then
                trn = trn.PadLeft(9, "0").PadRight(9, "0")
            End If
            Textbox_Transaction_Reference_Number.Text = trn
        Catch ex As Exception
            ' If generation fails, the cursor is reset and the handler carries on to the database
            ' check with whatever the textbox holds.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
        End Try

        Dim trndt As New DataTable
        Try
            If connection.State = ConnectionState.Closed Then connection.Open()
            ' Looks for an existing record with the same KB_ID and reference number.
            LoadDB("select Transaction_Reference_Number from " & TableName & " where KB_ID='" & My.Settings.KB_ID & "' and Transaction_Reference_Number='" & Textbox_Transaction_Reference_Number.Text & "'", trndt, connection)
            If trndt.Rows.Count > 0 Then
                ' A collision causes a new draw through this same handler. Each call repeats the
                ' lookup until no match is found.
                Button_Random_Click(sender, e)
            End If
        Catch ex As Exception
            ' Exit Sub skips the cursor reset at the end, so it is done here. Finally still
            ' disposes the table and closes the connection.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            If connection.State = ConnectionState.Open Then connection.Close()
            Exit Sub
        Finally
            trndt.Dispose()
            ' Leaves the shared connection closed after every call, matching the load routine.
            If connection.State = ConnectionState.Open Then connection.Close()
        End Try
        Me.Cursor = Cursors.Default
    End Sub
End Class
