' Lets the user list, view, add, edit and delete the symbol rows of the SpChr table, and shows a
' reference list of common Unicode symbols. Every database step reopens the shared recordset
' rsSymbols on connection CN8 and closes both when done, so no step relies on another step's
' cursor position. The mode flag isNewSymbol and the key SelectedSymbolRecord are shared by the
' handlers: selecting a list item switches to edit mode on that key, New switches back, and Save
' and Delete act on whichever is set. A SymbolType of 0 means SymbolValue is literal text, and 1
' means SymbolValue is a numeric character code shown through ChrW.
Imports System.Drawing.Text
Imports System.Text

Public Class frmSymbols

    ''' <summary>
    ''' Pairs the text shown in lstSymbols with the AutoRecordNo key of its row. ListBox displays an
    ''' item's ToString, so the key travels with the item without being visible.
    ''' </summary>
    Public Class ListBoxItemWithTag
        Public DisplayText As String
        Public AutoRecordNo As Integer

        Public Sub New(ByVal displayText As String, ByVal autoRecordNo As Integer)
            Me.DisplayText = displayText
            Me.AutoRecordNo = autoRecordNo
        End Sub

        Public Overrides Function ToString() As String
            Return Me.DisplayText
        End Function
    End Class

    ''' <summary>
    ''' True makes Save add a row and keeps Delete disabled. False makes Save edit the row whose key
    ''' is SelectedSymbolRecord.
    ''' </summary>
    Dim isNewSymbol As Boolean = True
    Dim SelectedChr As Byte
    ''' <summary>
    ''' Shared by every database method; each one reopens it with its own query, so its contents
    ''' depend on which method ran last.
    ''' </summary>
    Dim rsSymbols As New ADODB.Recordset
    ''' <summary>
    ''' AutoRecordNo of the row being edited. While it is 0, Delete does nothing.
    ''' </summary>
    Dim SelectedSymbolRecord As Integer

    ''' <summary>
    ''' Defaults are set before the list is filled, so the form starts in new-record mode with
    ''' nothing selected.
    ''' </summary>
    Private Sub frmDefineSymbols_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call ResizeForm(Me)

        Call DefaultValues()
        Call FilllstSymbols()
        Call DisplayCommonSymbols()
    End Sub

    Public Sub DefaultValues()
        isNewSymbol = True
        Call ShowCMDButtons()

        cmdDelete.Enabled = False
        Label1.Top = 0 : Label1.Left = 0
        Label1.Width = Panel1.Width
        Label1.Text = "Define your SC Symbols"

        lblStatus.Text = ""
        lblTotalRecords.Text = ""
        lblTotalRecords.BorderStyle = BorderStyle.None
        cmbSymbolType.DropDownStyle = ComboBoxStyle.DropDownList
        ' Setting SelectedIndex to 0 on an empty combo would throw, hence the count check.
        If cmbSymbolType.Items.Count > 0 Then cmbSymbolType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Closes any open recordset and connection before opening again, because Open on an
    ''' already-open recordset fails. Errors are only shown, not rethrown, so callers must check
    ''' rsSymbols.State afterwards.
    ''' </summary>
    Public Sub Open_rsSymbols()
        Try
            If rsSymbols.State = ADODB.ObjectStateEnum.adStateOpen Then
                rsSymbols.Close()
                If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
            End If

            ConnectCN8()
            ' A keyset cursor with optimistic locking gives a real RecordCount and allows AddNew,
            ' Find, Delete and field edits on the same recordset.
            rsSymbols.Open("select * from SpChr", CN8, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)


        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)

        End Try
    End Sub

    Public Sub Close_rsSymbols()
        If rsSymbols.State = ADODB.ObjectStateEnum.adStateOpen Then rsSymbols.Close()
        If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds lstSymbols from the whole table, one item per usable row, then closes the recordset
    ''' and connection.
    ''' </summary>
    Public Sub FilllstSymbols()
        Try
            Call Open_rsSymbols()
            lblTotalRecords.Text = "Total Symbols in Symbols=" & rsSymbols.RecordCount
            lstSymbols.Items.Clear()
            If rsSymbols.RecordCount = 0 Then
                Call Close_rsSymbols()
                Exit Sub
            End If

            rsSymbols.MoveFirst()

            While Not rsSymbols.EOF
                ' A row missing its key, description or value gets no list item, so the list can
                ' be shorter than the total shown in lblTotalRecords.
                If Not IsDBNull(rsSymbols("AutoRecordNo").Value) And Not IsDBNull(rsSymbols("Description").Value) And Not IsDBNull(rsSymbols("SymbolValue").Value) Then
                    Dim autoRecordNo As Integer = CInt(rsSymbols("AutoRecordNo").Value)
                    Dim description As String = rsSymbols("Description").Value.ToString
                    Dim SymbolValue As String = rsSymbols("SymbolValue").Value.ToString
                    Dim symbolType As Integer
                    If Not IsDBNull(rsSymbols("SymbolType").Value) Then
                        ' Val turns non-numeric text into 0, so such a type counts as literal
                        ' text. A null type becomes -1 and shows "Invalid SymbolType".
                        symbolType = CInt(Val(rsSymbols("SymbolType").Value))
                    Else
                        symbolType = -1
                    End If

                    Dim displayText As String = description & " - "
                    ' Example: description "Star", type 1 and value "9733" give "Star - " followed
                    ' by ChrW(9733), the black star from the common-symbols table.
                    If symbolType = 0 Then
                        displayText &= SymbolValue
                    ElseIf symbolType = 1 Then
                        Try
                            ' CInt throws InvalidCastException for non-numeric text, and ChrW
                            ' throws ArgumentException for codes outside its range. Both cases
                            ' show "Invalid ChrW" instead of stopping the loop.
                            Dim chrWCode As Integer = CInt(SymbolValue)
                            displayText &= ChrW(chrWCode)
                        Catch ex As ArgumentException
                            displayText &= "Invalid ChrW"
                        Catch ex As InvalidCastException
                            displayText &= "Invalid ChrW"
                        End Try
                    Else
                        displayText &= "Invalid SymbolType"
                    End If

                    Dim lsVariableItem As New ListBoxItemWithTag(displayText, autoRecordNo)
                    lstSymbols.Items.Add(lsVariableItem)
                End If


                rsSymbols.MoveNext()
            End While

            If rsSymbols.State = ADODB.ObjectStateEnum.adStateOpen Then rsSymbols.Close()
            If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()


        Catch ex As Exception
            MessageBox.Show("Error: " & ex.Message)
        End Try
    End Sub

    Private Sub lstSymbols_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSymbols.SelectedIndexChanged
        ' The index is -1 when nothing is selected, for example while the list is being cleared
        ' and refilled.
        If lstSymbols.SelectedIndex = -1 Then Exit Sub

        Dim selectedItem As ListBoxItemWithTag = CType(lstSymbols.SelectedItem, ListBoxItemWithTag)

        ' Retrieve the AutoRecordNo from the selected item
        SelectedSymbolRecord = selectedItem.AutoRecordNo

        isNewSymbol = False
        Call ShowCMDButtons()
        lblSymbol.Text = ""
        Call ShowSelectedSymbol()
    End Sub


    ''' <summary>
    ''' Loads the single row for SelectedSymbolRecord into the description box, the value box and
    ''' the type combo, and previews the resulting character in lblSymbol.
    ''' </summary>
    Public Sub ShowSelectedSymbol()

        If rsSymbols.State = ADODB.ObjectStateEnum.adStateOpen Then
            rsSymbols.Close()
            If CN1.State = ADODB.ObjectStateEnum.adStateFetching Then CN8.Close()
        End If
        ConnectCN8()

        ' The key is an Integer, so it is concatenated into the query without quotes.
        QueryString = "SELECT * FROM SpChr WHERE AutoRecordNo=" & SelectedSymbolRecord
        rsSymbols.Open(QueryString, CN8, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        If rsSymbols.RecordCount = 0 Then Exit Sub

        'Initialize fields
        txtDesription.Text = ""
        txtChrW.Text = ""
        If cmbSymbolType.Items.Count > 0 Then cmbSymbolType.SelectedIndex = 0


        rsSymbols.MoveFirst()

        Dim SymbolType As Byte = 0
        Dim description As String = ""
        Dim sValue As String = ""

        'First time selectionType might be null
        If Not IsDBNull(rsSymbols("SymbolType").Value) Then
            ' The stored type is used directly as the combo index, so it must be within the
            ' combo's item count.
            If Val(rsSymbols("SymbolType").Value) >= 0 Then
                SymbolType = CByte(Val(rsSymbols("SymbolType").Value))
                cmbSymbolType.SelectedIndex = SymbolType
            End If
        End If


        If Not IsDBNull(rsSymbols("Description").Value) Then
            If (rsSymbols("Description").Value <> "") Then
                description = rsSymbols("Description").Value
                txtDesription.Text = description
            End If
        End If

        If Not IsDBNull(rsSymbols("SymbolValue").Value) Then
            If (rsSymbols("SymbolValue").Value <> "") Then
                sValue = rsSymbols("SymbolValue").Value
                txtChrW.Text = sValue
            End If
        End If


        ' Type 0 shows the text as stored. Any other type is treated as a code, so "9733" previews
        ' as ChrW(9733).
        If SymbolType = 0 Then
            lblSymbol.Text = sValue
        Else
            SymbolType = 1
            Try
                lblSymbol.Text = ChrW(CInt(Val(sValue)))
            Catch ex As ArgumentException
                lblSymbol.Text = "Invalid ChrW"
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Keeps the status text and the Delete button in step with isNewSymbol. Call it after every
    ''' change to that flag.
    ''' </summary>
    Public Sub ShowCMDButtons()
        If isNewSymbol Then
            lblStatus.Text = "New Record (Symbol)"
            cmdDelete.Enabled = False
        Else
            lblStatus.Text = "Edit Record (Symbol)"
            cmdDelete.Enabled = True
        End If
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        isNewSymbol = True
        Call ShowCMDButtons()
        txtDesription.Text = ""
        txtChrW.Text = ""
        lblSymbol.Text = ""
        cmbSymbolType.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Both boxes must be filled. The row is then either added or found by key, and its fields are
    ''' overwritten.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        If txtDesription.Text = "" Or txtChrW.Text = "" Then
            lblStatus.Text = "Pl enter info in both boxes."
            Exit Sub
        End If

        Call Open_rsSymbols()
        ' Open_rsSymbols swallows its errors, so the state check is the only sign that the open
        ' failed.
        If rsSymbols.State <> ADODB.ObjectStateEnum.adStateOpen Then
            Call Close_rsSymbols()
            Exit Sub
        End If

        If isNewSymbol = False Then
            If rsSymbols.RecordCount > 0 Then
                rsSymbols.MoveFirst()
                ' Find searches forward from the current row, which is why MoveFirst comes first.
                ' If no row matches, the cursor ends at EOF.
                rsSymbols.Find("AutoRecordNo=" & SelectedSymbolRecord)
                If rsSymbols.EOF Then
                    MsgBox("No record")
                    Call Close_rsSymbols()
                    Exit Sub
                End If
            End If
        ElseIf isNewSymbol = True Then
            rsSymbols.AddNew()
        End If

        ' The combo index is stored as the type, so item 0 must be the literal-text type and item
        ' 1 the character-code type.
        If cmbSymbolType.SelectedIndex >= 0 Then rsSymbols("SymbolType").Value = cmbSymbolType.SelectedIndex
        If Not txtDesription.Text = "" Then rsSymbols("Description").Value = Trim(txtDesription.Text)
        If Not txtChrW.Text = "" Then rsSymbols("SymbolValue").Value = Trim(txtChrW.Text)

        rsSymbols.UpdateBatch()

        If isNewSymbol = True Then
            lblTotalRecords.Text = "A new revison record  saved successfully. Total Records=" & rsSymbols.RecordCount
            ' Takes the key of the last row in the keyset as the new row's key. Switching to edit
            ' mode on it makes a second Save edit this row instead of adding a duplicate.
            rsSymbols.MoveLast()
            SelectedSymbolRecord = CInt(rsSymbols("AutoRecordNo").Value)
        Else
            lblTotalRecords.Text = "A  symbol  record  edited and saved successfully. Total Records=" & rsSymbols.RecordCount
        End If

        isNewSymbol = False
        Call ShowCMDButtons()

        If rsSymbols.State = ADODB.ObjectStateEnum.adStateOpen Then
            rsSymbols.Close()
            If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
        End If

        ' FilllstSymbols reopens the table itself, which is why the recordset is closed just
        ' before it.
        Call FilllstSymbols()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        ' Nothing is deleted in new-record mode or before any row has been selected or saved.
        If isNewSymbol Or SelectedSymbolRecord = 0 Then Exit Sub
        If MsgBox("Are you sure to delete selected record?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        Call Open_rsSymbols()
        If rsSymbols.State <> ADODB.ObjectStateEnum.adStateOpen Then
            Call Close_rsSymbols()
            Exit Sub
        End If

        If rsSymbols.RecordCount = 0 Then
            MsgBox("No records in database for deletion.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        rsSymbols.MoveFirst()
        ' As in Save, MoveFirst comes first because Find only searches forward from the current
        ' row.
        rsSymbols.Find("AutoRecordNo=" & SelectedSymbolRecord)

        If Not rsSymbols.EOF Then
            rsSymbols.Delete()
        Else
            MsgBox("Record not found.", MsgBoxStyle.Exclamation)
        End If

        lblTotalRecords.Text = "After deleting, total: records= " & rsSymbols.RecordCount

        'Close recordset and connection
        If rsSymbols.State = ADODB.ObjectStateEnum.adStateOpen Then
            rsSymbols.Close()
            If CN8.State = ADODB.ObjectStateEnum.adStateOpen Then CN8.Close()
        End If

        ' The list is refilled first. The New click then clears the fields and sets isNewSymbol to
        ' True, which disables Delete.
        Call FilllstSymbols()
        cmdNew.PerformClick()
        Call ShowCMDButtons()
    End Sub

    ''' <summary>
    ''' Builds a plain-text table of code and glyph pairs and shows it inside pre tags in the WB1
    ''' browser control.
    ''' </summary>
    Private Sub DisplayCommonSymbols()
        ' Define your commonSymbols dictionary as you initially defined
        Dim commonSymbols As New System.Text.StringBuilder()
        Dim commonSymbols1 As New Dictionary(Of Integer, String)

        commonSymbols1.Add(&H2605, "★") ' U+2605 Black Star
        commonSymbols1.Add(&H2606, "☆") ' U+2606 White Star
        commonSymbols1.Add(&H25C6, "◆")
        commonSymbols1.Add(&H25C7, "◇")
        commonSymbols1.Add(&H25B2, "▲")
        commonSymbols1.Add(&H25B3, "△")
        commonSymbols1.Add(&H25BC, "▼")
        commonSymbols1.Add(&H25BD, "▽")
        commonSymbols1.Add(&H25CF, "●")
        commonSymbols1.Add(&H25CB, "○")
        commonSymbols1.Add(&H25D8, "◘")
        commonSymbols1.Add(&H25D9, "◙")
        commonSymbols1.Add(&H25CE, "◎")

        'Check and Cross Mark
        commonSymbols1.Add(&H2714, "✔")
        commonSymbols1.Add(&H2716, "✖")

        'Circled Latin alphabets also can be found in Window Character Map
        Dim asciiCode As Integer = 65 'Upper Case A
        ' Runs from 65 to 90, the letters A to Z. Adding 9333 gives 9398 for the circled capital A
        ' through 9423 for the circled capital Z.
        For i As Integer = asciiCode To asciiCode + 25
            Dim CircledCode As Integer = i + 9333
            commonSymbols1.Add(CircledCode, ChrW(CircledCode).ToString)
        Next

        For Each code As Integer In commonSymbols1.Keys
            ' Keys are formatted in decimal, so &H2605 is listed as 9733. That number can be typed
            ' into the value box with the character-code type.
            commonSymbols.AppendLine(String.Format("Code: {0}, Symbol: {1}", code, commonSymbols1(code)))
        Next

        ' Display the symbols in the WebBrowser control
        Me.WB1.DocumentText = String.Format("<html><body><pre>{0}</pre></body></html>", commonSymbols.ToString())
    End Sub


    ''' <summary>
    ''' Only closes the form. Each database method has already closed its own recordset and
    ''' connection.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
End Class
