Imports ADODB
''' <summary>
''' Maintains the rows of the SpChr table through one shared ADODB recordset that each step closes,
''' reopens on CN8 and closes again. On load the list is filled. Picking an entry stores its
''' AutoRecordNo in SelectedSymbolRecord, sets isNewSymbol to False and reloads that row into the
''' editor and the large preview label. Save and Delete reopen the whole table, locate the row with
''' Find, write or remove it, and then rebuild the list so it shows the table after the change.
''' SymbolType 0 holds literal text, and type 1 holds a decimal character code that is previewed
''' through ChrW, matching the decimal codes listed in the browser pane.
''' </summary>
Public Class frmSymbols
    ''' <summary>
    ''' List entry that pairs the visible text with the row's AutoRecordNo, so a selection can be
    ''' traced back to its database row without parsing the text.
    ''' </summary>
    Public Class ListBoxItemWithTag
        Public DisplayText As String
        Public AutoRecordNo As Integer

        Public Sub New(ByVal displayText As String, ByVal autoRecordNo As Integer)
            Me.DisplayText = displayText
            Me.AutoRecordNo = autoRecordNo
        End Sub

        ''' <summary>
        ''' ListBox calls ToString to draw each item, so only DisplayText is shown and the key stays
        ''' hidden.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class
    ''' <summary>
    ''' Mode flag read by Save: True appends a row, False edits the row whose key is in
    ''' SelectedSymbolRecord.
    ''' </summary>
    Dim isNewSymbol As Boolean = True
    Dim SelectedChr As Byte
    ''' <summary>
    ''' Reused by every method here, so each one closes it before reopening it with a new query.
    ''' </summary>
    Dim rsSymbols As New ADODB.Recordset
    ''' <summary>
    ''' AutoRecordNo of the row being edited; Delete treats 0 as no selection.
    ''' </summary>
    Dim SelectedSymbolRecord As Integer

    ''' <summary>
    ''' Defaults run first so the mode and the type combo are set before the list is filled and the
    ''' reference codes are shown.
    ''' </summary>
    Private Sub frmDefineSymbols_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        DefaultValues()
        FilllstSymbols()
        DisplayCommonSymbols()
    End Sub
    Sub DefaultValues()
        isNewSymbol = True
        ShowCMDButtons()
        cmdDelete.Enabled = False
        ' Stretches the caption label into a full-width banner across the top of the panel.
        Label1.Top = 0
        Label1.Left = 0
        Label1.Width = Panel1.Width
        Label1.Text = "Define your SC Symbols"

        lblStatus.Text = ""
        lblTotalRecords.Text = ""
        lblTotalRecords.BorderStyle = BorderStyle.None
        ' DropDownList limits the choice to the two items, so SelectedIndex can only be 0 or 1
        ' once set, which are the SymbolType values Save writes.
        cmbSymbolType.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbSymbolType.Items.Count > 0 Then cmbSymbolType.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Opens the whole table with a keyset cursor and optimistic locking, which gives a usable
    ''' RecordCount and allows Find, AddNew, Delete and UpdateBatch. Errors are only shown in a
    ''' message box; Save and Delete then stop, as the recordset is not open.
    ''' </summary>
    Sub Open_rsSymbols()
        Try
            ' State 1 is adStateOpen; ADO will not open a recordset that is already open, so it is
            ' closed first.
            If rsSymbols.State = 1 Then
                rsSymbols.Close()
                If CN8.State = 1 Then CN8.Close()
            End If
            ConnectCN8()
            rsSymbols.Open("select * from SpChr", CN8, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub
    Sub Close_rsSymbols()
        If rsSymbols.State = 1 Then rsSymbols.Close()
        If CN8.State = 1 Then CN8.Close()
    End Sub
    ''' <summary>
    ''' Rebuilds the list from the table, skipping rows whose key, description or value is null.
    ''' </summary>
    Sub FilllstSymbols()
        Try
            Open_rsSymbols()
            lblTotalRecords.Text = "Total Symbols in Symbols=" & rsSymbols.RecordCount
            lstSymbols.Items.Clear()
            If rsSymbols.RecordCount = 0 Then
                Close_rsSymbols()
                Exit Sub
            End If
            rsSymbols.MoveFirst()
            Dim AutoRecordNo As Integer
            Dim DisplayText As String
            Do While Not rsSymbols.EOF
                If Not IsDBNull(rsSymbols.Fields("AutoRecordNo").Value) And Not IsDBNull(rsSymbols.Fields("Description").Value) _
                    And Not IsDBNull(rsSymbols.Fields("SymbolValue").Value) Then
                    AutoRecordNo = rsSymbols.Fields("AutoRecordNo").Value
                    Dim Description As String = rsSymbols.Fields("Description").Value.ToString()
                    Dim SymbolValue As String = rsSymbols.Fields("SymbolValue").Value.ToString()
                    Dim SymbolType As Integer
                    If Not IsDBNull(rsSymbols.Fields("SymbolType").Value) Then
                        ' Val turns the stored type into a number; a null type becomes -1 and
                        ' falls into the invalid branch below.
                        SymbolType = Val(rsSymbols.Fields("SymbolType").Value)
                    Else
                        SymbolType = -1  ' Set a default value for invalid data
                    End If

                    ' Prepare the display text
                    DisplayText = Description & " - "

                    ' Example: Description "Star", type 1, value "9733" gives "Star - " followed
                    ' by ChrW(9733), the same code as the first entry in the reference list.
                    If SymbolType = 0 Then
                        ' For symbol type 0 (characters), the SymbolValue is used directly in a string
                        DisplayText &= SymbolValue

                    ElseIf SymbolType = 1 Then
                        ' For symbol type 1 (Unicode), convert the SymbolValue to a Chr and then to a string
                        Try
                            Dim code As Integer = CInt(SymbolValue)
                            ' ChrW raises ArgumentException for codes outside its range, which
                            ' shows the "Invalid ChrW" text instead of stopping the loop.
                            DisplayText &= ChrW(code)
                        Catch e As ArgumentException  ' Catching ArgumentException
                            DisplayText &= "Invalid ChrW"
                        Catch e As InvalidCastException  ' A typed character instead of a code
                            DisplayText &= "Invalid ChrW"
                        End Try
                    Else
                        ' Handle invalid SymbolType
                        DisplayText &= "Invalid SymbolType"
                    End If

                    ' Create the ListBoxItemWithTag for each symbol
                    Dim newItem As New ListBoxItemWithTag(DisplayText, AutoRecordNo)

                    lstSymbols.Items.Add(newItem)
                End If

                rsSymbols.MoveNext()
            Loop
            ' Closes at the end so the next handler can reopen the recordset with its own query.
            If rsSymbols.State = 1 Then rsSymbols.Close()
            If CN8.State = 1 Then CN8.Close()
        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub lstSymbols_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSymbols.SelectedIndexChanged
        Dim SelectedSymbol As ListBoxItemWithTag
        ' SelectedIndex is -1 when nothing is selected, and there is no item to read.
        If lstSymbols.SelectedIndex = -1 Then
            Exit Sub
        End If
        ' SelectedItem is an Object; the assignment relies on each item being a
        ' ListBoxItemWithTag.
        SelectedSymbol = lstSymbols.SelectedItem
        SelectedSymbolRecord = SelectedSymbol.AutoRecordNo
        isNewSymbol = False
        ShowCMDButtons()
        lblSymbol.Text = ""
        ShowSelectedSymbol()
    End Sub
    ''' <summary>
    ''' Re-queries the single row by key instead of parsing the list text; the numeric arguments 1
    ''' and 3 are adOpenKeyset and adLockOptimistic. If no row matches, the editor keeps its
    ''' previous contents.
    ''' </summary>
    Sub ShowSelectedSymbol()
        If rsSymbols.State = 1 Then
            rsSymbols.Close()
            If CN1.State = 8 Then CN8.Close()
        End If
        ConnectCN8()
        QueryString = "SELECT * FROM SpChr WHERE AutoRecordNo=" & SelectedSymbolRecord
        rsSymbols.Open(QueryString, CN8, 1, 3)
        If rsSymbols.RecordCount = 0 Then
            Exit Sub
        End If
        txtDesription.Text = ""
        txtChrW.Text = ""
        ' The combo is reset first so that a row with a null type shows as Character.
        If cmbSymbolType.Items.Count > 0 Then cmbSymbolType.SelectedIndex = 0

        rsSymbols.MoveFirst()
        Dim SymbolType As Byte = 0, Description As String = "", SymbolValue As String = ""

        If Not IsDBNull(rsSymbols.Fields("SymbolType").Value) Then
            If Val(rsSymbols.Fields("SymbolType").Value) >= 0 Then
                SymbolType = Val(rsSymbols.Fields("SymbolType").Value)
                cmbSymbolType.SelectedIndex = SymbolType
            End If
        End If
        If Not IsDBNull(rsSymbols.Fields("Description").Value) Then
            If rsSymbols.Fields("Description").Value <> "" Then
                Description = rsSymbols.Fields("Description").Value
                txtDesription.Text = Description
            End If
        End If
        If Not IsDBNull(rsSymbols.Fields("SymbolValue").Value) Then
            If rsSymbols.Fields("SymbolValue").Value <> "" Then
                SymbolValue = rsSymbols.Fields("SymbolValue").Value
                txtChrW.Text = SymbolValue
            End If
        End If
        ' Type 0 previews the stored text as it is; any other type is treated as a code, so "9733"
        ' is previewed as ChrW(9733).
        If SymbolType = 0 Then
            lblSymbol.Text = SymbolValue
        Else
            SymbolType = 1
            Try
                lblSymbol.Text = ChrW(Val(SymbolValue))
            Catch ex As ArgumentException
                lblSymbol.Text = "Invalid ChrW"
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Delete is enabled only in edit mode, because only then does SelectedSymbolRecord name an
    ''' existing row.
    ''' </summary>
    Sub ShowCMDButtons()
        If isNewSymbol Then
            lblStatus.Text = "New Record (Symbol)"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record (Symbol)"
            cmdDelete.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Clears the editor and switches to add mode; the old key stays in SelectedSymbolRecord but is
    ''' ignored while isNewSymbol is True.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        isNewSymbol = True
        ShowCMDButtons()
        txtDesription.Text = ""
        txtChrW.Text = ""
        lblSymbol.Text = ""
        cmbSymbolType.SelectedIndex = 0
    End Sub
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Both fields are required, so no row is written with an empty description or value.
        If txtDesription.Text = "" Or txtChrW.Text = "" Then
            lblStatus.Text = "Pl enter info in both boxes."
            Exit Sub
        End If
        Open_rsSymbols()
        If rsSymbols.State <> 1 Then Exit Sub
        If isNewSymbol = False Then
            If rsSymbols.RecordCount > 0 Then
                rsSymbols.MoveFirst()
                ' Find searches forward from the current row, so MoveFirst is needed to scan the
                ' whole table; no match leaves the cursor at EOF.
                rsSymbols.Find("AutoRecordNo=" & SelectedSymbolRecord)
                If rsSymbols.EOF Then
                    MsgBox("No record")
                    Close_rsSymbols()
                    Exit Sub
                End If
            End If
        Else
            rsSymbols.AddNew()
        End If
        ' The combo index is stored directly as SymbolType: Character is 0 and Symbol is 1.
        If cmbSymbolType.SelectedIndex >= 0 Then rsSymbols.Fields("SymbolType").Value = cmbSymbolType.SelectedIndex

        If txtDesription.Text <> "" Then rsSymbols.Fields("Description").Value = Trim(txtDesription.Text)
        If txtChrW.Text <> "" Then rsSymbols.Fields("SymbolValue").Value = Trim(txtChrW.Text)
        rsSymbols.UpdateBatch()
        If isNewSymbol Then
            lblTotalRecords.Text = "A new revison record  saved successfully. " & "Total Records=" & rsSymbols.RecordCount
            ' The added row's new AutoRecordNo is read from the last row, so later saves edit this
            ' row instead of adding it again.
            rsSymbols.MoveLast()
            SelectedSymbolRecord = rsSymbols.Fields("AutoRecordNo").Value
        Else
            lblTotalRecords.Text = "A  symbol  record  edited and saved successfully. " &
                "Total Records=" & rsSymbols.RecordCount
        End If
        ' The form stays in edit mode on the saved row after either kind of save.
        isNewSymbol = False
        ShowCMDButtons()
        If rsSymbols.State = 1 Then
            rsSymbols.Close()
            If CN8.State = 1 Then CN8.Close()
        End If
        FilllstSymbols()

    End Sub

    Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click
        If isNewSymbol Or SelectedSymbolRecord = 0 Then
            Exit Sub
        End If
        ' MsgBox returns a MsgBoxResult that is compared against vbNo; any other answer goes on to
        ' delete.
        Dim message As Integer = MsgBox("Are you sure to delete selected record?", vbYesNo)
        If message = vbNo Then
            Exit Sub
        End If
        Open_rsSymbols()
        If rsSymbols.State <> 1 Then Exit Sub

        If rsSymbols.RecordCount = 0 Then
            MsgBox("No records in database for deletion.", vbExclamation)
            Close_rsSymbols()
            Exit Sub
        End If
        rsSymbols.MoveFirst()
        rsSymbols.Find("AutoRecordNo=" & SelectedSymbolRecord)
        If rsSymbols.EOF = False Then
            rsSymbols.Delete()
        Else
            MsgBox("Record not found.", vbExclamation)
        End If
        ' RecordCount is read before closing to report the count after the delete.
        lblTotalRecords.Text = "After deleting, total: records= " & rsSymbols.RecordCount
        If rsSymbols.State = 1 Then
            rsSymbols.Close()
            If CN8.State = 1 Then CN8.Close()
        End If
        FilllstSymbols()
        ' Resets the editor to add mode with empty fields, since the deleted row no longer exists.
        cmdNew.PerformClick()
        ShowCMDButtons()

    End Sub

    ''' <summary>
    ''' Builds a reference list of symbol codes and shows it as preformatted text in the browser
    ''' pane.
    ''' </summary>
    Private Sub DisplayCommonSymbols()
        Dim sb As New Text.StringBuilder
        Dim commonSymbols As New Dictionary(Of Integer, String) From {
            {&H2605, "★"}, ' Black Star
            {&H2606, "☆"}, ' White Star
            {&H25C6, "◆"}, ' Black Diamond
            {&H25C7, "◇"}, ' White Diamond
            {&H25B2, "▲"}, ' Black Up-Pointing Triangle
            {&H25B3, "△"}, ' White Up-Pointing Triangle
            {&H25BC, "▼"}, ' Black Down-Pointing Triangle
            {&H25BD, "▽"}, ' White Down-Pointing Triangle
            {&H25CF, "●"}, ' Black Circle
            {&H25CB, "○"}, ' White Circle
            {&H25D8, "◘"}, ' Inverse Bullet
            {&H25D9, "◙"}, ' Inverse White Circle
            {&H25CE, "◎"}, ' Bullseye
            {&H2714, "✔"}, ' Check Mark
            {&H2716, "✖"}  ' Multiplication X
        }

        ' Add additional symbols from A to Z
        For i As Integer = AscW("A"c) To AscW("Z"c)
            ' Example: "A" is 65, giving key 9398; the 26 keys 9398 to 9423 lie below the hex keys
            ' above (all 9650 or higher), so Add never meets a duplicate key.
            Dim code As Integer = i + 9333 ' Adding 9333 to convert ASCII to the desired Unicode symbol
            commonSymbols.Add(code, ChrW(code).ToString())
        Next

        ' The interpolated key prints in decimal, so &H2605 appears as 9733, the same form that
        ' Val and CInt read back from the value box.
        For Each code As Integer In commonSymbols.Keys
            sb.AppendLine($"Code: {code}, Symbol: {commonSymbols(code)}")
        Next

        ' Set the document text for WebBrowser control
        WB1.DocumentText = $"<html><body><pre>{sb.ToString()}</pre></body></html>"
    End Sub

    Private Sub cmdExit_Click(sender As Object, e As EventArgs) Handles cmdExit.Click
        Me.Close()

    End Sub
End Class
