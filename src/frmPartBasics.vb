Imports System.Data.SqlClient
Imports ADODB
Imports System.Drawing.Color
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Imports System.Int32
Imports System.Object
Imports System.Runtime.InteropServices

''' <summary>
''' Windows Forms screen for one part record in PartBasicData. The form-level recordsets are reused
''' across handlers, and each handler reopens the one it needs through a ConnectCNx call and closes
''' it when done. SelectedPartRecord, mPartID and isNewPart carry the current selection from the
''' list box into Save, Delete and Duplicate. A handler that reads the wrong one of these acts on a
''' different part than the one shown.
''' </summary>
Public Class frmPartBasics

    ''' <summary>
    ''' This recordset is shared by the list fill, the Enter lookup, ShowSelectedPartID, Save,
    ''' Duplicate and Print. ADODB will not open a Recordset that is already open, so every user
    ''' first checks State = 1 (open) and closes it.
    ''' </summary>
    Dim rsParts As ADODB.Recordset = New ADODB.Recordset
    Dim rsCount As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Holds the process steps of the part being deleted. cmdDelete_Click walks it twice: once to
    ''' count the dependent rows and once to delete them.
    ''' </summary>
    Dim rsOPNos As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Holds the source part's ProcessSteps rows while cmdDuplicate_Click copies them to the new
    ''' part.
    ''' </summary>
    Dim rsPFD As ADODB.Recordset = New ADODB.Recordset

    Dim rsOPNos1 As ADODB.Recordset = New ADODB.Recordset
    Dim rsOPNos2 As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' These fields come in pairs for duplication. Each "1" recordset reads the source rows
    ''' read-only. Each "2" recordset is opened empty with WHERE 1=0 and only receives AddNew rows,
    ''' so its last row is always the copy just written.
    ''' </summary>
    Dim rsElements1 As ADODB.Recordset = New ADODB.Recordset
    Dim rsElements2 As ADODB.Recordset = New ADODB.Recordset
    Dim rsCP1 As ADODB.Recordset = New ADODB.Recordset
    Dim rsCP2 As ADODB.Recordset = New ADODB.Recordset
    Dim rsFModes1 As ADODB.Recordset = New ADODB.Recordset
    Dim rsFModes2 As ADODB.Recordset = New ADODB.Recordset
    Dim rsCauses1 As ADODB.Recordset = New ADODB.Recordset
    Dim rsCauses2 As ADODB.Recordset = New ADODB.Recordset
    ''' <summary>
    ''' Backs cmbCustomers. ShowSelectedPartID declares a local of the same name, so that method
    ''' does not touch this field.
    ''' </summary>
    Dim rsCust As ADODB.Recordset = New ADODB.Recordset

    ''' <summary>
    ''' SQL text for the source and target recordsets in cmdDuplicate_Click, rebuilt for every table
    ''' and every operation.
    ''' </summary>
    Dim Query1, Query2 As String
    Dim newPartID As String = ""
    ''' <summary>
    ''' True means Save appends a new PartBasicData row. False means Save edits the row keyed by
    ''' SelectedPartRecord. ShowCMDButtons reads this flag to label the mode and to enable Delete.
    ''' </summary>
    Dim isNewPart As Boolean
    ''' <summary>
    ''' These form-level Excel references are released only by CloseExcelObjects. cmdPrint_Click
    ''' works through locals with the same names.
    ''' </summary>
    Dim ExcelApp As Excel.Application
    Dim ExcelWorkbook As Excel.Workbook
    Dim ExcelWS1 As Excel.Worksheet
    ''' <summary>
    ''' Range endpoints that cmdPrint_Click reuses to build the bordered table and the header row.
    ''' </summary>
    Dim startCell As Excel.Range
    Dim endCell As Excel.Range
    Dim SelectedRange As Excel.Range

    ''' <summary>
    ''' AutoRecordNo of the customer picked in cmbCustomers. It is 0 while the "Select" placeholder
    ''' is chosen.
    ''' </summary>
    Public SelectedCustomerRecord As Integer

    ''' <summary>
    ''' The layout runs before the defaults and the data loads. FillcmbCustomers runs last; its
    ''' SelectedIndex = 0 fires the change handler with the placeholder, which leaves
    ''' SelectedCustomerRecord at 0 and keeps lbl8 as SetDefaults cleared it.
    ''' </summary>
    Private Sub frmPartBasics_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        FormLayouting()
        SetDefaults()
        FilllstParts()
        FillcmbCustomers()
    End Sub

    ''' <summary>
    ''' Places the controls in a chain: lblMain, then lstParts, Panel1, Panel2 and Panel3. Each one
    ''' reads the position or size of the one before it, so the steps must keep this order. Example
    ''' for a form 1000 wide: lblMain and Panel1 are 700 wide, Panel2 is 280 and Panel3 is 224.
    ''' </summary>
    Sub FormLayouting()

        lblMain.Left = 0
        lblMain.Height = 20
        lblMain.Width = Me.Width * 0.7
        lblMain.Text = "Part Description"
        cmdExit.Top = lblMain.Top
        cmdExit.Left = lblMain.Left + lblMain.Width + 5


        lstParts.Top = lblMain.Top + lblMain.Height + 20
        lstParts.Height = MyScreenH * 0.7
        lstParts.Left = lblMain.Left

        Panel1.Top = lstParts.Top
        Panel1.Height = Me.Height * 0.07
        Panel1.Width = Me.Width * 0.7
        Panel1.Left = lstParts.Left + lstParts.Width + 5

        Panel2.Top = Panel1.Top + Panel1.Height + 2
        Panel2.Height = lstParts.Height
        Panel2.Left = Panel1.Left
        Panel2.Width = Panel1.Width * 0.4

        ' This reads Panel3.Width before the resize below, so the header label takes the panel's
        ' earlier width, not the new one.
        lblMainPnl3.Width = Panel3.Width
        Panel3.Top = Panel2.Top
        Panel3.Height = Panel2.Height * 0.4
        Panel3.Left = Panel2.Left + Panel2.Width + 5
        Panel3.Width = Panel2.Width * 0.8
        Panel3.BorderStyle = BorderStyle.None


        ' The help and status label sits under txtF3. Its height is taken from Panel3 after
        ' Panel3's height has been set above.
        lblMsgPanel3.Top = txtF3.Top + txtF3.Height + 20
        lblMsgPanel3.Height = Panel3.Height - 20
        lblMsgPanel3.Left = 5
        lblMsgPanel3.Width = Panel3.Width - 10

        ' The Show and Hide buttons are stacked under the list, and each matches the list's width.
        cmdShow.Top = lstParts.Top + lstParts.Height + 5
        cmdShow.Left = lstParts.Left
        cmdShow.Width = lstParts.Width
        cmdHide.Top = cmdShow.Top + cmdShow.Height + 5
        cmdHide.Left = cmdShow.Left
        cmdHide.Width = cmdShow.Width

        ' The duplicate options panel stays hidden until cmdShowPanel_Click brings it forward.
        pnlDuplicate.Visible = False

        ' These reference values equal the designer size of the Panel2 input boxes, 140 by 22.
        Const refWidth As Integer = 140
        Const refHeight As Integer = 22


        Dim ctrl As Control
        ' Scales every TextBox, DateTimePicker and ComboBox placed directly in Panel2 with integer
        ' division. Example: refScreenWidth 1366 and MyScreenW 1920 give 140*1920\1366 =
        ' 268800\1366 = 196. Controls in Panel3 keep their designer size.
        For Each ctrl In Panel2.Controls
            If TypeOf ctrl Is TextBox OrElse TypeOf ctrl Is DateTimePicker OrElse TypeOf ctrl Is ComboBox Then
                ctrl.Width = (refWidth * MyScreenW) \ refScreenWidth
                ctrl.Height = (refHeight * MyScreenH) \ refScreenHeight
            End If
        Next

    End Sub

    ''' <summary>
    ''' Puts the screen into new-record mode with no part selected. It also sets both dates to today
    ''' in the DateForm pattern, shows the list, writes the help text in the second language and
    ''' makes full duplication the default choice.
    ''' </summary>
    Sub SetDefaults()
        SelectedPartRecord = 0
        mPartID = ""
        isNewPart = True
        ShowCMDButtons()


        dtKeyDate.Format = DateTimePickerFormat.Custom
        dtKeyDate.CustomFormat = DateForm
        dtKeyDate.Value = Date.Today

        dtOriginDate.Format = DateTimePickerFormat.Custom
        dtOriginDate.CustomFormat = DateForm
        dtOriginDate.Value = Date.Today

        lblMsgPanel3.Text = ""

        lstParts.Visible = True
        cmdShow.Enabled = False
        cmdHide.Enabled = True


        ' Values of SecondLanguageOption outside 0 to 3 match no Case, so the label keeps the
        ' empty text set just above.
        Select Case SecondLanguageOption

            Case 0
                lblMsgPanel3.Text = " "

            Case 1 ' Hindi
                lblMsgPanel3.Text = "यहाँ, आपको उस भाग के बारे में प्रारंभिक जानकारी दर्ज करनी होगी जिसके लिए आप PFD, कंट्रोल प्लान और FMEA तैयार करना चाहते हैं। यही जानकारी अन्य स्क्रीन पर भी दिखाई देगी। आप सेटिंग्स में जाकर भाषा बदल सकते हैं।"


            Case 2 ' Punjabi
                lblMsgPanel3.Text = "ਇੱਥੇ, ਤੁਹਾਨੂੰ ਉਸ ਹਿੱਸੇ ਬਾਰੇ ਮੁੱਢਲੀ ਜਾਣਕਾਰੀ ਦਰਜ ਕਰਨ ਦੀ ਲੋੜ ਹੈ ਜਿਸ ਲਈ ਤੁਸੀਂ PFD, ਕੰਟਰੋਲ ਪਲਾਨ ਅਤੇ FMEA ਤਿਆਰ ਕਰਨਾ ਚਾਹੁੰਦੇ ਹੋ। ਇਹੀ ਜਾਣਕਾਰੀ ਦੂਜੀਆਂ ਸਕ੍ਰੀਨਾਂ ਤੇ ਦਿਖਾਈ ਦੇਵੇਗੀ। ਤੁਸੀਂ ਸੈਟਿੰਗਾਂ  ਵਿੱਚ ਭਾਸ਼ਾ ਬਦਲ ਸਕਦੇ ਹੋ।"

            Case 3  ' Tamil
                lblMsgPanel3.Text = "இங்கே, நீங்கள் PFD, Contrl Plan மற்றும் FMEA ஆகியவற்றைத் தயாரிக்க விரும்பும் பகுதி பற்றிய ஆரம்பத் தகவலை உள்ளிட வேண்டும். அதே தகவல் மற்ற திரைகளிலும் தோன்றும். நீங்கள் அமைப்புகள் இல் மொழியை மாற்றலாம்."


        End Select

        ' Clears the customer summary box, which the combo handler and ShowSelectedPartID fill
        ' later.
        lbl8.Text = ""

        ' RB2 is the default, so Proceed copies all documents unless the user picks RB1.
        RB2.Checked = True

    End Sub

    ''' <summary>
    ''' Show and Hide toggle each other: the button for the current state is disabled, so only the
    ''' opposite action can be clicked.
    ''' </summary>
    Private Sub cmdShow_Click(sender As Object, e As EventArgs) Handles cmdShow.Click
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        lstParts.Visible = True
    End Sub

    Private Sub cmdHide_Click(sender As Object, e As EventArgs) Handles cmdHide.Click
        cmdShow.Enabled = True
        cmdHide.Enabled = False
        lstParts.Visible = False
    End Sub

    ''' <summary>
    ''' Reloads the whole Customers table into the combo. The first entry is a plain "Select" string
    ''' and each customer becomes a CustomerItemWithTag. rsCust is left open after the loop. The
    ''' next call closes it before reopening.
    ''' </summary>
    Sub FillcmbCustomers()
        If rsCust.State = 1 Then rsCust.Close()

        ConnectCN8()
        Dim sqlCustomers As String = "SELECT * FROM Customers"
        rsCust.Open(sqlCustomers, CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        ' With no customers the method returns before Items.Clear. Any earlier items stay, and the
        ' DropDownStyle is not changed.
        If rsCust.RecordCount = 0 Then Exit Sub

        rsCust.MoveFirst()

        ' Populate the ComboBox with CustomerItemWithTag items
        cmbCustomers.Items.Clear()
        ' The placeholder at index 0 is why Save writes customer fields only when SelectedIndex >
        ' 0.
        cmbCustomers.Items.Add("Select")
        Do While Not rsCust.EOF
            Dim Name As String = rsCust.Fields("Name").Value.ToString()
            Dim Location As String = rsCust.Fields("Location").Value.ToString()
            Dim SCode As String = rsCust.Fields("SCode").Value.ToString()
            ' CInt throws on a DBNull AutoRecordNo. There is no Try here, so the exception reaches
            ' the caller, which is Form Load.
            Dim AutoRecordNo As Integer = CInt(rsCust.Fields("AutoRecordNo").Value)

            ' Create a new CustomerItemWithTag object
            Dim MyItem As New CustomerItemWithTag(Name, Location, SCode, AutoRecordNo)

            ' Add the CustomerItemWithTag to the ComboBox
            cmbCustomers.Items.Add(MyItem)

            rsCust.MoveNext()
        Loop
        ' DropDownList blocks free typing, so the selection is always the placeholder or a real
        ' customer item.
        cmbCustomers.DropDownStyle = ComboBoxStyle.DropDownList

        ' Set the default value
        If cmbCustomers.Items.Count > 0 Then
            ' Setting the index fires cmbCustomers_SelectedIndexChanged, which sees "Select" and
            ' resets SelectedCustomerRecord to 0.
            cmbCustomers.SelectedIndex = 0
            cmbCustomers.Enabled = True
        Else
            cmbCustomers.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Copies the chosen customer into SelectedCustomerRecord and the shared MyCustName,
    ''' MyCustLocation and MyCustSCode, which Save later writes to the part row. Choosing the
    ''' placeholder resets only the record number; the MyCust values keep what they held before.
    ''' </summary>
    Private Sub cmbCustomers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCustomers.SelectedIndexChanged
        If cmbCustomers.SelectedIndex < 0 Then Exit Sub

        ' CustomerItemWithTag.ToString returns Name, so a customer whose name is exactly "Select"
        ' is treated like the placeholder.
        Dim selectedCustomer As String = cmbCustomers.SelectedItem.ToString()
        If selectedCustomer = "Select" Then
            SelectedCustomerRecord = 0
            Exit Sub
        End If
        ' The placeholder string has already returned above, so this cast only sees
        ' CustomerItemWithTag items.
        Dim cCust As CustomerItemWithTag = CType(cmbCustomers.SelectedItem, CustomerItemWithTag)

        If Not cCust Is Nothing Then
            SelectedCustomerRecord = cCust.AutoRecordNo
            MyCustName = cCust.Name
            MyCustLocation = cCust.Location
            MyCustSCode = cCust.SCode

            ' Example: Name ABC, Location Pune and SCode C01 show as four lines: "ABC", "Location:
            ' ", "Pune; " and " S.Code : C01".
            lbl8.Text = MyCustName + vbCrLf + "Location: " + vbCrLf + MyCustLocation + "; " + vbCrLf + " S.Code : " + MyCustSCode

        End If


    End Sub

    ''' <summary>
    ''' Rebuilds lstParts from PartBasicData sorted by PartID. Each entry keeps its AutoRecordNo so
    ''' a later selection can load the row by key. It closes CN1 and rsParts before and after the
    ''' load, and Save, Delete and Duplicate call it to refresh the list.
    ''' </summary>
    Public Sub FilllstParts()
        Try
            ' CN1 is closed first so ConnectCN1 always starts from a closed connection.
            If CN1.State = 1 Then
                CN1.Close()

            End If
            If rsParts.State = 1 Then
                rsParts.Close()
            End If

            ConnectCN1()

            QueryString = "SELECT AutoRecordNo, PartID FROM PartBasicData ORDER BY PartID"

            rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' Clear the ListBox
            lstParts.Items.Clear()
            If rsParts.RecordCount > 0 Then
                rsParts.MoveFirst()
                ' Loop through the recordset and add items to the lstParts ListBox using ListBoxItemWithTag
                While Not rsParts.EOF
                    ' Rows with a null PartID are left out, so the list can hold fewer items than
                    ' RecordCount.
                    If Not IsDBNull(rsParts.Fields("PartID").Value) Then
                        Dim PartID As String = rsParts.Fields("PartID").Value.ToString()
                        Dim AutoRecordNo As Integer = CInt(rsParts.Fields("AutoRecordNo").Value)
                        ' Create a new ListBoxItemWithTag
                        Dim item As New ListBoxItemWithTag(PartID, AutoRecordNo)
                        ' Add the item to the ListBox
                        lstParts.Items.Add(item)
                    End If
                    rsParts.MoveNext()
                End While
            End If

            If rsParts.State = 1 Then
                rsParts.Close()
            End If
            If CN1.State = 1 Then CN1.Close()

        Catch ex As Exception
            ' On an error the list keeps whatever was added before the failure.
            MessageBox.Show("Error: " + ex.Message)
        End Try

    End Sub

    Private Sub gridParts_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs)
        Try
            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                If (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected Then
                    Dim backgroundSelectionBrush As Brush = New SolidBrush(Color.White)
                    e.Graphics.FillRectangle(backgroundSelectionBrush, e.CellBounds)
                    If e.Value IsNot Nothing Then
                        Dim cellText As String = String.Format("{0:0.000}", e.Value)
                        e.Graphics.DrawString(cellText, e.CellStyle.Font, Brushes.Black, e.CellBounds.Left + 2, e.CellBounds.Top + 2)
                    End If

                    ' Draw a black border around the cell
                    Using borderPen As New Pen(Color.Black)
                        e.Graphics.DrawRectangle(borderPen, New Rectangle(e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Width - 1, e.CellBounds.Height - 1))
                    End Using
                    e.Handled = True   'Setting e.Handled to True tells the DataGridView that we've handled the painting, and it won't call the default painting routine.
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Error: " + ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Pressing Enter in the Part ID box loads the part whose PartID exactly matches the trimmed
    ''' text. It does not change isNewPart or the buttons. If no row matches, the form stays
    ''' unchanged and rsParts and CN1 remain open.
    ''' </summary>
    Private Sub txtPartID_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPartID.KeyPress
        Try
            ' "=" groups from the left here: KeyChar is compared with Chr(13) (Enter) first, and
            ' that Boolean is then compared with True.
            If e.KeyChar = Chr(13) = True Then

                mPartID = Trim(txtPartID.Text)
                If rsParts.State = 1 Then
                    rsParts.Close()
                    If CN1.State = 1 Then
                        CN1.Close()
                    End If

                End If

                ConnectCN1()

                ' Single quotes are doubled so the ID stays inside the SQL literal. Example:
                ' O'Ring becomes O''Ring.
                QueryString = "SELECT * FROM PartBasicData" & " WHERE PartID = '" & Replace(mPartID, "'", "''") & "'"
                rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                If rsParts.EOF Then Exit Sub

                rsParts.MoveFirst()
                ' Only the key is kept here. ShowSelectedPartID reopens the row by AutoRecordNo
                ' and closes rsParts itself, so the Close below finds it already closed.
                SelectedPartRecord = rsParts.Fields("AutoRecordNo").Value
                ShowSelectedPartID()
                If rsParts.State = 1 Then
                    rsParts.Close()
                    If CN1.State = 1 Then CN1.Close()
                End If
                e.Handled = True

            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")

        End Try
    End Sub

    ''' <summary>
    ''' Loads the row keyed by SelectedPartRecord into the controls. It returns at once for 0. After
    ''' ClearBoxes, each control is filled only when its field is neither null nor empty, so missing
    ''' values stay blank. It also looks up the customer's SCode for lbl8. cmbCustomers is not moved
    ''' to this customer, so Save rewrites Customer only if the user picks one again.
    ''' </summary>
    Sub ShowSelectedPartID()
        Try
            If SelectedPartRecord = 0 Then Exit Sub
            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()

            End If

            ConnectCN1()

            QueryString = "SELECT * FROM PartBasicData" & " WHERE AutoRecordNo=" & CStr(SelectedPartRecord)
            rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            ' If no row has that key, the boxes keep their old contents and rsParts and CN1 stay
            ' open.
            If rsParts.EOF Then Exit Sub

            rsParts.MoveFirst()
            ClearBoxes()
            ' mPartID is the fallback shown when the stored PartID is null or empty.
            txtPartID.Text = mPartID

            If Not IsDBNull(rsParts.Fields("PartID").Value) Then
                If rsParts.Fields("PartID").Value <> "" Then
                    txtPartID.Text = rsParts.Fields("PartID").Value
                End If
            End If

            If Not IsDBNull(rsParts.Fields("PlantLocation").Value) Then
                If rsParts.Fields("PlantLocation").Value <> "" Then txtLocation.Text = rsParts.Fields("PlantLocation").Value
            End If

            ' Reset first so a part with no customer does not show the previous part's customer.
            MyCustName = ""
            MyCustLocation = ""
            MyCustSCode = ""
            If Not IsDBNull(rsParts.Fields("Customer").Value) Then
                If rsParts.Fields("Customer").Value <> "" Then MyCustName = Trim(rsParts.Fields("Customer").Value)
            End If
            If Not IsDBNull(rsParts.Fields("custPlantLocation").Value) Then
                MyCustLocation = Trim(rsParts.Fields("custPlantLocation").Value)
            End If

            Dim rsCust As New Recordset
            If rsCust.State = 1 Then rsCust.Close()

            ConnectCN8()

            QueryString = "select * from Customers  WHERE Name = '" & Replace(MyCustName, "'", "''") & "'"
            rsCust.Open(QueryString, CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If (rsCust.RecordCount <> 0) Then
                ' Find searches forward from the first matching name for a row with the same
                ' location. No match leaves EOF, and SCode stays empty.
                rsCust.Find("Location='" & MyCustLocation & "'")
                If rsCust.EOF = False Then
                    MyCustSCode = rsCust.Fields("SCode").Value

                Else
                    MyCustSCode = ""
                End If
            Else
                MyCustSCode = ""
            End If
            If rsCust.State = 1 Then rsCust.Close()
            ' This shows three plain lines (name, location, code), without the captions that the
            ' combo handler adds.
            lbl8.Text = MyCustName + vbCrLf + MyCustLocation + vbCrLf + MyCustSCode

            If Not IsDBNull(rsParts.Fields("PartName").Value) Then
                If rsParts.Fields("PartName").Value <> "" Then txtPartName.Text = rsParts.Fields("PartName").Value
            End If
            If Not IsDBNull(rsParts.Fields("PartNo").Value) Then
                If rsParts.Fields("PartNo").Value <> "" Then txtPartNo.Text = rsParts.Fields("PartNo").Value
            End If
            If Not IsDBNull(rsParts.Fields("Model").Value) Then
                If rsParts.Fields("Model").Value <> "" Then txtModel.Text = rsParts.Fields("Model").Value
            End If
            If Not IsDBNull(rsParts.Fields("ModelYear").Value) Then
                If rsParts.Fields("ModelYear").Value <> "" Then txtModelYear.Text = rsParts.Fields("ModelYear").Value
            End If
            If Not IsDBNull(rsParts.Fields("Platform").Value) Then
                If rsParts.Fields("Platform").Value <> "" Then txtPlatform.Text = rsParts.Fields("Platform").Value
            End If
            If Not IsDBNull(rsParts.Fields("DrgNo").Value) Then
                If rsParts.Fields("DrgNo").Value <> "" Then txtDrgNo.Text = rsParts.Fields("DrgNo").Value
            End If
            If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) Then
                If rsParts.Fields("DrgRevNo").Value <> "" Then txtDrgRevNo.Text = rsParts.Fields("DrgRevNo").Value
            End If
            ' A null date keeps the value ClearBoxes just set. It does not keep the previous
            ' part's date.
            If Not IsDBNull(rsParts.Fields("Keydate").Value) Then dtKeyDate.Value = CDate(rsParts.Fields("Keydate").Value)
            If Not IsDBNull(rsParts.Fields("Origindate").Value) Then dtOriginDate.Value = CDate(rsParts.Fields("Origindate").Value)
            If Not IsDBNull(rsParts.Fields("F1").Value) Then
                If rsParts.Fields("F1").Value <> "" Then txtF1.Text = rsParts.Fields("F1").Value
            End If
            If Not IsDBNull(rsParts.Fields("F2").Value) Then
                If rsParts.Fields("F2").Value <> "" Then txtF2.Text = rsParts.Fields("F2").Value
            End If
            If Not IsDBNull(rsParts.Fields("F3").Value) Then
                If rsParts.Fields("F3").Value <> "" Then txtF3.Text = rsParts.Fields("F3").Value
            End If
            If Not IsDBNull(rsParts.Fields("intPartNo").Value) Then
                If rsParts.Fields("intPartNo").Value <> "" Then txtIntPartNo.Text = rsParts.Fields("intPartNo").Value
            End If

            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then CN1.Close()
            End If

        Catch ex As Exception
            MessageBox.Show("Error: " + ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the current mode and enables Delete only in edit mode, so Delete cannot run for a
    ''' record that is not yet saved.
    ''' </summary>
    Sub ShowCMDButtons()

        If isNewPart Then
            lblNEPart.Text = "New Record"
            cmdDelete.Enabled = False
        ElseIf Not isNewPart Then
            lblNEPart.Text = "Edit Mode"
            cmdDelete.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Returns to new-record mode and empties the Panel2 boxes. cmbCustomers is left as it was, and
    ''' the MyCust values are taken from it again, as viewing a part overwrote them.
    ''' </summary>
    Private Sub cmdNew_Click(sender As Object, e As EventArgs) Handles cmdNewPart.Click

        isNewPart = True
        SelectedPartRecord = 0
        mPartID = ""

        ShowCMDButtons()
        ClearBoxes()
        cmbCustomers_SelectedIndexChanged(cmbCustomers, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Saves the form as a new or edited PartBasicData row. Five required fields are checked in
    ''' order, and the first empty one stops with its message. The row is opened by
    ''' SelectedPartRecord, edited in place or added with AddNew, written with UpdateBatch, and then
    ''' the list is refreshed. In new mode SelectedPartRecord is 0, and this same recordset then
    ''' takes the AddNew.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        Try
            If Trim(txtPartID.Text) = "" Then
                MsgBox("Please fill unique Part ID")
                Exit Sub
            End If

            If Trim(txtPartNo.Text) = "" Then
                MsgBox("Please fill Part Number")
                Exit Sub
            End If

            If Trim(txtPartName.Text) = "" Then
                MsgBox("Please fill Part Name")
                Exit Sub
            End If
            If Trim(txtDrgNo.Text) = "" Then
                MsgBox("Please fill Drawing Number")
                Exit Sub
            End If
            If Trim(txtDrgRevNo.Text) = "" Then
                MsgBox("Please fill Drawing Revision Number")
                Exit Sub
            End If

            If rsParts.State = 1 Then rsParts.Close()
            ConnectCN1()
            QueryString = "SELECT * FROM PartBasicData" & " WHERE AutoRecordNo=" & CStr(SelectedPartRecord)
            rsParts.Open(QueryString, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            If rsParts.RecordCount >= 2 Then
                If KeyGenerator.IsStudent Then
                    MsgBox("you cannot add more than 2 parts in Student Version")
                    Exit Sub
                End If
            End If


            ' In edit mode, a changed ID needs confirmation because the same row keeps its
            ' AutoRecordNo and only its PartID text changes.
            If Not isNewPart Then ' Editing existing record
                If Trim(txtPartID.Text) <> Trim(mPartID) Then
                    ' If change in part ID. Confirm are you sure you want to change an ID?
                    englishText = "You have changed PartID. Do you want to update new ID for this part?." + vbCrLf
                    hindiText = "आपने पार्ट आईडी बदल दिया है. क्या आप इस पार्ट  के लिए नई आईडी अपडेट करना चाहते हैं?" + vbCrLf
                    punjabiText = "ਤੁਸੀਂ PartID ਬਦਲ ਦਿੱਤਾ ਹੈ। ਕੀ ਤੁਸੀਂ ਇਸ Part ਲਈ ਨਵੀਂ ਆਈਡੀ ਨੂੰ ਅਪਡੇਟ ਕਰਨਾ ਚਾਹੁੰਦੇ ਹੋ?" + vbCrLf
                    tamilText = "நீங்கள் PartIDயை மாற்றிவிட்டீர்கள். இந்த Part புதிய ஐடியைப் புதுப்பிக்க விரும்புகிறீர்களா?"
                    Dim result As MsgBoxResult
                    ' English always comes first. Options 1 to 3 add a blank line and the second
                    ' language: englishText already ends in vbCrLf, and another one is added
                    ' before the translation.
                    Dim mytext As String = englishText

                    Select Case SecondLanguageOption
                        Case 0
                            mytext = englishText
                        Case 1 ' Hindi
                            mytext = mytext + vbCrLf + hindiText
                        Case 2 ' Punjabi
                            mytext = mytext + vbCrLf + punjabiText
                        Case 3   ' Tamil
                            mytext = mytext + vbCrLf + tamilText
                    End Select

                    result = (MsgBox(mytext, vbYesNo Or vbQuestion, "Confirm ID change"))

                    ' Answering No cancels the whole save. rsParts is left open and is closed at
                    ' its next use.
                    If result = vbNo Then
                        Exit Sub
                    End If
                End If

                ' We are obviously editing the existing record which is selected from list of parts so locate it and edit it.
                If rsParts.RecordCount <> 0 Then rsParts.MoveFirst()
                ' This moves to the row with the selected key, so the field writes below change
                ' that row and not another one.
                rsParts.Find("AutoRecordNo=" & CStr(SelectedPartRecord))
                ' mPartID follows the new ID, so later messages and Delete show the current ID.
                mPartID = Trim(txtPartID.Text)
            ElseIf isNewPart Then ' Adding new part
                mPartID = Trim(txtPartID.Text)
                Dim cmdCheck As New ADODB.Command
                cmdCheck.ActiveConnection = CN1
                cmdCheck.CommandText = "SELECT * FROM PartBasicData WHERE PartID = ?"
                cmdCheck.Parameters.Append(cmdCheck.CreateParameter("PartID", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Math.Max(1, Len(mPartID)), mPartID))
                Dim rsCheck As New ADODB.Recordset
                rsCheck.Open(cmdCheck, , CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                If Not rsCheck.EOF Then
                    ' A record found. So this part already exists.
                    MsgBox("This part ID already exists. Pl enter different part ID (Note: Part ID is unique)")
                    Exit Sub
                End If
            End If

            ' Only a new part gets AddNew. In edit mode the current row found above is
            ' overwritten.
            If isNewPart Then
                rsParts.AddNew()
            End If

            ' Text fields are written only when non-empty. Clearing a box in edit mode leaves the
            ' old database value in place. Both dates are always written, and .Date drops the time
            ' part.
            rsParts.Fields("PartID").Value = Trim(txtPartID.Text)
            If Trim(txtLocation.Text) <> "" Then rsParts.Fields("PlantLocation").Value = Trim(txtLocation.Text)
            ' Customer and custPlantLocation come from the MyCust values set by the combo handler.
            ' They are written only when a real customer is selected, so the placeholder never
            ' overwrites a stored customer.
            If cmbCustomers.SelectedIndex > 0 Then rsParts.Fields("Customer").Value = MyCustName
            If Trim(txtPartName.Text) <> "" Then rsParts.Fields("PartName").Value = Trim(txtPartName.Text)
            If Trim(txtPartNo.Text) <> "" Then rsParts.Fields("PartNo").Value = Trim(txtPartNo.Text)
            If Trim(txtModel.Text) <> "" Then rsParts.Fields("Model").Value = Trim(txtModel.Text)
            If Trim(txtModelYear.Text) <> "" Then rsParts.Fields("ModelYear").Value = Trim(txtModelYear.Text)
            If Trim(txtPlatform.Text) <> "" Then rsParts.Fields("Platform").Value = Trim(txtPlatform.Text)
            If Trim(txtDrgNo.Text) <> "" Then rsParts.Fields("DrgNo").Value = Trim(txtDrgNo.Text)
            If Trim(txtDrgRevNo.Text) <> "" Then rsParts.Fields("DrgRevNo").Value = Trim(txtDrgRevNo.Text)
            rsParts.Fields("Keydate").Value = dtKeyDate.Value.Date
            rsParts.Fields("Origindate").Value = dtOriginDate.Value.Date
            If Trim(txtF1.Text) <> "" Then rsParts.Fields("F1").Value = Trim(txtF1.Text)
            If Trim(txtF2.Text) <> "" Then rsParts.Fields("F2").Value = Trim(txtF2.Text)
            If Trim(txtF3.Text) <> "" Then rsParts.Fields("F3").Value = Trim(txtF3.Text)
            If cmbCustomers.SelectedIndex > 0 Then rsParts.Fields("custPlantLocation").Value = MyCustLocation
            If Trim(txtIntPartNo.Text) <> "" Then rsParts.Fields("intPartNo").Value = Trim(txtIntPartNo.Text)
            ' UpdateBatch sends the pending new or changed row through the optimistic-lock
            ' recordset.
            rsParts.UpdateBatch()


            ' After the insert, MoveLast reads the generated AutoRecordNo so the new part becomes
            ' the selected record.
            If isNewPart Then
                lblMsgPanel3.Text = "A new record saved successfully. Total Records:" & rsParts.RecordCount
                rsParts.MoveLast()
                SelectedPartRecord = rsParts.Fields("AutoRecordNo").Value
            Else
                lblMsgPanel3.Text = "A record edited and saved successfully. Total Records:" & rsParts.RecordCount
            End If
            If rsParts.State = 1 Then
                rsParts.Close()
                If CN1.State = 1 Then
                    CN1.Close()
                End If

            End If
            ' Switching to edit mode after a save means a second Save updates the same row instead
            ' of adding another one.
            isNewPart = False
            ShowCMDButtons()
            FilllstParts()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, vbExclamation, "Error")

        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected part and everything linked to it. First it counts the dependent
    ''' elements, control plan rows, failure modes and causes across the part's process steps and
    ''' asks for confirmation. Then it deletes the children of each step, the steps, the revision
    ''' rows and the part row, in that order. There is no transaction, so an error partway leaves
    ''' the earlier deletes in place. Finally closes all six connections in every case.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click

        Try
            Dim rsTemp As New Recordset
            ' VB Integers start at 0, so the counters accumulate from zero over all steps.
            Dim COunt0, Count1, S_ID, Count2, COUNT3, FM_REC, COUNT4, COUNT5, F_Count, OP_ID As Integer

            ' This code modified to clean earlier bug that when an OP deleted from PFD, bypassing this delete, they remain associated
            ' with this part even after deleting the part
            ' May 2023.

            If rsOPNos.State = 1 Then rsOPNos.Close()
            ConnectCN2()

            Dim SQL As String = "SELECT * FROM ProcessSteps" & " WHERE PartIDRecord=" & CStr(SelectedPartRecord)
            ' A keyset cursor allows MoveFirst again later, which the delete loop needs after the
            ' counting loop has reached EOF.
            rsOPNos.Open(SQL, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            COunt0 = rsOPNos.RecordCount

            Dim S As String
            Dim confirm0 As MsgBoxResult

            If rsOPNos.RecordCount > 0 Then
                rsOPNos.MoveFirst()

                While Not rsOPNos.EOF
                    OP_ID = rsOPNos.Fields("AutoRecordNo").Value


                    If rsTemp.State = 1 Then rsTemp.Close()
                    ' Each Count(*) is added to the running total. Example: two steps with 3 and 4
                    ' elements give Count1 = 7.
                    SQL = "SELECT Count(*) as Total FROM Elements" & " WHERE OPRecordID=" & CStr(OP_ID)
                    rsTemp.Open(SQL, CN2, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    Count1 = Count1 + rsTemp.Fields("Total").Value
                    rsTemp.Close()

                    ' Control plan rows live on CN4, failure modes on CN5 and causes on CN6. Each
                    ' count opens its own connection.
                    Call ConnectCN4()
                    If rsTemp.State = 1 Then rsTemp.Close()
                    SQL = "SELECT Count(*) as Total FROM CP" & " WHERE OPNoRecord=" & CStr(OP_ID)
                    rsTemp.Open(SQL, CN4, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    COUNT3 = COUNT3 + rsTemp.Fields("Total").Value
                    rsTemp.Close()

                    Call ConnectCN5()
                    If rsTemp.State = 1 Then rsTemp.Close()
                    SQL = "SELECT Count(*) as Total FROM FModes" & " WHERE OPRecordID=" & CStr(OP_ID)
                    rsTemp.Open(SQL, CN5, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    COUNT4 = COUNT4 + rsTemp.Fields("Total").Value
                    rsTemp.Close()
                    Call ConnectCN6()
                    If rsTemp.State = 1 Then rsTemp.Close()
                    SQL = "SELECT Count(*) as Total FROM FMCauses" & " WHERE OPRecordID=" & CStr(OP_ID)
                    rsTemp.Open(SQL, CN6, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    F_Count = F_Count + rsTemp.Fields("Total").Value
                    rsTemp.Close()
                    rsOPNos.MoveNext()
                End While
            End If

            ' When dependents exist, the critical dialog lists them. DefaultButton2 makes No the
            ' default, so pressing Enter does not delete.
            If COunt0 > 0 Or Count1 > 0 Or COUNT3 > 0 Or COUNT4 > 0 Then
                S = "WARNING: The following associated records exist and will be DELETED:" & vbCrLf & vbCrLf
                S = S & ChrW(8594) & " " & COunt0 & " Process Step(s)" & vbCrLf
                S = S & ChrW(8594) & " " & Count1 & " Element(s)" & vbCrLf
                S = S & ChrW(8594) & " " & COUNT3 & " Control Plan Entry(s)" & vbCrLf
                S = S & ChrW(8594) & " " & COUNT4 & " Failure Mode(s)" & vbCrLf
                S = S & ChrW(8594) & " " & F_Count & " Failure Cause(s)" & vbCrLf & vbCrLf
                S = S & "Are you sure you want to completely remove Part ID: " & mPartID & "?"

                confirm0 = MsgBox(S, MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, "Confirm Cascading Delete")
            Else ' If there is no dependent data/no worries 
                S = "Are you sure you want to delete Part ID: " & mPartID & "?"
                confirm0 = MsgBox(S, MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Delete")
            End If

            ' The dialog is Yes/No, so any answer other than No goes on to delete.
            If confirm0 = MsgBoxResult.No Then
                If rsOPNos.State = 1 Then rsOPNos.Close()
                Exit Sub
            End If

            ' Clean recursively as if PFD operation deleted in frmPFD and/or only Parts deleted in frmParts
            ' Only avoid reporting list of elements associated with an operation while deleting the part
            ' Safe side may be fine even though efficient solutions can be attempted.
            Dim OP_No As Integer

            ' Child rows are keyed by each step's AutoRecordNo. They are removed while rsOPNos
            ' still lists those keys, before the steps themselves are deleted.
            If rsOPNos.RecordCount > 0 Then
                rsOPNos.MoveFirst()

                While Not rsOPNos.EOF
                    OP_No = rsOPNos.Fields("AutoRecordNo").Value

                    ' Causes are deleted by OPRecordID, so they go even when no FModes row links
                    ' them.
                    SQL = "DELETE FROM Elements WHERE OPRecordID = " & OP_No
                    CN2.Execute(SQL)
                    Call ConnectCN4()
                    SQL = "DELETE FROM CP WHERE OPNoRecord = " & OP_No
                    CN4.Execute(SQL)
                    Call ConnectCN5()
                    SQL = "DELETE FROM FModes WHERE OPRecordID = " & OP_No
                    CN5.Execute(SQL)

                    Call ConnectCN6()
                    SQL = "DELETE FROM FMCauses WHERE OPRecordID = " & OP_No
                    CN6.Execute(SQL)

                    rsOPNos.MoveNext()
                End While
            End If

            If rsOPNos.State = 1 Then rsOPNos.Close()

            Call ConnectCN2()
            SQL = "DELETE FROM ProcessSteps WHERE PartIDRecord = " & SelectedPartRecord
            CN2.Execute(SQL)

            ' Revision rows on CN3 are keyed by the part, not by step, so they are removed once
            ' per part.
            Call ConnectCN3()
            SQL = "DELETE FROM PFDRev WHERE PartIDRecord = " & SelectedPartRecord
            CN3.Execute(SQL)
            SQL = "DELETE FROM CpRev WHERE PartIDRecord = " & SelectedPartRecord
            CN3.Execute(SQL)
            SQL = "DELETE FROM FMEARev5 WHERE PartIDRecord = " & SelectedPartRecord
            CN3.Execute(SQL)

            If rsParts.State = 1 Then rsParts.Close()
            Call ConnectCN1()
            ' The part row is deleted last, after everything that refers to it.
            SQL = "DELETE FROM PartBasicData WHERE AutoRecordNo = " & SelectedPartRecord
            CN1.Execute(SQL)

            ' mPartID still holds the deleted ID, which the confirmation message below uses.
            FilllstParts()
            ClearBoxes()

            MsgBox("Part ID " & mPartID & " deleted successfully.")
            isNewPart = True
            ShowCMDButtons()

        Catch ex As Exception
            MsgBox("Error deleting record: " & ex.Message, vbCritical)
        Finally
            If CN1.State = 1 Then CN1.Close()
            If CN2.State = 1 Then CN2.Close()
            If CN3.State = 1 Then CN3.Close()
            If CN4.State = 1 Then CN4.Close()
            If CN5.State = 1 Then CN5.Close()
            If CN6.State = 1 Then CN6.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Empties the TextBoxes placed directly in Panel2 and txtF1 to txtF3, which sit in Panel3. The
    ''' combo and lbl8 are untouched. Both dates are reset to
    ''' KeyGenerator.today without time.
    ''' </summary>
    Sub ClearBoxes()

        Dim ctrl As Control
        For Each ctrl In Panel2.Controls

            If TypeOf ctrl Is TextBox Then
                Dim TextBoxCtrl As TextBox = CType(ctrl, TextBox)
                TextBoxCtrl.Text = String.Empty
            End If

        Next
        txtF1.Text = "" : txtF2.Text = "" : txtF3.Text = ""
        dtKeyDate.Value = KeyGenerator.today.Date
        dtOriginDate.Value = KeyGenerator.today.Date
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Copies the selected part under a new ID. RB1 copies only the part row. Otherwise the process
    ''' steps are copied, and for each step its elements, control plan rows and failure modes, and
    ''' for each mode its causes. Every copy gets the parent's new AutoRecordNo in place of the
    ''' source key. There is no Try block, so an error stops the copy wherever it is.
    ''' </summary>
    Private Sub cmdDuplicate_Click(sender As Object, e As EventArgs) Handles cmdDuplicate.Click

        ' Retrieve a unique ID for the new part from the user.
        Dim newPartID As String
        pnlDuplicate.Visible = False
        ' InputBox returns an empty string on Cancel, so Cancel and an empty entry both get the
        ' message below.
        newPartID = InputBox("Enter New Part ID", "User Input")

        ' Check if the user canceled the input or provided an empty string.
        If String.IsNullOrEmpty(newPartID) Then
            MsgBox("New Part ID cannot be empty.")
            Exit Sub
        End If

        ' We still need rsTempParts to hold the record we are about to copy.
        Dim rsTempParts As New ADODB.Recordset()

        Dim sourceRecordID As Integer = SelectedPartRecord
        Dim tempSQL As String
        Dim sourceOPRecordID As Integer
        Dim sourceFMRecordID As Integer
        Dim newOPRecordNo As Integer
        Dim newFMRecordNo As Integer
        Dim newPartIDRecord As Integer
        Dim opNo As Integer

        ' STEP 0: PRE-CHECK EXISTENCE OF PART ID

        ConnectCN1()
        ' Rejects an ID already in use. The lookup and the value stored in PartID later both use
        ' the trimmed entry.
        Dim sql = "SELECT * FROM PartBasicData WHERE PartID = '" & Replace(Trim(newPartID), "'", "''") & "'"
        If rsParts.State = 1 Then rsParts.Close()
        rsParts.Open(sql, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        If Not rsParts.EOF Then
            ' Part ID exists -> Terminate and notify
            MsgBox("The part ID (" & newPartID & ") already exist in database. Pl write a unique ID not used before")

            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
            Exit Sub
        End If
        If rsParts.State = 1 Then rsParts.Close()


        ' STEP 1: DUPLICATE THE MAIN PART RECORD (PartBasicData)
        '-----------------------------------------------------
        ' Open a recordset to get the record you want to copy.
        sql = "SELECT * FROM PartBasicData WHERE AutoRecordNo = " & sourceRecordID


        If rsParts.State = 1 Then rsParts.Close()
        ' SelectedPartRecord is the source part. If no row has that key, the copy stops before
        ' anything is written.
        rsParts.Open(sql, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        If rsParts.EOF Then
            MsgBox("Error: Original Source Part Record (" & sourceRecordID & ") not found.")
            rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
            Exit Sub
        End If

        ' Create a new recordset to insert the duplicate data.
        tempSQL = "SELECT * FROM PartBasicData WHERE 1=0"
        If rsTempParts.State = 1 Then rsTempParts.Close()
        rsTempParts.Open(tempSQL, CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        rsTempParts.AddNew()
        ' Assign the new unique ID to the new record.
        Dim rs As Recordset = rsTempParts
        With rs
            .Fields("PartID").Value = Trim(newPartID)
        End With

        ' Loop through fields and copy values. Errors while copying a field are skipped
        ' and the next field is duplicated.

        Dim SourceField As Field
        ' Copies every non-null field except the ID and the key. On Error Resume Next skips any
        ' field that refuses the value, such as a read-only one, and goes on with the next.
        For Each SourceField In rsParts.Fields
            If SourceField.Name <> "PartID" And SourceField.Name <> "AutoRecordNo" Then
                If Not IsDBNull(SourceField.Value) Then
                    ' Set the value in the new recordset.
                    On Error Resume Next
                    With rs
                        .Fields(SourceField.Name).Value = SourceField.Value

                    End With
                    On Error GoTo 0

                End If

            End If
        Next

        ' Update the new recordset with the duplicated data.
        rsTempParts.Update()

        ' Get the automatically generated ID for the new part record.
        rsTempParts.MoveLast()
        ' The target recordset began empty, so after MoveLast its only row is the new copy, and
        ' this reads the new part's generated key.
        newPartIDRecord = rsTempParts.Fields("AutoRecordNo").Value
        If rsTempParts.State = 1 Then rsTempParts.Close()

        ' If the action is "Duplicate Only part Deils", clean up and exit. The remaining steps will skip

        If RB1.Checked = True Then
            MsgBox("As requeted, duplicated (Only part details) from " & mPartID & " to : " & newPartID)
            If rsParts.State = 1 Then rsParts.Close()
            If rsTempParts.State = 1 Then rsTempParts.Close()
            If CN1.State = 1 Then CN1.Close()

            FilllstParts() ' Refresh the parts list on the main form.

            Exit Sub
        End If


        ' -----------------------------------------------------
        '  Bursting rows of ProcessSteps table for one consolidated
        '  PFD Main Command button replacing old system of duplicating every table separately
        '  called duplicate PFD. 14Sep2024
        ' -----------------------------------------------------
        If rsPFD.State = 1 Then rsPFD.Close()
        ConnectCN2()

        QueryString = "SELECT * FROM ProcessSteps" & " WHERE PartIDRecord = " & sourceRecordID
        rsPFD.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        ' If there are no operations for this part, stop after the part details.
        If rsPFD.EOF Then
            MsgBox("The parts details already duplicated. There are no operations defined for this part. Terminating process.")

            ' Clear recordset 
            rsPFD.Close()

            ' Close APS DB connection
            If CN2.State = 1 Then CN2.Close()
            FilllstParts() ' Refresh the parts list on the main form.

            Exit Sub
        End If

        If rsTempParts.State = 1 Then rsTempParts.Close()
        tempSQL = "SELECT * FROM ProcessSteps WHERE 1=0"
        ' rsTempParts is reused as the empty target for ProcessSteps. It stays open across all
        ' steps and collects every copied step.
        rsTempParts.Open(tempSQL, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)


        While Not rsPFD.EOF

            ' Get the source OP record ID for steps while duplicating lower-level tables that require their own AutoRecordNo value for this parent record.
            sourceOPRecordID = rsPFD.Fields("AutoRecordNo").Value
            opNo = rsPFD.Fields("OPNO").Value

            rsTempParts.AddNew()
            ' Points the copied step at the new part. PartIDRecord is excluded from the field loop
            ' so this value is not overwritten.
            rsTempParts.Fields("PartIDRecord").Value = newPartIDRecord

            ' Loop through fields and copy values
            Dim SourceField1 As Field
            For Each SourceField1 In rsPFD.Fields
                If SourceField1.Name <> "AutoRecordNo" And SourceField1.Name <> "PartIDRecord" Then
                    If Not IsDBNull(SourceField1.Value) Then
                        ' Set the value in the new recordset.
                        On Error Resume Next
                        rsTempParts.Fields(SourceField1.Name).Value = SourceField1.Value
                        On Error GoTo 0
                    End If
                End If
            Next

            ' Update the new recordset with the duplicated data.
            rsTempParts.Update()

            ' The target keeps every step copied so far, so the latest one is last. Example: after
            ' the third step there are three rows, and MoveLast reads the third step's key.
            rsTempParts.MoveLast()
            ' Get the generated key value for the duplicated step parent record
            newOPRecordNo = rsTempParts.Fields("AutoRecordNo").Value
            lblMsgPanel3.Text = "Copying elements for OP: " & CStr(opNo)
            ' DoEvents repaints the progress label, and it also lets other UI events run while the
            ' copy is in progress.
            Application.DoEvents()

            ' -----------------------------------------------------
            '  Bursting associated rows of Element file using newOPRecordNo
            ' -----------------------------------------------------

            If rsElements1.State = 1 Then rsElements1.Close()
            If rsElements2.State = 1 Then rsElements2.Close()

            ' Elements belong to the source step through OPRecordID. In the copies, RecordID is
            ' left for the database to assign and OPRecordID is replaced.
            Query1 = "SELECT * FROM Elements" & " WHERE OPRecordID=" & CStr(sourceOPRecordID)
            rsElements1.Open(Query1, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Query2 = "SELECT * FROM Elements" & " WHERE 1=0"
            rsElements2.Open(Query2, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If Not rsElements1.EOF Then
                rsElements1.MoveFirst()
                Do While Not rsElements1.EOF

                    rsElements2.AddNew()
                    rsElements2.Fields("OPRecordID").Value = newOPRecordNo

                    ' Loop through fields and copy values
                    Dim SourceField2 As Field
                    For Each SourceField2 In rsElements1.Fields
                        If SourceField2.Name <> "OPRecordID" And SourceField2.Name <> "RecordID" Then
                            If Not IsDBNull(SourceField2.Value) Then
                                ' Set the value in the new recordset.
                                On Error Resume Next
                                rsElements2.Fields(SourceField2.Name).Value = SourceField2.Value
                                On Error GoTo 0
                            End If
                        End If
                    Next
                    ' Update the new recordset with the duplicated data.
                    rsElements2.Update()

                    rsElements1.MoveNext()

                Loop
            End If
            rsElements1.Close()
            rsElements2.Close()

            ' -----------------------------------------------------
            '  Bursting associated rows of Control Plan file using newOPRecordNo
            ' -----------------------------------------------------

            If rsCP1.State = 1 Then rsCP1.Close()
            If rsCP2.State = 1 Then rsCP2.Close()

            Call ConnectCN4()
            ' Control plan rows link to the step through OPNoRecord and also carry PartIDRecord,
            ' so both are remapped to the new part and step. OPRecordID and AutoRecordNo are not
            ' copied.
            Query1 = "SELECT * FROM CP" & " WHERE OPNoRecord=" & CStr(sourceOPRecordID)
            rsCP1.Open(Query1, CN4, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Query2 = "SELECT * FROM CP" & " WHERE 1=0"
            rsCP2.Open(Query2, CN4, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If Not rsCP1.EOF Then
                rsCP1.MoveFirst()
                Do While Not rsCP1.EOF

                    rsCP2.AddNew()
                    rsCP2.Fields("PartIDRecord").Value = newPartIDRecord
                    rsCP2.Fields("OPNoRecord").Value = newOPRecordNo

                    ' Loop through fields and copy values
                    Dim SourceField3 As Field
                    For Each SourceField3 In rsCP1.Fields
                        If SourceField3.Name <> "PartIDRecord" And SourceField3.Name <> "OPRecordID" And SourceField3.Name <> "OPNoRecord" And SourceField3.Name <> "AutoRecordNo" Then
                            If Not IsDBNull(SourceField3.Value) Then
                                ' Set the value in the new recordset.
                                On Error Resume Next
                                rsCP2.Fields(SourceField3.Name).Value = SourceField3.Value
                                On Error GoTo 0
                            End If
                        End If
                    Next
                    ' Update the new recordset with the duplicated data.
                    rsCP2.Update()

                    rsCP1.MoveNext()
                Loop
            End If
            rsCP1.Close()
            rsCP2.Close()

            ' -----------------------------------------------------
            '  Bursting failure modes file using newOPRecordNo
            ' -----------------------------------------------------

            lblMsgPanel3.Text = "Copying Failure Modes for OP: " & CStr(opNo)
            Application.DoEvents()

            If rsFModes1.State = 1 Then rsFModes1.Close()
            If rsFModes2.State = 1 Then rsFModes2.Close()

            ' CN5 and CN6 are connected only when closed, whereas ConnectCN4 is called again for
            ' every step.
            If CN5.State = 0 Then
                Call ConnectCN5()
            End If
            Query1 = "SELECT * FROM FModes" & " WHERE OPRecordID=" & CStr(sourceOPRecordID)
            rsFModes1.Open(Query1, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Query2 = "SELECT * FROM FModes" & " WHERE 1=0"
            rsFModes2.Open(Query2, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If Not rsFModes1.EOF Then
                rsFModes1.MoveFirst()
                Do While Not rsFModes1.EOF

                    ' The source mode's key is kept before copying because its causes are looked
                    ' up by it.
                    sourceFMRecordID = rsFModes1.Fields("AutoRecordNo").Value
                    rsFModes2.AddNew()
                    rsFModes2.Fields("OPRecordID").Value = newOPRecordNo

                    ' Loop through fields and copy values
                    Dim SourceField4 As Field
                    For Each SourceField4 In rsFModes1.Fields
                        If SourceField4.Name <> "OPRecordID" And SourceField4.Name <> "AutoRecordNo" Then
                            If Not IsDBNull(SourceField4.Value) Then
                                ' Set the value in the new recordset.
                                On Error Resume Next
                                rsFModes2.Fields(SourceField4.Name).Value = SourceField4.Value
                                On Error GoTo 0
                            End If
                        End If
                    Next

                    ' Update the new recordset with the duplicated data.
                    rsFModes2.Update()

                    ' Get the automatically generated ID for the new failure mode record.
                    rsFModes2.MoveLast()
                    ' The target again contains only copies, so the last row is the failure mode
                    ' just written, and its key becomes the parent of the copied causes.
                    newFMRecordNo = rsFModes2.Fields("AutoRecordNo").Value

                    ' -----------------------------------------------------
                    '  Bursting causes of failure mode file using newFMRecordNo
                    ' -----------------------------------------------------

                    If CN6.State = 0 Then
                        Call ConnectCN6()
                    End If
                    If rsCauses1.State = 1 Then rsCauses1.Close()
                    If rsCauses2.State = 1 Then rsCauses2.Close()
                    ' Here causes are found per failure mode through FMRecordID. Both OPRecordID
                    ' and FMRecordID are then replaced with the new step and mode keys.
                    Query1 = "SELECT * FROM FMCauses" & " WHERE FMRecordID=" & CStr(sourceFMRecordID)
                    rsCauses1.Open(Query1, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                    Query2 = "SELECT * FROM FMCauses" & " WHERE 1=0"
                    rsCauses2.Open(Query2, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)


                    If Not rsCauses1.EOF Then
                        rsCauses1.MoveFirst()

                        Do While Not rsCauses1.EOF
                            'Copy all records for each new Fmode record in rsCauses2
                            rsCauses2.AddNew()

                            ' The progress text shows the source mode's key and the step's OPNO.
                            lblMsgPanel3.Text = "Duplicating Causes for FM: " & CStr(sourceFMRecordID) & " (OP: " & CStr(opNo) & ")"
                            Application.DoEvents()

                            rsCauses2.Fields("OPRecordID").Value = newOPRecordNo
                            rsCauses2.Fields("FMRecordID").Value = newFMRecordNo

                            ' Loop through fields and copy values
                            Dim SourceField5 As Field
                            For Each SourceField5 In rsCauses1.Fields
                                If SourceField5.Name <> "OPRecordID" And SourceField5.Name <> "FMRecordID" And SourceField5.Name <> "RecordID" Then
                                    If Not IsDBNull(SourceField5.Value) Then
                                        ' Set the value in the new recordset.
                                        On Error Resume Next
                                        rsCauses2.Fields(SourceField5.Name).Value = SourceField5.Value
                                        On Error GoTo 0
                                    End If
                                End If
                            Next

                            ' Update the new recordset with the duplicated data for current FMCause.
                            rsCauses2.Update()
                            rsCauses1.MoveNext()
                        Loop
                    End If
                    rsCauses1.Close()
                    rsCauses2.Close()

                    rsFModes1.MoveNext()
                Loop
            End If
            rsFModes1.Close()
            rsFModes2.Close()

            rsPFD.MoveNext()

        End While

        ' Everything opened during the copy is closed next. CN3 is not used by this method.
        MsgBox("Successfully duplicated Part and PFD data.")

        ' Clean up the main part recordsets.
        If rsParts.State = 1 Then rsParts.Close()

        If rsPFD.State = 1 Then rsPFD.Close()
        If rsTempParts.State = 1 Then rsTempParts.Close()
        If rsElements1.State = 1 Then rsElements1.Close()
        If rsElements2.State = 1 Then rsElements2.Close()
        If rsCP1.State = 1 Then rsCP1.Close()
        If rsCP2.State = 1 Then rsCP2.Close()
        If rsFModes1.State = 1 Then rsFModes1.Close()
        If rsFModes2.State = 1 Then rsFModes2.Close()
        If rsCauses1.State = 1 Then rsCauses1.Close()
        If rsCauses2.State = 1 Then rsCauses2.Close()

        If CN1.State = 1 Then CN1.Close()
        If CN2.State = 1 Then CN2.Close()
        If CN4.State = 1 Then CN4.Close()
        If CN5.State = 1 Then CN5.Close()
        If CN6.State = 1 Then CN6.Close()

        pnlDuplicate.Visible = False
        lblMsgPanel3.Text = "Part successfully duplicated with all documents from : " & mPartID & " to " & newPartID
        FilllstParts() ' Refresh the parts list on the main form.

    End Sub

    ''' <summary>
    ''' Exports every PartBasicData row to a new Excel workbook and then leaves Excel visible for
    ''' the user. The layout is a merged title in row 1, headers in row 2, one numbered row per part
    ''' from row 3, and a footer after the last row. An empty table or a No answer ends the method
    ''' before Excel is started.
    ''' </summary>
    Private Sub cmdPrint_Click(sender As Object, e As EventArgs) Handles cmdPrint.Click
        Dim ExcelApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Try
            ConnectCN1()
            rsParts.Open("SELECT * FROM PartBasicData", CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            'Exit sub if no records are found
            If rsParts.RecordCount = 0 Then
                MsgBox("No records. Exit")
                Exit Sub
            End If
            If MsgBox("There are " & rsParts.RecordCount & " parts in database. Do you want to continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Confirm Excel Export") = MsgBoxResult.No Then
                Exit Sub
            End If

            ExcelApp = New Microsoft.Office.Interop.Excel.Application
            Dim ExcelWorkbook As Microsoft.Office.Interop.Excel.Workbook = ExcelApp.Workbooks.Add()
            Dim ExcelWS1 As Microsoft.Office.Interop.Excel.Worksheet = TryCast(ExcelWorkbook.Sheets(1), Microsoft.Office.Interop.Excel.Worksheet)
            ExcelWS1.Name = "List of Parts"

            ExcelApp.ScreenUpdating = False
            ' Screen updating and calculation are changed while the cells are filled and are reset
            ' before the workbook is shown.
            ExcelApp.Calculation = -4135

            ExcelWS1.PageSetup.PaperSize = 9
            ExcelWS1.PageSetup.LeftMargin = ExcelApp.InchesToPoints(0.5)
            ExcelWS1.PageSetup.RightMargin = ExcelApp.InchesToPoints(0.5)
            ExcelWS1.PageSetup.TopMargin = ExcelApp.InchesToPoints(1.0)
            ExcelWS1.PageSetup.BottomMargin = ExcelApp.InchesToPoints(0.7)
            ExcelWS1.PageSetup.Orientation = 2

            ExcelWS1.Columns("A:A").ColumnWidth = 8
            ExcelWS1.Columns("B:B").ColumnWidth = 12
            ExcelWS1.Columns("C:C").ColumnWidth = 16
            ExcelWS1.Columns("D:D").ColumnWidth = 16
            ExcelWS1.Columns("E:E").ColumnWidth = 16
            ExcelWS1.Columns("F:F").ColumnWidth = 16
            ExcelWS1.Columns("G:G").ColumnWidth = 8
            ExcelWS1.Columns("H:H").ColumnWidth = 8
            ExcelWS1.Columns("I:I").ColumnWidth = 16
            ExcelWS1.Columns("J:J").ColumnWidth = 12
            ExcelWS1.Columns("K:K").ColumnWidth = 8
            ExcelWS1.Columns("L:L").ColumnWidth = 10
            ExcelWS1.Columns("M:M").ColumnWidth = 16
            ExcelWS1.Columns("N:N").ColumnWidth = 16
            ExcelWS1.Columns("O:O").ColumnWidth = 16

            ' Headers go in row 2, columns 1 to 15. Column 12, headed "Drg Rev Date", is filled
            ' from the KeyDate field.
            ExcelWS1.Cells(2, 1) = "Sr. No."
            ExcelWS1.Cells(2, 2) = "PartID"
            ExcelWS1.Cells(2, 3) = "PlantLocation"
            ExcelWS1.Cells(2, 4) = "Customer"
            ExcelWS1.Cells(2, 5) = "PartName"
            ExcelWS1.Cells(2, 6) = "PartNo"
            ExcelWS1.Cells(2, 7) = "Model"
            ExcelWS1.Cells(2, 8) = "ModelYear"
            ExcelWS1.Cells(2, 9) = "Platform"
            ExcelWS1.Cells(2, 10) = "DrgNo"
            ExcelWS1.Cells(2, 11) = "DrgRevNo"
            ExcelWS1.Cells(2, 12) = "Drg Rev Date"
            ExcelWS1.Cells(2, 13) = "F1"
            ExcelWS1.Cells(2, 14) = "F2"
            ExcelWS1.Cells(2, 15) = "F3"

            Dim ArgRGB As Integer = RGB(230, 230, 250)
            startCell = ExcelWS1.Cells(1, 1)
            ' The bordered block covers the title, the header and one row per record. Example: 5
            ' parts give A1 to O7.
            endCell = ExcelWS1.Cells(rsParts.RecordCount + 2, 15)
            SelectedRange = ExcelWS1.Range(startCell, endCell)
            FormatSelectedRange(SelectedRange)
            startCell = ExcelWS1.Cells(2, 1)
            endCell = ExcelWS1.Cells(2, 15)
            SelectedRange = ExcelWS1.Range(startCell, endCell)
            SelectedRange.Interior.Color = ArgRGB
            SelectedRange.Font.Bold = True
            ' The title cells are merged after the borders are set, so the merged row keeps the
            ' block's formatting.
            ExcelWS1.Range("A1:O1").Merge()
            With CType(ExcelWS1.Cells(1, 1), Excel.Range)
                .HorizontalAlignment = -4108
                .VerticalAlignment = -4108
                .Font.Bold = True
                .Font.Size = 14
                .Value = "List of Parts"
            End With

            ' Data starts in row 3, so the serial number r - 2 gives 1 for the first part.
            Dim r As Integer = 3

            ConnectCN1()
            rsParts.Open("SELECT * FROM PartBasicData", CN1, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            rsParts.MoveFirst()

            While Not rsParts.EOF
                ExcelWS1.Cells(r, 1).Value = (r - 2)
                If Not IsDBNull(rsParts.Fields("PartID").Value) Then
                    If rsParts.Fields("PartID").Value <> "" Then
                        ' The text format keeps an ID such as 007 from being turned into the
                        ' number 7.
                        ExcelWS1.Cells(r, 2).NumberFormat = "@"
                        ExcelWS1.Cells(r, 2).Value = rsParts.Fields("PartID").Value.ToString
                    End If
                End If
                If Not IsDBNull(rsParts.Fields("PlantLocation").Value) Then
                    If rsParts.Fields("PlantLocation").Value <> "" Then ExcelWS1.Cells(r, 3).Value = rsParts.Fields("PlantLocation").Value
                End If

                If Not IsDBNull(rsParts.Fields("Customer").Value) Then
                    If rsParts.Fields("Customer").Value <> "" Then ExcelWS1.Cells(r, 4).Value = rsParts.Fields("Customer").Value
                End If

                If Not IsDBNull(rsParts.Fields("PartName").Value) Then
                    If rsParts.Fields("PartName").Value <> "" Then ExcelWS1.Cells(r, 5).Value = rsParts.Fields("PartName").Value
                End If
                If Not IsDBNull(rsParts.Fields("PartNo").Value) Then
                    If rsParts.Fields("PartNo").Value <> "" Then ExcelWS1.Cells(r, 6).Value = rsParts.Fields("PartNo").Value
                End If
                If Not IsDBNull(rsParts.Fields("Model").Value) Then
                    If rsParts.Fields("Model").Value <> "" Then ExcelWS1.Cells(r, 7).Value = rsParts.Fields("Model").Value
                End If
                If Not IsDBNull(rsParts.Fields("ModelYear").Value) Then
                    If rsParts.Fields("ModelYear").Value <> "" Then ExcelWS1.Cells(r, 8).Value = rsParts.Fields("ModelYear").Value
                End If
                If Not IsDBNull(rsParts.Fields("Platform").Value) Then
                    If rsParts.Fields("Platform").Value <> "" Then ExcelWS1.Cells(r, 9).Value = rsParts.Fields("Platform").Value
                End If
                If Not IsDBNull(rsParts.Fields("DrgNo").Value) Then
                    If rsParts.Fields("DrgNo").Value <> "" Then ExcelWS1.Cells(r, 10).Value = rsParts.Fields("DrgNo").Value
                End If
                If Not IsDBNull(rsParts.Fields("DrgRevNo").Value) Then
                    If rsParts.Fields("DrgRevNo").Value <> "" Then ExcelWS1.Cells(r, 11).Value = rsParts.Fields("DrgRevNo").Value
                End If
                If Not IsDBNull(rsParts.Fields("KeyDate").Value) Then ExcelWS1.Cells(r, 12).Value = CDate(rsParts.Fields("KeyDate").Value)
                If Not IsDBNull(rsParts.Fields("F1").Value) Then
                    If rsParts.Fields("F1").Value <> "" Then ExcelWS1.Cells(r, 13).Value = rsParts.Fields("F1").Value
                End If
                If Not IsDBNull(rsParts.Fields("F2").Value) Then
                    If rsParts.Fields("F2").Value <> "" Then ExcelWS1.Cells(r, 14).Value = rsParts.Fields("F2").Value
                End If
                If Not IsDBNull(rsParts.Fields("F3").Value) Then
                    If rsParts.Fields("F3").Value <> "" Then ExcelWS1.Cells(r, 15).Value = rsParts.Fields("F3").Value
                End If
                r += 1
                rsParts.MoveNext()
            End While

            ' The footer goes one blank row below the data. Example: 5 parts fill rows 3 to 7, r
            ' ends at 8, and the footer lands in D9.
            ExcelWS1.Cells(r + 1, 4).value = ("**************End of Part List; (Total : " & rsParts.RecordCount & " parts) ")

            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()

            ExcelApp.ScreenUpdating = True
            ExcelApp.Calculation = -4105
            ExcelApp.Visible = True
            ExcelApp.WindowState = -4137
            ' The locals are dropped before CloseExcelObjects runs, which works only on the
            ' form-level fields, so the visible workbook stays open for the user.
            ExcelApp = Nothing
            ExcelWorkbook = Nothing
            ExcelWS1 = Nothing
            CloseExcelObjects()

        Catch ex As Exception
            MessageBox.Show("Error: " + ex.Message)
            ' The hidden Excel started above is quit, so it does not keep running.
            If Not ExcelApp Is Nothing Then
                ExcelApp.DisplayAlerts = False
                ExcelApp.Quit()
                ReleaseObject(ExcelApp)
            End If
        Finally
            If rsParts.State = 1 Then rsParts.Close()
            If CN1.State = 1 Then CN1.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Closes the workbook without saving, quits Excel and releases each COM reference. Any
    ''' form-level reference that is Nothing is skipped.
    ''' </summary>
    Sub CloseExcelObjects()
        If Not ExcelWorkbook Is Nothing Then
            ExcelWorkbook.Close(False)
            Marshal.ReleaseComObject(ExcelWorkbook)
            ExcelWorkbook = Nothing
        End If
        If Not ExcelApp Is Nothing Then
            ExcelApp.Quit()
            Marshal.ReleaseComObject(ExcelApp)
            ExcelApp = Nothing
        End If
        If Not ExcelWS1 Is Nothing Then
            Marshal.ReleaseComObject(ExcelWS1)
            ExcelWS1 = Nothing
        End If
    End Sub

    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same alignment, text wrapping and border style to every cell in the range, using
    ''' numeric Excel enumeration values.
    ''' </summary>
    Sub FormatSelectedRange(selectedRange As Excel.Range)
        With selectedRange
            .HorizontalAlignment = -4131
            .VerticalAlignment = -4108
            .WrapText = True
            .Borders.LineStyle = 1
            .Borders.ColorIndex = -4105
            .Borders.TintAndShade = 0
            .Borders.Weight = 2
            .WrapText = True
        End With
    End Sub


    ''' <summary>
    ''' Selecting a part puts the screen into edit mode and loads that part. When the selection
    ''' becomes -1, the screen goes back to new mode with no part chosen.
    ''' </summary>
    Private Sub lstParts_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstParts.SelectedIndexChanged
        If lstParts.SelectedIndex <> -1 Then

            ' The cast depends on FilllstParts adding only ListBoxItemWithTag items.
            Dim selectedItem As ListBoxItemWithTag = CType(lstParts.SelectedItem, ListBoxItemWithTag)


            mPartID = selectedItem.PartID ' Set the mPartID variable with the selected part ID.
            SelectedPartRecord = selectedItem.AutoRecordNo   'Get the AutoRecordNo based on the selected part ID.
            isNewPart = False
            ShowCMDButtons()
            lblMsgPanel3.Text = ""
            ShowSelectedPartID()


        Else
            isNewPart = True
            ShowCMDButtons()
            lblMsgPanel3.Text = "You clicked in a empty row."
            SelectedPartRecord = 0    ' Reset the selected record and mPartID since no part is selected.
            mPartID = ""
        End If
    End Sub

    ''' <summary>
    ''' The panel is moved from Panel3 onto the form so it is not clipped by Panel3. It is centred
    ''' on the primary screen's working area using its size before the resize, then given a fixed
    ''' size.
    ''' </summary>
    Private Sub cmdShowPanel_Click(sender As Object, e As EventArgs) Handles cmdShowPanel.Click
        pnlDuplicate.Parent = Me
        pnlDuplicate.Top = (Screen.PrimaryScreen.WorkingArea.Height - pnlDuplicate.Height) / 2
        pnlDuplicate.Left = (Screen.PrimaryScreen.WorkingArea.Width - pnlDuplicate.Width) / 2
        pnlDuplicate.Height = 300
        pnlDuplicate.Width = 272
        pnlDuplicate.BringToFront()
        pnlDuplicate.Visible = True
    End Sub

    ''' <summary>
    ''' Cancel only hides the panel, so the RB1/RB2 choice is kept for the next time it opens.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        pnlDuplicate.Hide()
    End Sub

    ' Define a custom class to store both PartID and AutoRecordNo
    Public Class ListBoxItemWithTag
        ''' <summary>
        ''' List item that keeps the part's key next to the ID text, so a selection can load the row
        ''' by AutoRecordNo without another lookup by ID.
        ''' </summary>
        Public PartID As String
        Public AutoRecordNo As Integer

        Public Sub New(ByVal partID As String, ByVal autoRecordNo As Integer)
            Me.PartID = partID

            Me.AutoRecordNo = autoRecordNo
        End Sub

        ''' <summary>
        ''' The ListBox shows this text, so each entry is displayed by its PartID.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return PartID
        End Function

    End Class

    ''' <summary>
    ''' Combo item that holds the customer's name, location, SCode and key, which the combo handler
    ''' copies into the shared MyCust values.
    ''' </summary>
    Public Class CustomerItemWithTag
        Public Name As String
        Public Location As String
        Public SCode As String
        Public AutoRecordNo As Integer

        Public Sub New(ByVal name As String, ByVal location As String, ByVal sCode As String, ByVal autoRecordNo As Integer)
            Me.Name = name
            Me.Location = location
            Me.SCode = sCode
            Me.AutoRecordNo = autoRecordNo
        End Sub

        ''' <summary>
        ''' The combo displays Name, and the handler compares this text with "Select" to spot the
        ''' placeholder.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.Name
        End Function

    End Class

End Class
