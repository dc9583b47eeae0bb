' Runs a help window in which a tree of topic nodes drives a rich text box: selecting a node
' writes a fixed help text into the box and the node's Name into Label_node. The save button
' stores that text and label pair as a new row in a database table, tagged with a status marker.
' The search box queries the same table with a LIKE pattern. When rows match, a grid takes the
' tree's place, and clicking a result copies its full text back into the box. The shared
' connection is opened on demand and closed at the end of each save or search, so searches only
' find text that was saved earlier from a selected node.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Public Class HelpKB

    ''' <summary>
    ''' The Auto modifier lets the runtime choose between the ANSI and wide entry points, and the
    ''' MarshalAs attribute sends lParam as a pointer to a UTF-16 string. The load handler calls
    ''' this once to pass a text to the search box's window handle and ignores the Integer result.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As Integer

    ''' <summary>
    ''' Holds the help_text of the most recently clicked search result row, written by the CellClick
    ''' handler just before it is shown. It keeps that value until the next click on a data row;
    ''' header clicks leave it unchanged.
    ''' </summary>
    Public Help_Text_Ram As String
    Public Help_Node_Ram As String

    ''' <summary>
    ''' Filters keystrokes before they reach the box. Setting e.Handled to True discards the
    ''' character, so the expression is True only when the key matches none of the allowed kinds.
    ''' </summary>
    Private Sub TextBoxSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxSearch.KeyPress
        ' In VB a comparison binds tighter than Not, so each "Not Asc(...) = n" reads as Not
        ' (Asc(...) = n), and the And chain is True only when every test fails. For example, "-"
        ' is not backspace, not a separator, not a letter, not a digit and not one of the three
        ' codes, so it is dropped. A space passes because Char.IsSeparator is True for space
        ' separators. Backspace is let through so the user can still delete. Asc maps the
        ' character through the system's ANSI code page before the three numeric comparisons.
        e.Handled = Not (e.KeyChar = ChrW(Keys.Back)) And Not Char.IsSeparator(e.KeyChar) And
            Not Char.IsLetter(e.KeyChar) And Not Char.IsDigit(e.KeyChar) And
            Not Asc(e.KeyChar) = 241 And
            Not Asc(e.KeyChar) = 95 And
            Not Asc(e.KeyChar) = 209
    End Sub

    ''' <summary>
    ''' An apostrophe typed from the keyboard is already refused by the KeyPress filter. This strip
    ''' therefore covers text that reaches the box in other ways, such as pasting, and it runs when
    ''' focus leaves the box with validation enabled.
    ''' </summary>
    Private Sub TextboxSearch_Validating(sender As Object, e As CancelEventArgs) Handles TextBoxSearch.Validating
        ' Assigning Text raises TextChanged again, so an emptied result (for example a box holding
        ' only "'") switches the window back to the tree view and disables the search button. With
        ' casing set to Upper, "O'NEIL" becomes "ONEIL".
        TextBoxSearch.Text = TextBoxSearch.Text.Replace("'", "")
    End Sub

    ''' <summary>
    ''' Prepares the tree and the search box before the form is first shown. The first-node
    ''' selection here is what fills the label and the help text on startup.
    ''' </summary>
    Private Sub HelpKB_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' ExpandAll on each root node also expands every descendant, so all topics are visible
        ' without clicking open any branch.
        For Each Node As TreeNode In TreeView_Help.Nodes
            Node.ExpandAll()
        Next

        ' Selection goes from no node to the first root node, so AfterSelect fires and writes that
        ' node's label and text before the user sees the form. Nodes(0) needs at least one root
        ' node in the tree, otherwise indexing throws.
        TreeView_Help.SelectedNode = TreeView_Help.Nodes(0)

        ' In VB, comparing a String to Nothing with = is True for an empty string as well, so this
        ' branch runs whether the designer left Text empty or unset.
        If TextBoxSearch.Text = Nothing Then
            ' Normal casing is kept while the box is empty so that the prompt text is not tied to
            ' the upper-case setting used once real text is present.
            TextBoxSearch.CharacterCasing = (CharacterCasing.Normal)
            ' Reading TextBoxSearch.Handle creates the window handle if it does not exist yet, so
            ' the message reaches a live control even during Load. The prompt string is marshalled
            ' as a wide string through the Declare above.
            SendMessage(TextBoxSearch.Handle, 5377, 0, "Type here to search help")
        Else
            ' Upper casing converts typed letters to capitals as they enter the box, so every
            ' search term sent to the query is upper-case.
            TextBoxSearch.CharacterCasing = (CharacterCasing.Upper)
        End If

    End Sub

    ''' <summary>
    ''' Runs after the tree's selection changes, whether by user click or by code (the load handler,
    ''' a search with no result). The clear button also calls it directly. It is a chain of separate
    ''' If blocks with no Else, so every comparison is evaluated. Node names are distinct, so at
    ''' most one block writes per call. A node whose Name matches none of them leaves the previous
    ''' label and text in place. Every block sets Label_node to the node's Name together with the
    ''' text, because the save button stores exactly that pair.
    ''' </summary>
    Private Sub TreeView_Help_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView_Help.AfterSelect

        ' The text starts with its title, then a line break, a line of spaces and another break
        ' before the paragraph, so its second line is whitespace rather than empty. Label_node
        ' receives "Node_Introduction", the value a later save stores in help_node.
        If e.Node.Name = "Node_Introduction" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "INTRODUCTION" & vbCrLf & "           " & vbCrLf & "AlbeLia® is a Windows desktop application software for automating all the transaction of a typical Filipino-style homeowner association. The data is secure and highly accessible because it is saved in a cloud database. Users will pay a small amount of monthly subscription fee for the maintenance."
        End If

        ' Seven numbered points are joined into one expression with two line breaks between them.
        ' The whole list is assigned in a single Text write, so the box never shows a partial
        ' list.
        If e.Node.Name = "Node_Features" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "FEATURES" & vbCrLf & vbCrLf & "1. It allows user to set the preferences data such as name of association, rates, minimum amount, monthly recurring dues and fees, officer incentive and other agreed fees of the association." & vbCrLf & vbCrLf & "2. It keeps track of all basic information and history of the homeowners and tenants." & vbCrLf & vbCrLf & "3. It generates bills for all monthly recurring dues, fees and incentives for all active homeowners." & vbCrLf & vbCrLf & "4. It generates billing statement and statement of account for all units into a file for printing purposes or display on the monitor screen for viewing." & vbCrLf & vbCrLf & "5. It sends Billing Statement and Memorandum e-mail to all active homeowners." & vbCrLf & vbCrLf & "6. It records all the payment made by the homeowners." & vbCrLf & vbCrLf & "7. It records all collection, expenses, other income, financial statement of the association and generates report in a specific period of choice."
        End If

        ' Each fee heading is upper-case and followed by its paragraph, with blank lines between
        ' headings. The peso signs and other non-ASCII characters pass through the save path
        ' untouched, because only backslashes and apostrophes are altered when the SQL text is
        ' built.
        If e.Node.Name = "Node_Optional" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "OPTIONAL TRANSACTION TO CHOOSE" & vbCrLf & vbCrLf & "MEMBERSHIP FEE. This is a one-time non-refundable membership fee for every new owner of the property. This will go to the association reserve fund. The amount usually ranges between ₱3000 to ₱5000 per property or ₱50 to ₱250 per square meter of property area." & vbCrLf & vbCrLf & "MONTHLY DUES. This is intended for insuring security and order of the community including maintenance of streetlights, CCTV, roads, gutters, sidewalks, drainage, wastewater treatment lagoon, trees trimming, common swimming pool, covered court, function rooms, elevators and other expenses that include office supplies and equipment, security agency services, software subscription to keep track and maintain all the billings, expenses and financial records of the association. The amount usually ranges between ₱500 to ₱3000 depending on the size and number of amenities and facilities of the common areas. Some homeowner associations based the Monthly Dues amount on the size of property which ranges between ₱100 to ₱300 per square meter." & vbCrLf & vbCrLf & "WATER RATE, WATER MINIMUM FEE, WATER CONNECTION FEE. These fees and rate are needed if the association has their own water system like deep well and water tank. The amount will be similar or at least near to the rate of water utility in the area. The minimum fee is an agreed fixed amount to be collected if ever the actual consumption is lesser than this amount. The connection fee is an agreed one-time amount to be collected to cover the expenses of implementing the connection such as the water meter device and the plumbing works." & vbCrLf & vbCrLf & "ELECTRICITY RATE, ELECTRICITY MINIMUM FEE, ELECTRICITY CONNECTION FEE. These fees and rate are needed if the association has their own standby power backup generator. Nowadays, a so-called multi-tariff kWHr metering device already existed. This metering device can monitor and read separately both normal power which is coming from the local power utility company and emergency power which is generated by the association own power generator, thus, it gives the association an opportunity, to bill the homeowners separately with the generated power of the standby generator during power outage. The rate will be similar or at least near to the rate of power utility in the area. The minimum fee is an agreed fixed amount to be collected if ever the actual consumption is lesser than this amount. The connection fee is an agreed one-time amount to be collected to cover the expenses of implementing the connection.    " & vbCrLf & vbCrLf & "NEW TENANT FEE. This fee is collected from a homeowner whose property is generating an income through tenant rentals like AirBnB, Agoda, Booking.com, Homestay and the like. This one-time fee is collected for every new tenant. The amount usually ranges between 10 to 20 percent of the tenant rental amount. Some homeowner associations based the New Tenant Fee amount on the size of property which ranges between ₱20 to ₱100 per square meter of property area." & vbCrLf & vbCrLf & "MONTHLY PARKING FEE. There are subdivisions that utilize some parts of the road as fee parking areas for homeowner whose own parking area can no longer accommodate their vehicles. The monthly rate usually ranges between ₱100 to ₱200 per vehicle." & vbCrLf & vbCrLf & "OTHER FEES. If the association has other agreed fee that is not mentioned above."
        End If

        ' The sign-up and log-in sequence described here is only display text. Nothing in this
        ' form checks or performs those steps.
        If e.Node.Name = "Node_Getting_Started" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "GETTING STARTED" & vbCrLf & vbCrLf & "To get started, you must be connected to the internet everytime you use AlbeLia®" & vbCrLf & "because it uses a cloud-based database as its data storage. Download the installation file for Windows OS at: " & vbCrLf & vbCrLf & "www.hoa-software.example" & vbCrLf & vbCrLf & "You will need WINRAR to extract the albelia.msi file from the downloaded albelia.rar file. A standard Windows software installation process will follow after double-left-clicking the  albelia.msi file." & vbCrLf & vbCrLf & "After installing successfully, a AlbeLia® icon will appear on your desktop screen." & vbCrLf & vbCrLf & "Double-left-click this icon and you will be prompted to type the captcha as it appears. The captcha routine will prevent an intruder robot to perform automated tasks to overwhelm the database." & vbCrLf & vbCrLf & "When the CAPTCHA that you enter matches the generated, you will be prompted to enter a valid email address in order to either sign-up if you still do not have any account, " & vbCrLf & "or log-in to your AlbeLia® existing account." & vbCrLf & vbCrLf & "If the email address that you have just entered has no associated account in AlbeLia® records, you will be prompted to register, a free-6-month full-featured no-credit-card-needed trial account." & vbCrLf & vbCrLf & "If you will click OK, an alert message will appear informing you that an email is sent to you containing an account number and pass word. AlbeLia® will eventually restart and prompted you to log-in again after the captcha routine." & vbCrLf & vbCrLf & "After you enter your username which is the email address that you use when you register, This time, Your account status is TRIAL-UNVERIFIED, this is because you have not done any log-in yet. Enter the generated password that you have received in email, and if correct, a congratulations alert message will appear informing you that AlbeLia® have just successfully verified your email address. You will be prompted this time to enter the required information of your association or the so-called PREFERENCES." & vbCrLf & vbCrLf & "Enter the name of association, GMail Account including its corresponding App Password (this is the sender email address of the association), and officer monthly incentive, if applicable. " & vbCrLf & vbCrLf & "SELECT or CHECK the optional transactions preferred by your association and enter the agreed rates, amounts and fees." & vbCrLf & vbCrLf & "The preferences that you have set or entered can be changed or modified anytime. The password is machine-generated and can not be modified. The maximum number of units subscribe can be modified during subscription payment process." & vbCrLf & vbCrLf & "Save your PREFERENCES and AlbeLia® will restart to implement the information that you have just provided." & vbCrLf & vbCrLf & "Enter your username and this time, your account status becomes TRIAL-VERIFIED." & vbCrLf & vbCrLf & "Enter your password and AlbeLia® will display your DASHBOARD. The DASHBOARD is the window where you will do all the transaction and keep track all the information of your homeowner association."
        End If

        ' The lettered sub-list (a to u) is indented with five spaces rather than vbTab, unlike
        ' most other topics. Its spacing therefore depends on the rich text box's font rather than
        ' on tab stops.
        If e.Node.Name = "Node_Dashboard" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "DASHBOARD" & vbCrLf & vbCrLf & "The DASHBOARD is the gateway window where you can start any transaction and keep track all the information of your homeowner association. This contains 9 buttons such as:" & vbCrLf & vbCrLf & vbCrLf & "1. UNIT MANAGEMENT button. If the transaction deals with the profile management of a particular unit, this button is your gateway." & vbCrLf & " " & vbCrLf & vbCrLf & "2. UNIT TRANSACTION button. If the transaction deals with the billing, payment and account statement management of a particular unit, this button is your gateway." & vbCrLf & vbCrLf & vbCrLf & "3. EXPENSES button. If the transaction deals with the expenses management of the association, this button is your gateway." & vbCrLf & vbCrLf & vbCrLf & "4. OTHER INCOME button. Aside from bills payment collection, the association may have other income such as donation, scrap sales, bank interest, penalties, etc. If the transaction deals with other income management of the association, this button is your gateway." & vbCrLf & vbCrLf & vbCrLf & "5. FINANCIAL REPORT button. If you want to have a comprehensive financial report of the association in a specific period of choice, this button is your gateway." & vbCrLf & vbCrLf & vbCrLf & "6. GENERATE button. This is feature-riched button where you can generate the following:" & vbCrLf & vbCrLf & "     a. MONTHLY RECURRING BILLS, INCENTIVE button. This is to generate monthly recurring bills such as Monthly Dues, Monthly Parking Fee and Monthly Officer Incentive to all active homeowners, but only if applicable." & vbCrLf & vbCrLf & "     b. MEMBERSHIP FEE BILL button. This is to insure that each homeowner must be billed with one-time Membership Fee bill." & vbCrLf & vbCrLf & "     c. NEW TENANT FEE BILL button. This is to insure that each homeowner that has a new tenant must be billed with one-time New Tenant Fee bill." & vbCrLf & vbCrLf & "     d. VEHICLES FOR PAY PARKING button. This is to generate a list homeowners who are paying Monthly Parking Fee." & vbCrLf & vbCrLf & "     e. BILLING STATEMENT (to file) button. This is to generate a Billing Statement for all or selected unit. This billing statement is save to a file in the local hard drive. This may be printed and distributed afterwards." & vbCrLf & vbCrLf & "     f. STATEMENT OF ACCOUNT (to file) button. This is to generate a Statement of Account for all or selected unit. This statement of account is save to a file in the local hard drive. This may be printed and distributed afterwards." & vbCrLf & vbCrLf & "     g. BILLING STATEMENT (to screen) button. This is to generate a billing statement for all or selected unit. This billing statement is displayed on the screen for viewing purposes." & vbCrLf & vbCrLf & "     h. STATEMENT OF ACCOUNT (to screen) button. This is to generate a Statement of Account for all or selected unit. This statement of account is displayed on the screen for viewing purposes." & vbCrLf & vbCrLf & "     i. BILLING STATEMENT (E-mail) button. This is to generate a billing statement and will be sent thru e-mail to all or selected unit." & vbCrLf & vbCrLf & "     j. MEMORANDUM (E-mail) button. This is to generate a Memorandum and will be sent thru e-mail to all or selected unit." & vbCrLf & vbCrLf & "     k. OWNER PROFILE button. This is to generate a list of owner profile for all or selected unit." & vbCrLf & vbCrLf & "     l. TENANT PROFILE button. This is to generate a list of tenant profile for all or selected unit." & vbCrLf & vbCrLf & "     m. UNIT OWNER-TENANT HISTORY button. This is to generate a list of past and present owners and tenants for all or selected unit." & vbCrLf & vbCrLf & "     n. PREVIOUS WATER METER READING button. This is to generate a list of Previous Water Meter Reading for all or selected unit. This is very useful as a guide in getting the present water meter reading." & vbCrLf & vbCrLf & "     o. PREVIOUS ELECTRICITY METER READING button. This is to generate a list of Previous Electricity Meter Reading for all or selected unit. This is very useful as a guide in getting the present electricity meter reading." & vbCrLf & vbCrLf & "     p. GROSS EXPENSES SUMMARY button. This is to generate a comprehensive report of gross expenses summary of the association in a specific period of choice." & vbCrLf & vbCrLf & "     q. AlbeLia® SUBSCRIPTION HISTORY button. This is to generate a comprehensive report of subscription payment of the association for AlbeLia® software in a specific period of choice." & vbCrLf & vbCrLf & "     r. OFFICER INCENTIVE HISTORY button. This is to generate a comprehensive report of rewarded Monthly Officer Incentive to all or selected officer of the association on a specific period of choice." & vbCrLf & vbCrLf & "     s. TOTAL CASH RECEIVED button. This is to generate a comprehensive report of Total Cash Received that includes bill payments from all or selected unit and other income of the association on a specific period of choice." & vbCrLf & vbCrLf & "     t. COLLECTION SUMMARY button. This is to generate a comprehensive report of total amount of bills that are already paid by all or selected unit on a specific period of choice." & vbCrLf & vbCrLf & "     u. COLLECTIBLES SUMMARY button. This is to generate a comprehensive report of total amount of bills that are not yet paid by all or selected unit on a specific period of choice." & vbCrLf & vbCrLf & vbCrLf & "7. PREFERENCES button. If the transaction deals with the profile management of the association, this button is your gateway." & vbCrLf & vbCrLf & vbCrLf & "8. LOG button. If you want to know when and what transaction transpired in your AlbeLia® account, this button is your gateway." & vbCrLf & vbCrLf & vbCrLf & "9. HELP button. And if you want help on how to use the AlbeLia® software, this button is your gateway."
        End If

        ' The four CRUD words and the five menu entries are each prefixed with vbTab, so they line
        ' up on the box's first tab stop.
        If e.Node.Name = "Node_Unit_Management" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "UNIT MANAGEMENT button" & vbCrLf & vbCrLf & "This is where you can perform an information management of a particular unit such as:" & vbCrLf & vbCrLf & vbTab & "CREATE" & vbCrLf & vbTab & "READ" & vbCrLf & vbTab & "UPDATE" & vbCrLf & vbTab & "DELETE " & vbCrLf & vbCrLf & "a profile record of a homeowner and its tenant." & vbCrLf & vbCrLf & "The UNIT MANAGEMENT window displays a data-grid-view. Each row is a Unit Number and its corresponding present owner profile record. " & vbCrLf & vbCrLf & "If you perform a mouse left-click on a row, the corresponding profile data will be displayed at the textboxes on the leftmost part of the window. And if you right-click, the following dropdown menu will appear:" & vbCrLf & vbCrLf & vbTab & "Add New Owner" & vbCrLf & vbTab & "Add New Tenant" & vbCrLf & vbTab & "Edit Owner" & vbCrLf & vbTab & "View All Owners" & vbCrLf & vbTab & "View All Tenants"
        End If

        ' This is the longest single-topic text that includes the YES or NO paragraphs. These
        ' paragraphs are repeated word for word as a separate literal in the Edit Owner block, so
        ' a wording change here does not reach that topic unless it is made in both strings.
        If e.Node.Name = "Node_Add_New_Owner" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "ADD NEW OWNER" & vbCrLf & vbCrLf & "To create a new homeowner profile record, on the data-grid-view of UNIT MANAGEMENT window, right-click anywhere in a row of a particular unit, the dropdown menu will appear, click the Add New Owner menu, and AlbeLia® will display empty textboxes where you will enter the basic information such as:" & vbCrLf & vbCrLf & "-First Name" & vbCrLf & "-Last Name" & vbCrLf & "-Email Address" & vbCrLf & "-Mobile Number" & vbCrLf & "-Unit Area (in square meter)" & vbCrLf & "-Unit Location" & vbCrLf & "-For the YES or NO choices such as :" & vbCrLf & vbCrLf & vbTab & "1. To be billed with monthly recurring bills. There are homeowner associations opted not to bill monthly recurring dues and fees to a homeowner who are still not living in or not yet using the property. When you choose YES, AlbeLia® will programatically bill that particular homeowner account with monthly recurring bills such as Monthly Dues and Monthly Parking Fee every time you click the generate MONTHLY RECURRING BILLS, INCENTIVE button. When you change to NO from the existing YES, AlbeLia® will programatically stop generating monthly recurring bills to that particular homeowner account the next time you click the generate MONTHLY RECURRING BILLS, INCENTIVE button." & vbCrLf & vbCrLf & vbTab & "2. Another YES or NO choices is the status of the account whether it is still ACTIVE or INACTIVE. An example of an account that will be set to INACTIVE status is that if the particular unit homeowner has temporarily vacated the property for a long period. Also, when adding a new homeowner to a particular unit which already has an existing homeowner profile record, AlbeLia® will programatically set that existing homeowner profile record into INACTIVE account status and from PRESENT OWNER to PAST OWNER." & vbCrLf & vbCrLf & vbTab & "3. Another YES or NO choices is whether the homeowner is an officer of the association or not. These choices will only appear if you enable in the preferences the officer incentive option. When you choose YES, AlbeLia® will programatically reward that particular owner account with an OFFICER MONTHLY INCENTIVE for the month the choice is made and onwards every time you click the generate MONTHLY RECURRING BILLS, INCENTIVE button. When you change to NO from the existing YES, AlbeLia® will programatically stop generating an OFFICER MONTHLY INCENTIVE reward to that particular homeowner account the next time you click the generate MONTHLY RECURRING BILLS, INCENTIVE button." & vbCrLf & vbCrLf & vbCrLf & "-Enter the water meter information such as serial number of the water meter and its initial reading. This will only appear if you enable in the preferences the water bill option." & vbCrLf & "-Enter the electricity meter information such as serial number of the electricity meter and its initial reading. This will only appear if you enable in the preferences the electricity bill option. " & vbCrLf & "-Enter the number of vehicles that will be enrolled to monthly pay parking. This will only appear only if you enable in the preferences the pay parking bill option." & vbCrLf & vbCrLf & "Note: The account number of this particular unit homeowner is machine-generated and can not be modified. AlbeLia® adapts a one-unit-one-record concept. If a homeowner owns more than one property, each property will have a unique account number, and can be quickly distinguished thru its unit location." & vbCrLf & vbCrLf & "Complete all these information and click the ADD NEW OWNER button to save the homeowner profile record into the cloud database."
        End If

        ' The field list is written with leading hyphens and single line breaks, so it appears as
        ' a compact list under the introductory sentence.
        If e.Node.Name = "Node_Add_New_Tenant" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "ADD NEW TENANT" & vbCrLf & vbCrLf & "To create a new tenant profile record of a particular unit, on the data-grid-view of UNIT MANAGEMENT window, right-click anywhere in a row of that particular unit, the dropdown menu will appear, click the Add New Tenant menu, and AlbeLia® will display empty textboxes where you will enter the basic information such as:" & vbCrLf & vbCrLf & "-First Name " & vbCrLf & "-Last Name" & vbCrLf & "-Email Address" & vbCrLf & "-Mobile Number" & vbCrLf & vbCrLf & "The Tenant Account Number is machine-generated and can not be modified. Complete all these information and click the ADD NEW TENANT button to save the new tenant profile record into the cloud database."
        End If

        ' The three YES or NO paragraphs are a copy of those in the Add New Owner literal.
        ' Searching for a phrase from them returns both saved topics once each has been saved.
        If e.Node.Name = "Node_Edit_Owner" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "EDIT OWNER" & vbCrLf & vbCrLf & "To edit a particular unit homeowner profile record, on the data-grid-view of UNIT MANAGEMENT window, right-click anywhere in a row of that particular unit, the dropdown menu will appear, click the Edit Owner menu, and AlbeLia® will display information in the textboxes where you can edit except for the Account Number which is disabled and non editable. " & vbCrLf & vbCrLf & "-For the YES or NO choices such as :" & vbCrLf & vbCrLf & vbTab & "1. To be billed with monthly recurring bills. There are homeowner associations opted not to bill monthly recurring dues and fees to a homeowner who are still not living in or not yet using the property. When you choose YES, AlbeLia® will programatically bill that particular homeowner account with monthly recurring bills such as Monthly Dues and Monthly Parking Fee every time you click the generate MONTHLY RECURRING BILLS, INCENTIVE button. When you change to NO from the existing YES, AlbeLia® will programatically stop generating monthly recurring bills to that particular homeowner account the next time you click the generate MONTHLY RECURRING BILLS, INCENTIVE button." & vbCrLf & vbCrLf & vbTab & "2. Another YES or NO choices is the status of the account whether it is still ACTIVE or INACTIVE. An example of an account that will be set to INACTIVE status is that if the particular unit homeowner has temporarily vacated the property for a long period. Also, when adding a new homeowner to a particular unit which already has an existing homeowner profile record, AlbeLia® will programatically set that existing homeowner profile record into INACTIVE account status and from PRESENT OWNER to PAST OWNER." & vbCrLf & vbCrLf & vbTab & "3. Another YES or NO choices is whether the homeowner is an officer of the association or not. These choices will only appear if you enable in the preferences the officer incentive option. When you choose YES, AlbeLia® will programatically reward that particular owner account with an OFFICER MONTHLY INCENTIVE for the month the choice is made and onwards every time you click the generate MONTHLY RECURRING BILLS, INCENTIVE button. When you change to NO from the existing YES, AlbeLia® will programatically stop generating an OFFICER MONTHLY INCENTIVE reward to that particular homeowner account the next time you click the generate MONTHLY RECURRING BILLS, INCENTIVE button." & vbCrLf & vbCrLf & vbCrLf & "Click the UPDATE button to save the updated information."
        End If

        ' Describes a second grid window. This form only shows the text and does not open or
        ' reference that window.
        If e.Node.Name = "Node_View_All_Owners" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "VIEW ALL OWNERS" & vbCrLf & vbCrLf & "To view all past and present owners of a particular unit, on the data-grid-view of UNIT MANAGEMENT window, right-click anywhere in a row of that particular unit, the dropdown menu will appear, click the View All Owners menu, and AlbeLia® will display all the past and present owners in a data-grid-view. " & vbCrLf & vbCrLf & "The VIEW ALL OWNERS window displays a data-grid-view. Each row is a Past or Present Owner profile record. " & vbCrLf & vbCrLf & "If you perform a mouse right-click on a row, DELETE dropdown menu will appear, this is an option to delete a particular homeowner profile record."
        End If

        ' The deletion rules stated here (past owners only, no transaction records) are display
        ' text. No check of them exists in this handler.
        If e.Node.Name = "Node_Delete_Owner" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "DELETE OWNER" & vbCrLf & vbCrLf & "To delete a homeowner profile record of a particular unit, on the data-grid-view of VIEW ALL OWNERS window, right-click anywhere in a row of a homeowner profile record that will be deleted, the dropdown menu will appear, click the DELETE OWNER menu, and AlbeLia® will delete a particular profile record of that particular homeowner after an enter-password-routine. Only past owner records are allowed to be deleted, present owner records can be deleted only after adding a new owner. Furthermore, homeowner profile records that still have no transaction record are those only allowed to be deleted."
        End If

        ' The text mentions EDIT and DELETE menu entries. The topics for those are the Edit Tenant
        ' and Delete Tenant blocks that follow.
        If e.Node.Name = "Node_View_All_Tenants" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "VIEW ALL TENANTS" & vbCrLf & vbCrLf & "To view all past and present tenants of a particular unit, on the data-grid-view of UNIT MANAGEMENT window, right-click anywhere in a row of that particular unit, the dropdown menu will appear, click the View All Tenants menu, and AlbeLia® will display all the past and present tenants in a data-grid-view. " & vbCrLf & vbCrLf & "The VIEW ALL TENANTS window displays a data-grid-view. Each row is a Past or Present Tenant profile record. " & vbCrLf & vbCrLf & "If you perform a mouse right-click on a row, EDIT and DELETE dropdown menu will appear, this is an option to edit or delete a particular tenant profile record."
        End If

        ' Same shape as the Edit Owner topic but without the YES or NO paragraphs. It ends with
        ' the UPDATE button instruction.
        If e.Node.Name = "Node_Edit_Tenant" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "EDIT TENANT" & vbCrLf & vbCrLf & "To edit a particular unit tenant profile record, on the data-grid-view of VIEW ALL TENANTS window, right-click anywhere in a row of that particular unit, the dropdown menu will appear, click the Edit Tenant menu, and AlbeLia® will display information in the textboxes where you can edit except for the Tenant Account Number which is disabled and non editable. " & vbCrLf & vbCrLf & "Click the UPDATE button to save the updated information."
        End If

        ' A two-paragraph text; the second paragraph states the restriction on tenants already
        ' billed with a one-time fee.
        If e.Node.Name = "Node_Delete_Tenant" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "DELETE TENANT" & vbCrLf & vbCrLf & "To delete a tenant profile record of a particular unit, on the data-grid-view of VIEW ALL TENANTS window, right-click anywhere in a row of a tenant profile record that will be deleted, the dropdown menu will appear, click the DELETE TENANT menu, and AlbeLia® will delete a profile record of that particular tenant." & vbCrLf & vbCrLf & "Tenants that were billed already with a one-time NEW TENANT FEE are not allowed to be deleted."
        End If

        ' One line consists of a tab followed by a line break, which leaves an indented blank line
        ' between the transaction words and the following sentence.
        If e.Node.Name = "Node_Unit_Transaction" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "UNIT TRANSACTION button" & vbCrLf & vbCrLf & "This is where you can perform a financial transaction of a particular unit such as:" & vbCrLf & vbCrLf & vbTab & "PAYMENT" & vbCrLf & vbTab & "BILLING" & vbCrLf & vbTab & vbCrLf & "and you can also view the STATEMENT OF ACCOUNT." & vbCrLf & vbCrLf & "The UNIT TRANSACTION window displays a data-grid-view. Each row is a Unit Number and its corresponding present owner profile record. " & vbCrLf & vbCrLf & "If you perform a mouse right-click on a particular row, the following dropdown menu will appear:" & vbCrLf & vbCrLf & vbTab & "Payment" & vbCrLf & vbTab & "Billing" & vbCrLf & vbTab & "Statement Of Account"
        End If

        ' The computed lines are each tab-indented. The "Net Total Amount" line is preceded by a
        ' line holding a single space and then a tab, so it sits one tab in like the lines above
        ' it.
        If e.Node.Name = "Node_Payment" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "PAYMENT" & vbCrLf & vbCrLf & "To make a payment transaction, on the data-grid-view of UNIT TRANSACTION window, right-click anywhere in a row of a particular unit, the dropdown menu will appear, click the PAYMENT menu, and AlbeLia® will display the PAYMENT window. " & vbCrLf & vbCrLf & "On the right portion of this PAYMENT window is the data-grid-view that contains all the financial transaction records of this particular unit homeowner. " & vbCrLf & vbCrLf & "On the left side is a check-list-box of all unpaid bills of this particular unit homeowner." & vbCrLf & vbCrLf & "You may tick a Check All checkbox if you want to pay all the unpaid bills, otherwise, you may tick individual checkbox if you want to pay only a particular unpaid bill." & vbCrLf & vbCrLf & "After ticking, AlbeLia® will show the COMPUTE button. Press this button and AlbeLia® will compute and display the following:" & vbCrLf & vbCrLf & vbTab & "Total Amount Of Selected Unpaid Bill" & vbCrLf & vbTab & "Less: Advance Payment (if there is any)" & vbCrLf & vbTab & "Less: Unused Officer Monthly Incentives (if enabled in the Preferences)" & vbCrLf & vbTab & "Less: Discount (an option to enter discount is available)" & vbCrLf & vbTab & "Remarks (if necessary to include additional description for this particular payment transaction)" & vbCrLf & " " & vbTab & "Net Total Amount" & vbCrLf & vbCrLf & "And finally, an empty textbox will appear where you will input the amount to be tendered for this payment transaction." & vbCrLf & vbCrLf & "The PAY button will eventually activated once an amount is entered." & vbCrLf & vbCrLf & "Press this PAY button to record this payment transaction into the cloud database."
        End If

        ' Quotes an alert message inside the help text on its own tab-indented line. That message
        ' is part of this string only and is not produced by this form.
        If e.Node.Name = "Node_Billing" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "BILLING" & vbCrLf & vbCrLf & "To make a billing transaction, on the data-grid-view of UNIT TRANSACTION window, right-click anywhere in a row of a particular unit, the dropdown menu will appear, click the BILLING menu, and AlbeLia® will display the BILLING window. " & vbCrLf & vbCrLf & "On the right portion of this BILLING window is the data-grid-view that contains all the financial transaction records of this particular unit homeowner. " & vbCrLf & vbCrLf & "On the left side are radiobuttons of all preference-activated billing transactions to choose such as:" & vbCrLf & vbCrLf & vbTab & "-Water" & vbCrLf & vbTab & "-Electricity" & vbCrLf & vbTab & "-Monthly Dues" & vbCrLf & vbTab & "-Parking Fee" & vbCrLf & vbTab & "-Membership Fee" & vbCrLf & vbTab & "-New Tenant Fee" & vbCrLf & vbTab & "-Water Connection Fee" & vbCrLf & vbTab & "-Electricity Connection Fee" & vbCrLf & vbTab & "-Other" & vbCrLf & vbCrLf & vbCrLf & "For example, if the association wants to bill a particular unit with a penalty for late payment, just tick the OTHER radiobutton, an empty textbox will appear where you will input the amount to be tendered for this billing transaction, enter the amount of this bill, let us say 20 pesos, the BILL button will eventually activated once an amount is entered. Enter also a description or comment describing what this particular bill is all about in a textbox near the OTHER radiobutton, let us say, Penalty for late payment. Press the BILL button, an alert message will appear, informing that the bill is successfully recorded to cloud database." & vbCrLf & vbCrLf & vbCrLf & "Another example, let us try the MONTHLY DUES bill. Tick the MONTHLY DUES radiobutton and an alert message will appear informing that:" & vbCrLf & vbCrLf & vbTab & "Monthly dues bills are monthly recurring bills which can also be one-click-generated for all active homeowner using the DASHBOARD GENERATE button. Do you want to manually encode Monthly Dues bills?" & vbCrLf & vbCrLf & "What does this alert message means? This means that monthly dues bill is categorized as monthly recurring bills, monthly recurring bills are normally one-click-generated, together with all other active homeowners, using the DASHBOARD GENERATE button, which is thoroughly discussed in AlbeLia® GENERATE button help topics. The instance to manually bill the homeowner is only if necessary, like for example, the homeowner wants to pay the future monthly dues in advance, this option to manually bill the homeowner can be used." & vbCrLf & vbCrLf & "After ticking MONTHLY DUES radiobutton, AlbeLia® will display the option for you to manually-choose the applicable month-year of this particular monthly dues bill. You may select your preference month-year, and if the particular month-year that you have just selected was previously billed already, AlbeLia® will alert you to select another month-year, this is called AlbeLia® anti-duplicate feature." & vbCrLf & vbCrLf & "Eventually, a textbox will appear showing the amount for this billing transaction and the BILL button also. Press this BILL button to record this billing transaction into the cloud database." & vbCrLf & vbCrLf & vbCrLf & "For other billing transactions, the procedure is more or less similar to the examples above and probably self-explanatory."
        End If

        ' A single paragraph after the title, so the whole topic fits in the box without scrolling
        ' in most window sizes.
        If e.Node.Name = "Node_Statement_Of_Account" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "STATEMENT OF ACCOUNT" & vbCrLf & vbCrLf & "To view a Statement Of Account, on the data-grid-view of UNIT TRANSACTION window, right-click anywhere in a row of a particular unit, the dropdown menu will appear, click the STATEMENT OF ACCOUNT menu, and AlbeLia® will display the STATEMENT OF ACCOUNT window that contains all the financial transaction records of this particular unit homeowner including the total balance of payables and advance payment amount."
        End If

        ' Describes deletion from the billing window's grid. This form has no delete action; its
        ' only database actions are the insert in the save handler and the search query.
        If e.Node.Name = "Node_Delete_Billing" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "DELETE BILLING" & vbCrLf & vbCrLf & "To delete a transaction record of a particular unit, on the data-grid-view of BILLING window, right-click anywhere in a row of a particular billing transaction record that will be deleted, the dropdown menu will appear, click the DELETE THIS TRANSACTION menu, AlbeLia® will delete that particular billing transaction record of that particular unit homeowner after a password routine." & vbCrLf & vbCrLf & "Not all billing transaction record are allowed to be deleted. An alert message will appear prohibiting the DELETE THIS TRANSACTION action. AlbeLia® will suggest an equivalent work around in order to satisfy the purpose of that DELETE THIS TRANSACTION action."
        End If

        ' The radio-button list uses vbTab plus a hyphen for each of its eleven entries. One
        ' electricity example then stands for the remaining expense types.
        If e.Node.Name = "Node_Expenses" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "EXPENSE button" & vbCrLf & vbCrLf & "This is where you can record all the expenses of the association." & vbCrLf & vbCrLf & "On the left side are radiobuttons of the most common expenses transactions to choose such as:" & vbCrLf & vbCrLf & vbTab & "-Monthly Bill Payment (AlbeLia®)" & vbCrLf & vbTab & "-Monthly Bill Payment (Electricity)" & vbCrLf & vbTab & "-Monthly Bill Payment (Water)" & vbCrLf & vbTab & "-Monthly Bill Payment (Security)" & vbCrLf & vbTab & "-Monthly Bill Payment (Communication)" & vbCrLf & vbTab & "-Monthly Bill Payment (Internet)" & vbCrLf & vbTab & "-Monthly Bill Payment (CableTV)" & vbCrLf & vbTab & "-Bill Payment (Others)" & vbCrLf & vbTab & "-Purchases" & vbCrLf & vbTab & "-Services" & vbCrLf & vbTab & "-Others" & vbCrLf & vbCrLf & "For example, if the association wants to record an electricity bill payment expenses for the common areas of the association, just tick the Monthly Bill Payment (Electricity) radiobutton and AlbeLia® will activate the option for you to manually-choose the applicable month-year of this particular electricity bill payment. You may select your prefered month-year, and if the particular month-year that you have just selected was previously recorded already, AlbeLia® will alert you to select another month-year, this is called AlbeLia® anti-duplicate feature." & vbCrLf & vbCrLf & "Eventually, a textbox will appear for you to type the amount of this particular electricity bill payment and the EXPENSE button also. An option to enter a note or reminder for this particular transaction is available also, you may type it in the Remarks textbox. Press this EXPENSE button to record this expense transaction into the cloud database." & vbCrLf & vbCrLf & "For other expenses transactions, the procedure is more or less similar to the example above and probably self-explanatory." & vbCrLf & vbCrLf & "On the right portion of this EXPENSES window is the datagridview that contains all the expenses transaction records of the association. " & vbCrLf & vbCrLf & "Here in this datagridview is where you can view all the recorded expenses of the association. You may search a particular recorded expense, using transaction reference number as a search key." & vbCrLf & vbCrLf & "An option to delete a record can be done by right-clicking anywhere in a row of a particular record to be deleted."
        End If

        ' Parallel in wording to the Delete Billing topic. Only the window name and the menu
        ' caption differ.
        If e.Node.Name = "Node_Delete_Expense" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "DELETE EXPENSE" & vbCrLf & vbCrLf & "To delete an expense record of the association, on the data-grid-view of EXPENSES window, right-click anywhere in a row of a particular expense record that will be deleted, the dropdown menu will appear, click the DELETE EXPENSE menu, AlbeLia® will delete that particular expense record after a password routine." & vbCrLf & vbCrLf & "Not all expenses record are allowed to be deleted. An alert message will appear prohibiting the DELETE EXPENSE action. AlbeLia® will suggest an equivalent work around in order to satisfy the purpose of that DELETE EXPENSE action."
        End If

        ' Walks through a single example entry (scrap sales) to show the Particulars, Amount and
        ' Income steps in order.
        If e.Node.Name = "Node_Other_Income" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "OTHER INCOME button" & vbCrLf & vbCrLf & "This is where you can record Other Income of the association such as cash donations, scrap sales, bank interest, ticket sales, and the like." & vbCrLf & vbCrLf & "For example, suppose the association has just sold scrap materials or equipment, to record this particular other income, just type a short description in the Particulars textbox, let us say, scrap sales, type the amount in the Amount textbox, and press the Income button, and confirm to proceed, an alert message will be displayed, confirming that a new Other Income transaction, has been successfully recorded to the database." & vbCrLf & vbCrLf & "All the recorded Other Income of the association are displayed in a data-grid-view. You may search a particular recorded Other Income, using transaction reference number as a search key." & vbCrLf & vbCrLf & "An option to delete a record can be done by right-clicking anywhere in a row of a particular record to be deleted."
        End If

        ' The shortest of the delete topics, with no workaround paragraph, unlike the billing and
        ' expense ones.
        If e.Node.Name = "Node_Delete_Other_Income" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "DELETE OTHER INCOME" & vbCrLf & vbCrLf & "To delete an other income record of the association, on the data-grid-view of OTHER INCOME window, right-click anywhere in a row of a particular Other Income record that will be deleted, the dropdown menu will appear, click the DELETE OTHER INCOME menu, AlbeLia® will delete that particular other income record after a password routine."
        End If

        ' Parent topic for the two report topics below. It summarises both the Notepad export and
        ' the spreadsheet export.
        If e.Node.Name = "Node_Financial_Report" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "FINANCIAL REPORT button" & vbCrLf & vbCrLf & "This is where you can generate and view a detailed Financial Report of the association on a specific period of choice. The Financial Report can be exported to Notepad file for printing purposes." & vbCrLf & vbCrLf & "Another report that can be generated is the list of all transaction record that transpired within a specific period of choice. The report is in spreadsheet format and can be exported to an Excel file for reference purposes."
        End If

        ' The formula in this text gives, for example, collected 10000 plus other income 500,
        ' minus advance used 200, incentive used 300, discount 100 and expenses 6000, leaving 3900
        ' as the Total Outstanding Balance. The string ends with a trailing line break.
        If e.Node.Name = "Node_Generate_Financial_Report" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "GENERATE FINANCIAL REPORT button" & vbCrLf & vbCrLf & "This is where you can generate and view a detailed financial report of the association on a specific period of choice. This report contains the following information and each is supported with per unit transaction details:" & vbCrLf & " " & vbCrLf & "Total Bills Payment Not Yet Collected" & vbCrLf & "Total Bills Payment Collected" & vbCrLf & "Total Expenses" & vbCrLf & "Total Officer Monthly Incentive Used" & vbCrLf & "Total Officer Monthly Incentive Unused" & vbCrLf & "Total Advance Payment Used" & vbCrLf & "Total Advance Payment Unused" & vbCrLf & "Total Discount Given" & vbCrLf & "Total Other Income" & vbCrLf & vbCrLf & "The bottom line of the report is the Total Outstanding Balance. The Total Outstanding Balance is the total remaining money that the association has on the chosen period range." & vbCrLf & " " & vbCrLf & "The formula in getting the Total Outstanding Balance is:" & vbCrLf & vbCrLf & "Total Bills Payment Collected " & vbCrLf & "plus: Total Other Income " & vbCrLf & "minus: Total Advance Payment Used" & vbCrLf & "minus: Total Officer Monthly Incentive Used " & vbCrLf & "minus: Total Discount Given" & vbCrLf & "minus: Total Expenses" & vbCrLf & vbCrLf & "The Financial Report can be exported to Notepad file for printing purposes." & vbCrLf
        End If

        ' Lists fifteen transaction types, one per line. A line holding a single space separates
        ' the list from the closing paragraph, and the string ends with a line break.
        If e.Node.Name = "Node_Generate_All_Transaction" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "GENERATE ALL TRANSACTION RECORD button" & vbCrLf & vbCrLf & "This is where you can generate and view a list of all transaction that transpired on every unit within a specific period of choice. This report contains the following transaction details:" & vbCrLf & vbCrLf & "Advance Payment" & vbCrLf & "Discount" & vbCrLf & "Electricity bill" & vbCrLf & "Electricity Connection Fee bill" & vbCrLf & "Expenses" & vbCrLf & "Membership Fee bill" & vbCrLf & "Monthly Dues bill" & vbCrLf & "New Tenant Fee bill" & vbCrLf & "Officer Monthly Incentive" & vbCrLf & "Other income" & vbCrLf & "Others bill" & vbCrLf & "Parking Fee bill" & vbCrLf & "Payment" & vbCrLf & "Water bill" & vbCrLf & "Water Connection Fee bill" & vbCrLf & " " & vbCrLf & "The report is in spreadsheet format and can be exported to an Excel file for reference purposes. You may search a particular recorded transaction, using transaction reference number as a search key." & vbCrLf
        End If

        ' Lists twenty-two numbered entries. Most have a topic of their own among the node names
        ' handled below.
        If e.Node.Name = "Node_Generate" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "GENERATE button" & vbCrLf & vbCrLf & "This is AlbeLia® feature-rich button where you can GENERATE automated task to record or retrieve set of information in the cloud database such as:" & vbCrLf & vbCrLf & "1. Monthly Recurring Bills, Incentive button " & vbCrLf & "2. Membership Fee Bill button" & vbCrLf & "3. New Tenant Fee Bill button" & vbCrLf & "4. Vehicles for Pay Parking button" & vbCrLf & "5. Billing Statement (to file) button" & vbCrLf & "6. Statement of Account (to file) button" & vbCrLf & "7. Billing Statement (to screen) button" & vbCrLf & "8. Statement of Account (to screen) button" & vbCrLf & "9. Billing Statement (E-mail) button" & vbCrLf & "10. Memorandum (E-mail) button" & vbCrLf & "11. Owner Profile button" & vbCrLf & "12. Tenant Profile button" & vbCrLf & "13. Unit Owner-Tenant History button" & vbCrLf & "14. Previous Water Meter Reading button" & vbCrLf & "15. Previous Electricity Meter Reading button" & vbCrLf & "16. Gross Expenses Summary button" & vbCrLf & "17. Gross Income Summary button" & vbCrLf & "18. AlbeLia® Subscription History button" & vbCrLf & "19. Officer Incentive History button" & vbCrLf & "20. Total Cash Received button" & vbCrLf & "21. Collection Summary button" & vbCrLf & "22. Collectibles Summary button"
        End If

        ' Uses vbTab to indent each paragraph, the pattern shared by the per-button topics that
        ' follow under the generate topic.
        If e.Node.Name = "Node_Monthly" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Monthly Recurring Bills, Incentive button" & vbCrLf & vbCrLf & vbTab & "If activated in the Preferences, this button will generate monthly recurring bills such as Monthly Dues and Monthly Parking Fee to all active homeowner for every succeeding month. This will generate also Officer Monthly Incentive to all incumbent officer of the association for every succeeding month. Every press of this button will add new bill for a month succeeding the one that was already billed all the way up to the current month." & vbCrLf & vbTab & "A message will appear notifying the user that all Monthly Recurring Bills and Incentives are already updated."
        End If

        ' Two tab-indented paragraphs: what the button generates and the message the user then
        ' sees.
        If e.Node.Name = "Node_Membership" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Membership Fee Bill button" & vbCrLf & vbCrLf & vbTab & "If activated in the Preferences, this button will generate one-time Membership Fee bill to all members of the association who is not yet billed with the one-time Membership Fee." & vbCrLf & vbTab & "A message will appear notifying the user that all new unit owner are already billed with one-time Membership Fee."
        End If

        ' Same two-paragraph shape as the Membership Fee topic, with the wording changed for
        ' tenants.
        If e.Node.Name = "Node_New" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "New Tenant Fee Bill button" & vbCrLf & vbCrLf & vbTab & "If activated in the Preferences, this button will generate one-time New Tenant Fee bill to all active members of the association who has new tenant renting the property." & vbCrLf & vbTab & "A message will appear notifying the user that all unit owner that has a new tenant are already billed with one-time New Tenant Fee."
        End If

        ' A single tab-indented paragraph, since this button only produces a list and gives no
        ' confirmation message.
        If e.Node.Name = "Node_Vehicles" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Vehicles for Pay Parking button" & vbCrLf & vbCrLf & vbTab & "If activated in the Preferences, this button will generate a list of homeowner who has enrolled vehicles for Monthly Pay Parking."
        End If

        ' The four statement topics from here on differ only in the statement type and in whether
        ' the output goes to a file or to the screen.
        If e.Node.Name = "Node_Billing_File" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Billing Statement (to file) button" & vbCrLf & vbCrLf & vbTab & "This button will generate a current Billing Statement for all selected unit and save into a file in local PC hard drive for printing and distribution purposes."
        End If

        ' File variant of the Statement of Account topic. Its wording matches the Billing
        ' Statement file topic above apart from the statement name.
        If e.Node.Name = "Node_Statement_File" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Statement of Account (to file) button" & vbCrLf & vbCrLf & vbTab & "This button will generate a current Statement of Account for all selected unit and save into a file in local PC hard drive for printing and distribution purposes."
        End If

        ' Screen variant, which replaces the file-saving sentence with display on the monitor.
        If e.Node.Name = "Node_Billing_Screen" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Billing Statement (to screen) button" & vbCrLf & vbCrLf & vbTab & "This button will generate a current Billing Statement for all selected unit and display into a local PC monitor for viewing purposes."
        End If

        ' Screen variant for the Statement of Account. This is the last of the four statement
        ' topics.
        If e.Node.Name = "Node_Statement_Screen" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Statement of Account (to screen) button" & vbCrLf & vbCrLf & vbTab & "This button will generate a current Statement of Account for all selected unit and display into a local PC monitor for viewing purposes."
        End If

        ' The text states a five-second interval between emails and a local copy. These describe
        ' behaviour elsewhere and are not performed here.
        If e.Node.Name = "Node_Billing_Email" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Billing Statement (E-mail) button" & vbCrLf & vbCrLf & vbTab & "This button will generate a current Billing Statement for all selected unit and send it through email for billing purposes. The GMail Account and its corresponding App Password that is saved in the Preferences is the sender email address. The interval time for sending of email per account is set to 5 seconds. In order for the association to have a copy of Billing Statement that is send via email, a duplicate copy is save in the local PC simultaneous with the sending of email."
        End If

        ' Shares the sender, interval and local-copy sentences with the Billing Statement email
        ' topic. It adds the memo reference numbering and ends with a line break.
        If e.Node.Name = "Node_Memo" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Memorandum (E-mail) button" & vbCrLf & vbCrLf & vbTab & "This button will allow user to compose a MEMORANDUM and send it to all selected unit through email. The GMail Account and its corresponding App Password that is saved in the Preferences is the sender email address. The interval time for sending of email per account is set to 5 seconds. In order for the association to have a copy of the MEMO that is send via email, a duplicate copy is save in the local PC simultaneous with the sending of email. The MEMO reference number is auto-increment which is generated by AlbeLia®." & vbCrLf
        End If

        ' The three profile topics here and below share one sentence pattern; only the data named
        ' differs.
        If e.Node.Name = "Node_Owner" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Owner Profile button" & vbCrLf & vbCrLf & vbTab & "This button will generate owner profile data for all selected unit and display into a local PC monitor for viewing purposes."
        End If

        ' Tenant version of the Owner Profile topic, with the same single tab-indented sentence.
        If e.Node.Name = "Node_Tenant" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Tenant Profile button" & vbCrLf & vbCrLf & vbTab & "This button will generate tenant profile data for all selected unit and display into a local PC monitor for viewing purposes."
        End If

        ' History version of the profile topics, covering past and present records per unit.
        If e.Node.Name = "Node_Owner_Tenant" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Unit Owner-Tenant History button" & vbCrLf & vbCrLf & vbTab & "This button will generate Owner-Tenant History data for all selected unit and display into a local PC monitor for viewing purposes."
        End If

        ' The two meter-reading topics differ only in the utility named.
        If e.Node.Name = "Node_Water" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Previous Water Meter Reading button" & vbCrLf & vbCrLf & vbTab & "This button will generate Previous Water Meter Reading data for all selected unit and display into a local PC monitor for viewing purposes."
        End If

        ' Electricity version of the Previous Water Meter Reading topic above.
        If e.Node.Name = "Node_Electricity" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Previous Electricity Meter Reading button" & vbCrLf & vbCrLf & vbTab & "This button will generate Previous Electricity Meter Reading data for all selected unit and display into a local PC monitor for viewing purposes."
        End If

        ' By the formula shown, expenses 6000 plus discount 100, incentive used 300 and advance
        ' used 200 give a Total Gross Expenses of 6600.
        If e.Node.Name = "Node_Generate_Expenses" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Gross Expenses Summary button" & vbCrLf & vbCrLf & vbTab & "This button will generate Gross Expenses Summary of the association in a specific period of choice and display into a local PC monitor for viewing purposes. The formula used in getting the Total Gross Expenses is:" & vbCrLf & vbCrLf & vbTab & "Total Expenses" & vbCrLf & vbTab & "plus: Total Discount Given" & vbCrLf & vbTab & "plus: Total Officer Monthly Incentive Used" & vbCrLf & vbTab & "plus: Total Advance Payment Used"
        End If

        ' By the formula shown, bills collected 10000 plus other income 500 give a Total Gross
        ' Income of 10500.
        If e.Node.Name = "Node_Income" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Gross Income Summary button" & vbCrLf & vbCrLf & vbTab & "This button will generate Gross Income Summary of the association in a specific period of choice and display into a local PC monitor for viewing purposes. The formula used in getting the Total Gross Income is:" & vbCrLf & vbCrLf & vbTab & "Total Bills Payment Collected " & vbCrLf & vbTab & "plus: Total Other Income"
        End If

        ' A single tab-indented sentence naming the subscription payment history report.
        If e.Node.Name = "Node_Subscription" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "AlbeLia® Subscription History button" & vbCrLf & vbCrLf & vbTab & "This button will generate AlbeLia® Subscription Payment History data of the association in a specific period of choice and display into a local PC monitor for viewing purposes."
        End If

        ' The period-of-choice wording matches the other report topics. The data is limited to the
        ' selected units.
        If e.Node.Name = "Node_Officer" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Officer Incentive History button" & vbCrLf & vbCrLf & vbTab & "This button will generate Officer Incentive History data for all selected unit in a specific period of choice and display into a local PC monitor for viewing purposes."
        End If

        ' By the formula shown, collected 10000 plus other income 500 plus unused advance 400,
        ' minus discount 100 and incentive used 300, give a Total Cash Received of 10500.
        If e.Node.Name = "Node_Cash" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Total Cash Received button" & vbCrLf & vbCrLf & vbTab & "This button will generate Total Cash Received data from all selected unit in a specific period of choice and display into a local PC monitor for viewing purposes. The formula used in getting the Total Cash Received is:" & vbCrLf & vbCrLf & vbTab & "Total Bills Payment Collected " & vbCrLf & vbTab & "plus: Total Other Income" & vbCrLf & vbTab & "plus: Total Advance Payment Unused" & vbCrLf & vbTab & "minus: Total Discount Given" & vbCrLf & vbTab & "minus: Total Officers Monthly Incentive Used"
        End If

        ' States only that a grand total is computed, with no formula lines, unlike the
        ' neighbouring summary topics.
        If e.Node.Name = "Node_Collection" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Collection Summary button" & vbCrLf & vbCrLf & vbTab & "This button will generate Total Collection Summary from all selected unit in a specific period of choice and display into a local PC monitor for viewing purposes. The Grand Total Collection will be computed by AlbeLia®."
        End If

        ' By the formula shown, bills not yet collected 2500 minus unused advance 400 give a Grand
        ' Total Collectibles of 2100.
        If e.Node.Name = "Node_Collectibles" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "Collectibles Summary button" & vbCrLf & vbCrLf & vbTab & "This button will generate Collectibles Summary from all selected unit in a specific period of choice and display into a local PC monitor for viewing purposes. The Grand Total Collectibles will be computed by AlbeLia®. The formula used in getting the Grand Total Collectibles is:" & vbCrLf & vbCrLf & vbTab & "Total Bills Payment Not Yet Collected " & vbCrLf & vbTab & "minus: Total Advance Payment Unused"
        End If

        ' Repeats the fee descriptions of the Optional Transaction topic in a separate literal
        ' with different wording, so edits to one do not carry over to the other.
        If e.Node.Name = "Node_Preferences" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "PREFERENCES button" & vbCrLf & vbCrLf & "This button will allow subscribers to set the profile information of the association and the preferred transactions, rates and amounts. The number of units included in the association is preset by AlbeLia® to 100, this figure can be modified during subscription payment transaction." & vbCrLf & vbCrLf & "The Administrator password created upon sign-up will be shown in a textbox but can not be edited or changed. There is only one password. This password is use to sign-in, to access the preferences data, and to delete records in the cloud database. If the association forgot this password, a forgot password button is available during sign-in, once this button is pressed, AlbeLia® will send an email containing the password to an email address which is also the username. It is very important to use a valid email address upon sign-up because this is the only gateway to access the association records in AlbeLia® cloud database. " & vbCrLf & vbCrLf & "There are also empty textboxes where the user can type the name of association, a GMail Account and its corresponding App Password (this is the sender email address of the association), and the officer monthly incentive amount (if the -Not applicable- checkbox is not ticked). These inputs can be modified any time in the future." & vbCrLf & vbCrLf & "There are also checkboxes and radiobuttons to select the type of bills that will be billed to the homeowners, and empty textboxes to type the preferred rate and amount of the bill selected, such as:" & vbCrLf & vbCrLf & vbTab & "MEMBERSHIP FEE. This is a one-time non-refundable membership fee, for every new owner of the property. This will go to the association reserve fund. Some homeowner associations, agreed on a fixed amount for the MEMBERSHIP FEE, others, based the amount on per square meter of property area." & vbCrLf & vbCrLf & vbTab & "MONTHLY DUES. This is intended for insuring security and order of the community, including maintenance of streetlights, CCTV, roads, gutters, sidewalks, drainage, wastewater treatment lagoon, trees trimming, common swimming pool, covered court, function rooms, elevators, and other expenses that include office supplies and equipment, security agency services, software subscription fee to keep track and maintain all the billings, expenses and financial records of the  association. Some homeowner associations,agreed on a fixed amount for the MONTHLY DUES, others, based the amount on per square meter of property area." & vbCrLf & vbCrLf & vbTab & "WATER RATE, WATER MINIMUM FEE, WATER CONNECTION FEE. These fees and rate are needed, if the association has their own water system, like deepwell and water tank. Or resell to the homeowner the water supplied by the local water utility. The amount will be similar or at least near to the rate, of water utility in the area. The MINIMUM FEE is an agreed fixed amount to be collected, if ever the actual consumption is lesser than this amount. The CONNECTION FEE is an agreed one-time amount to be collected, to cover the expenses of implementing the connection, such as the water meter device and the plumbing works." & vbCrLf & vbCrLf & vbTab & "ELECTRICITY RATE, ELECTRICITY MINIMUM FEE, ELECTRICITY CONNECTION FEE. These fees and rate are needed, if the association has their own standby backup power generator. Or resell to the homeowner the electricity supplied by the local power utility. Nowadays, a so-called multi-tariff kWHr metering device already existed. This metering device can monitor and read separately, both normal power which is coming from the local power utility company, and emergency power which is generated by the association own power generator, thus, it gives the association an opportunity, to bill the homeowners separately with the generated power, of the standby generator during power outage. The rate will be similar, or at least near to the rate of power utility in the area. The MINIMUM FEE, is an agreed fixed amount to be collected, if ever the actual consumption is lesser than this amount. The CONNECTION FEE is an agreed one-time amount, to be collected to cover the expenses of implementing the connection, such as the electricity meter device and the electrical works." & vbCrLf & vbCrLf & vbTab & "NEW TENANT FEE. This fee is collected from a homeowner, whose property is generating an income through tenant rentals, like Air BnB, Agoda, Booking.com, Homestay and the like. This one-time fee is collected for every new tenant. Some homeowner associations, based the New Tenant Fee, on a percentage of rental amount, others, based the amount on per square meter of property area." & vbCrLf & vbCrLf & vbTab & "MONTHLY PARKING FEE. There are subdivisions utilize some parts of the road as fee parking areas, for homeowner whose own parking area, can no longer accommodate their number of vehicles. The monthly rate is collected per vehicle." & vbCrLf & vbCrLf & vbTab & "OTHER FEES. This is intended if the association has other agreed fee that is not mentioned above." & vbCrLf & vbCrLf & vbCrLf & "And finally, there is a Save or Update button to record the PREFERENCES into the cloud database."
        End If

        ' A short single paragraph; the log it describes is kept outside this form.
        If e.Node.Name = "Node_Log" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "LOG button" & vbCrLf & vbCrLf & "All transaction to AlbeLia® cloud database performed by subscriber is logged accordingly using the date, time and type of transaction. This button will allow user to search and view a particular log."
        End If

        ' This is the last name compared. After it the handler ends, so any other node name leaves
        ' the label and text from the earlier selection.
        If e.Node.Name = "Node_Help" Then
            Label_node.Text = e.Node.Name
            RichTextBox_Help.Text = "HELP button" & vbCrLf & vbCrLf & "This button will allow user to view detailed explanation of AlbeLia® features, the formula use in the computation and a guide how to use this superb application software intended for a typical Filipino-style homeowner association."
        End If

    End Sub

    ''' <summary>
    ''' Stores whatever the rich text box and Label_node hold at the moment of the click. The pair
    ''' usually comes from the last AfterSelect, so saving while a node is selected records that
    ''' node's text under its name.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button_Save_Help.Click

        Try

            ' Open is called only when the state is Closed, because opening a connection that is
            ' already open raises an error.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' Writes one row per click with status 'kb_help', the marker the search query filters
            ' on. Backslashes are doubled before apostrophes are doubled, so "C:\x" becomes
            ' "C:\\x" and "owner's" becomes "owner''s" inside the literal. Nothing checks for an
            ' existing row, so saving the same node twice stores two rows, and both match later
            ' searches.
            ExecuteNonQuery("insert into " & TableName7 & "(status,help_text,help_node) values ('kb_help','" & RichTextBox_Help.Text.Replace("\", "\\").Replace("'", "''") & "','" & Label_node.Text.Replace("\", "\\").Replace("'", "''") & "')", connection)

            ' Reached only if ExecuteNonQuery returns without throwing, so the message confirms
            ' that the insert was sent without an error.
            MsgBox("Saved.", vbExclamation, "AlbeLia®")

        Catch ex As Exception
            ' The exception text is shown with a hint about connectivity, and the connection is
            ' closed at once so the next click starts from the Closed state.
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
        Finally
            ' Runs on both the success and the failure path, so the connection is closed every
            ' time the handler exits.
            connection.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fires on every change to the box, including Clear() from the clear button and the apostrophe
    ''' strip in Validating. Emptying the box by any route therefore restores the tree view.
    ''' </summary>
    Private Sub TextBoxSearch_TextChanged(sender As Object, e As EventArgs) Handles TextBoxSearch.TextChanged

        ' Only an empty box counts as cleared. A box holding only spaces keeps the search button
        ' enabled and would search for those spaces.
        If TextBoxSearch.Text = String.Empty Then
            TreeView_Help.Visible = True
            DataGridViewHelp.Visible = False
            RichTextBox_Help.Clear()
            ' Clear() is called first so that any formatting left in the box is dropped before the
            ' guidance text is written.
            RichTextBox_Help.Text = "(you may click your desired help node at the left column to display the help texts)"
            ' Disabling the button keeps an empty term from being sent, which would otherwise
            ' become the pattern '%%' and match every saved row.
            Button_Search_Help.Enabled = False
        Else
            Button_Search_Help.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Looks up saved help rows whose help_text contains the search box text and swaps the tree for
    ''' a result grid when any are found.
    ''' </summary>
    Private Sub Button_Search_Help_Click(sender As Object, e As EventArgs) Handles Button_Search_Help.Click
        ' The wait cursor covers the connection open and the query, which go over the network.
        Me.Cursor = Cursors.WaitCursor

        ' The table is created per search and then handed to the grid as its data source when rows
        ' are found.
        Dim search_data As New DataTable

        Try
            ' Same open-if-closed rule as in the save handler, since the Finally block below
            ' always leaves the connection closed.
            If connection.State = ConnectionState.Closed Then
                connection.Open()
            End If

            ' The term is wrapped as '%term%', so a match can fall anywhere in the text.
            ' Backslashes, underscores and single quotes are escaped, so an underscore typed in
            ' the box matches only itself. The status filter limits results to rows written by the
            ' save button.
            LoadDB("select help_text,help_node from " & TableName7 & " where help_text like '%" & TextBoxSearch.Text.Replace("\", "\\").Replace("_", "\_").Replace("'", "''") & "%' and status='kb_help'", search_data, connection)

            ' The row count of search_data after the query decides which view is shown.
            If search_data.Rows.Count > 0 Then
                ' Clearing the data source first drops the previous result's binding, so the
                ' columns are rebuilt from the new table.
                DataGridViewHelp.DataSource = Nothing
                DataGridViewHelp.DataSource = search_data
                TreeView_Help.Visible = False
                DataGridViewHelp.Visible = True
                ' The help_node column exists because the select names it. Hiding it leaves only
                ' the help text visible in each result row.
                DataGridViewHelp.Columns("help_node").Visible = False
                ' The box is refilled with guidance here, since the tree selection that produced
                ' the earlier text no longer applies while the grid is shown.
                RichTextBox_Help.Text = "(you may click any of the results on the left column to display the full texts)"
            Else
                ' With no match, the tree is brought back so the user can browse topics instead.
                TreeView_Help.Visible = True
                DataGridViewHelp.Visible = False
                ' If this changes the selection, AfterSelect writes that node's text. The message
                ' below is assigned afterwards so that it replaces that text rather than being
                ' replaced by it.
                TreeView_Help.SelectedNode = TreeView_Help.Nodes(0)
                RichTextBox_Help.Text = "...nothing found..."
            End If

            ' Reset on success; the catch path and the line after the Try block reset it as well.
            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' Reset before the message box, so the normal cursor shows while the error dialog is
            ' open.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & " Checking your internet connection may solve the problem.", vbExclamation, "AlbeLia®")
            connection.Close()
        Finally
            ' The grid remains bound to this table. DataTable.Dispose does not remove its rows, so
            ' the CellClick handler can still read the results.
            search_data.Dispose()
            connection.Close()
        End Try

        ' A last reset after the Try block that runs on every path through the handler.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Returns the window to its starting view: empty search box, tree shown and the first node's
    ''' help text displayed.
    ''' </summary>
    Private Sub Button_Clear_Help_Click(sender As Object, e As EventArgs) Handles Button_Clear_Help.Click
        ' If the box held text, clearing it raises TextChanged, which shows the tree, hides the
        ' grid and writes the placeholder text.
        TextBoxSearch.Clear()
        ' Disabled here as well because TextChanged does not fire when the box was already empty,
        ' so its disabling branch would not run.
        Button_Search_Help.Enabled = False
        ' If Introduction is already selected, AfterSelect does not fire, so the handler is called
        ' directly to replace the placeholder text written by TextChanged.
        TreeView_Help.SelectedNode = TreeView_Help.Nodes(0)
        ' When the first node was not already selected, the assignment above fires AfterSelect and
        ' this direct call runs the handler a second time. Both runs write the same label and
        ' text, so the result is the same.
        TreeView_Help_AfterSelect(TreeView_Help, New TreeViewEventArgs(TreeView_Help.Nodes(0)))
    End Sub

    ''' <summary>
    ''' Shows the full text of the clicked search result and keeps a copy in Help_Text_Ram.
    ''' </summary>
    Private Sub DataGridViewHelp_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridViewHelp.CellClick
        Me.Cursor = Cursors.WaitCursor
        ' The box is cleared before the row check, so a click on the header row leaves it empty.
        RichTextBox_Help.Clear()
        Dim search As New DataTable

        ' Clicks on the column header report RowIndex -1, so only data rows are read.
        If e.RowIndex >= 0 Then
            Dim row As DataGridViewRow
            row = Me.DataGridViewHelp.Rows(e.RowIndex)
            ' The help_text cell is read by column name even though only the visible text column
            ' is shown. A database null converts to an empty string through ToString.
            Me.Help_Text_Ram = row.Cells("help_text").Value.ToString
            RichTextBox_Help.Text = Help_Text_Ram
        End If
        ' Restored once the box has its text. This handler runs no query, so the wait cursor shows
        ' only briefly.
        Me.Cursor = Cursors.Default
    End Sub

End Class
