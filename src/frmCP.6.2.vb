' Loads control plan data from the database into this form through ADODB recordsets that stay open
' only for the length of each call. ShowCPRevRecord fills the revision panel from one cpRev row,
' and cmdRevNew_Click prepares that panel for a new revision, using the part's latest revision as
' a template. FillGridCP lists the CP rows of the selected operation in GridCP. The two revision
' methods share CN3 and rsCPRev, and FillGridCP uses CN4 and rsCP; each method closes these before
' reopening them. ShowCMDButtons sets the labels and delete buttons from the isNewCP and isNewRev
' flags, which callers must set first.
Imports System.Windows
Imports ADODB


Partial Public Class frmCP
    Inherits System.Windows.Forms.Form

    'procedure show cp revision information
    Public Sub ShowCPRevRecord()
        Try

            ' Both a part and a revision must be selected; "= Nothing" compares against the type's
            ' default value, and Or evaluates both sides.
            If SelectedPartRecord = Nothing Or SelecetdCPRevRecord = Nothing Then Exit Sub
            ' The recordset is closed only when CN3 is open, so a fresh Open below is not refused
            ' because rsCPRev is still open.
            If CN3.State = ObjectStateEnum.adStateOpen Then
                CN3.Close()
                If rsCPRev.State = ObjectStateEnum.adStateOpen Then rsCPRev.Close()
            End If
            ConnectCN3()
            ' The record number is concatenated directly into the SQL text.
            QueryString = "SELECT * FROM cpRev WHERE AutoRecordNo = " & SelecetdCPRevRecord
            rsCPRev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            ' An unknown record number gives an empty recordset; the Finally block still closes
            ' the recordset and connection after this Exit Sub.
            If rsCPRev.EOF = True Then
                MsgBox("No record found", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            rsCPRev.MoveFirst()
            'Clear all the textboxes of the revision panel
            For Each cntrl As Control In Panel3.Controls
                If TypeOf cntrl Is TextBox Then
                    Dim tb As TextBox = DirectCast(cntrl, TextBox)
                    tb.Text = String.Empty
                End If
            Next

            'populate the CP check boxes
            If rsCPRev.Fields("CB1").Value = 1 Then
                CB1.Checked = True
            Else
                CB1.Checked = False
            End If

            If rsCPRev.Fields("CB2").Value = 1 Then
                CB2.Checked = True
            Else
                CB2.Checked = False
            End If

            If rsCPRev.Fields("CB3").Value = 1 Then
                CB3.Checked = True
            Else
                CB3.Checked = False
            End If

            If rsCPRev.Fields("CB4").Value = 1 Then
                CB4.Checked = True
            Else
                CB4.Checked = False
            End If

            If IsDBNull(rsCPRev.Fields("CPNo").Value) = False Then txtCPNo.Text = rsCPRev.Fields("CPNo").Value
            ' Only the date part of the stored value is shown; the time of day is dropped.
            If IsDBNull(rsCPRev.Fields("CPOrigDate").Value) = False Then dtOrigDate.Value = rsCPRev.Fields("CPOrigDate").Value.Date
            If IsDBNull(rsCPRev.Fields("RevNo").Value) = False Then txtCPRevNo.Text = rsCPRev.Fields("RevNo").Value
            If IsDBNull(rsCPRev.Fields("EffDate").Value) = False Then DtRevDate.Value = rsCPRev.Fields("EffDate").Value.Date
            If IsDBNull(rsCPRev.Fields("Note").Value) = False Then txtNote.Text = rsCPRev.Fields("note").Value
            ' Reason is stored as a 1-based code while the combo index is 0-based, so code 1
            ' selects the first entry and code 8 the eighth.
            Dim rsCPRevReason As Byte = 0
            If IsDBNull(rsCPRev.Fields("Reason").Value) = False Then
                rsCPRevReason = rsCPRev.Fields("Reason").Value
                cmbReasons.SelectedIndex = rsCPRevReason - 1

                ' The ECNo column is read only for reason code 8; for other reasons txtECNo is not
                ' set here.
                If rsCPRevReason = 8 Then
                    If IsDBNull(rsCPRev.Fields("ECNo").Value) = False Then txtECNo.Text = rsCPRev.Fields("ECNo").Value
                End If
            End If

            If IsDBNull(rsCPRev.Fields("Details").Value) = False Then txtDetails.Text = rsCPRev.Fields("Details").Value
            If IsDBNull(rsCPRev.Fields("KeyContactName").Value) = False Then txtKeyName.Text = rsCPRev.Fields("KeyContactName").Value
            If IsDBNull(rsCPRev.Fields("KeyContactPhone").Value) = False Then txtKeyPhone.Text = rsCPRev.Fields("KeyContactPhone").Value
            If IsDBNull(rsCPRev.Fields("SuppPlantAppDate").Value) = False Then txtSuppAppDate.Text = rsCPRev.Fields("SuppPlantAppDate").Value
            If IsDBNull(rsCPRev.Fields("CustEnggAppDate").Value) = False Then txtCustEnggAppDate.Text = rsCPRev.Fields("CustEnggAppDate").Value
            If IsDBNull(rsCPRev.Fields("CustQualApvlDate").Value) = False Then txtCustQAAppDate.Text = rsCPRev.Fields("CustQualApvlDate").Value
            If IsDBNull(rsCPRev.Fields("OtherAppDate").Value) = False Then txtOtherAppDate.Text = rsCPRev.Fields("OtherAppDate").Value
            If IsDBNull(rsCPRev.Fields("FormatNo").Value) = False Then txtFormatNo.Text = rsCPRev.Fields("FormatNo").Value
            If IsDBNull(rsCPRev.Fields("FormatRevNo").Value) = False Then txtFormatRevNo.Text = rsCPRev.Fields("FormatRevNo").Value
            If IsDBNull(rsCPRev.Fields("FormatEffDate").Value) = False Then txtFormatEffDate.Text = rsCPRev.Fields("FormatEffDate").Value

            ' Normal path closes the recordset before its connection; the Finally block repeats
            ' this so failures and early exits also release them.
            If rsCPRev.State = ObjectStateEnum.adStateOpen Then
                rsCPRev.Close()
                If CN3.State = ObjectStateEnum.adStateOpen Then CN3.Close()
            End If


        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            Try
                ' Errors while closing are swallowed so the first error message is the only one
                ' the user sees.
                If rsCPRev IsNot Nothing AndAlso rsCPRev.State = ObjectStateEnum.adStateOpen Then rsCPRev.Close()
                If CN3 IsNot Nothing AndAlso CN3.State = ObjectStateEnum.adStateOpen Then CN3.Close()
            Catch ex As Exception
            End Try
        End Try
    End Sub

    'procedure to show the buttons according to case (if new record, then do not show delete button)
    Public Sub ShowCMDButtons()
        ' A CP that is not yet saved has nothing to delete or duplicate, so those buttons are
        ' disabled.
        If isNewCP = True Then
            lblNECP.Text = "New Record (CP)"
            cmdDeleteCP.Enabled = False
            cmdDuplicateCP.Enabled = False
        Else
            lblNECP.Text = "Edit Record (CP)"
            cmdDeleteCP.Enabled = True
            cmdDuplicateCP.Enabled = True
        End If
        ' Same rule for revisions: the delete button is enabled only when editing an existing
        ' revision.
        If isNewRev = True Then
            lblNERev.Text = "New Revision Record "
            cmdRevDelete.Enabled = False
        Else
            lblNERev.Text = "Edit Record"
            cmdRevDelete.Enabled = True
        End If
    End Sub

    'show grid part
    Private Sub cmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShow.Click
        cmdShow.Enabled = False
        cmdHide.Enabled = True
        gridParts.Visible = True
    End Sub

    'close gridpart
    Private Sub cmdHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHide.Click
        cmdShow.Enabled = True
        cmdHide.Enabled = False
        gridParts.Visible = False
    End Sub
    'exit form
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    'procedure to fill the CP grid, based on selected OPNoRecord
    Public Sub FillGridCP()
        Try
            Dim ESCSymbolTypeNum As Integer = 0
            Dim ESCSymbolValue As String = "", ESCSymbol As String = ""
            Dim charNumVal As Integer = 0
            Dim strQuery As String = ""

            ' Clears the grid and message first, so an empty result leaves a blank grid rather
            ' than the previous operation's rows.
            ClearGridCP() 'clear all field
            lblMsg1.Text = ""

            'close any active connection
            If CN4.State = ObjectStateEnum.adStateOpen Then CN4.Close()
            If rsCP.State = ObjectStateEnum.adStateOpen Then rsCP.Close()

            'connect to CN4
            strQuery = "SELECT * FROM CP WHERE OPNoRecord=" & SelectedOPNoRecord & " ORDER BY CharType, CharNo"
            ConnectCN4()
            ' A client-side cursor fetches all rows locally, which lets RecordCount report the
            ' real count used to size the grid.
            rsCP.CursorLocation = CursorLocationEnum.adUseClient
            rsCP.Open(strQuery, CN4, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            If rsCP.EOF Then
                lblMsg1.Text = "No record for this OP and PartID"
                Exit Sub
            End If

            'count the recordset
            Dim NoOfRecord As Integer = rsCP.RecordCount
            ' A negative count, which ADO returns when the count is unknown, is treated as zero.
            If NoOfRecord < 0 Then NoOfRecord = 0

            'add to grid
            If NoOfRecord < 20 Then
                GridCP.RowCount = 20
            Else
                GridCP.RowCount = NoOfRecord + 2
            End If

            Dim iBar As Integer = 0
            rsCP.MoveFirst()

            'if there is a record then
            While Not rsCP.EOF

                'if GridCP.Rows.Count is < recordset.count, then add row to grid
                If iBar >= GridCP.Rows.Count Then GridCP.Rows.Add() 'add one row to the grid

                With rsCP
                    If IsDBNull(.Fields("AutoRecordNo").Value) = False Then GridCP.Rows(iBar).Cells(0).Value = .Fields("AutoRecordNo").Value
                    If IsDBNull(.Fields("CharNo").Value) = False Then GridCP.Rows(iBar).Cells(1).Value = .Fields("CharNo").Value.ToString
                    If IsDBNull(.Fields("CharType").Value) = False Then
                        ' CharType 1 puts the characteristic in column 2; every other type puts it
                        ' in column 3.
                        If .Fields("CharType").Value = 1 Then
                            GridCP.Rows(iBar).Cells(2).Value = .Fields("Char").Value 'Char
                        Else
                            GridCP.Rows(iBar).Cells(3).Value = .Fields("Char").Value 'Char
                        End If
                    End If
                    If IsDBNull(.Fields("Spec").Value) = False Then GridCP.Rows(iBar).Cells(4).Value = .Fields("Spec").Value

                    'Symbols
                    ESCSymbol = ""
                    If IsDBNull(.Fields("SCSymbolType").Value) = False Then

                        ESCSymbolTypeNum = Convert.ToInt32(.Fields("SCSymbolType").Value)
                        If IsDBNull(.Fields("SCSymbolValue").Value) = False Then
                            ESCSymbolValue = .Fields("SCSymbolValue").Value.ToString
                        Else
                            ESCSymbolValue = ""
                        End If
                        ' Type 1 shows the stored text unchanged; type 2 treats the stored value
                        ' as a character code, e.g. "65" becomes "A" through ChrW.
                        Select Case ESCSymbolTypeNum
                            Case 1 'symbol exist
                                ESCSymbol = ESCSymbolValue
                            Case 2 'convert from char no
                                ' A value that is not an integer leaves the symbol empty instead
                                ' of raising an error.
                                If Integer.TryParse(ESCSymbolValue, charNumVal) Then
                                    ESCSymbol = ChrW(charNumVal).ToString
                                End If
                            Case Else
                                ESCSymbol = ""
                        End Select
                    End If
                    ' Column 5 is always written, even with an empty string, unlike the other
                    ' columns.
                    GridCP.Rows(iBar).Cells(5).Value = ESCSymbol 'SC Symbol

                    If IsDBNull(.Fields("EvMethod").Value) = False Then GridCP.Rows(iBar).Cells(6).Value = .Fields("EvMethod").Value
                    If IsDBNull(.Fields("SampleSize").Value) = False Then GridCP.Rows(iBar).Cells(7).Value = .Fields("SampleSize").Value
                    If IsDBNull(.Fields("Frequency").Value) = False Then GridCP.Rows(iBar).Cells(8).Value = .Fields("Frequency").Value
                    If IsDBNull(.Fields("ControlMethod").Value) = False Then GridCP.Rows(iBar).Cells(9).Value = .Fields("ControlMethod").Value
                    If IsDBNull(.Fields("ReactionPlan").Value) = False Then GridCP.Rows(iBar).Cells(10).Value = .Fields("ReactionPlan").Value
                End With

                ' iBar tracks the grid row that matches the current record.
                iBar = iBar + 1
                rsCP.MoveNext()
            End While

            ' The Finally block repeats these closes so an error in the loop still releases the
            ' recordset and CN4.
            If rsCP.State = ObjectStateEnum.adStateOpen Then rsCP.Close()
            If CN4.State = ObjectStateEnum.adStateOpen Then CN4.Close()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            'close conn
            Try
                If rsCP IsNot Nothing AndAlso rsCP.State = ObjectStateEnum.adStateOpen Then rsCP.Close()
                If CN4 IsNot Nothing AndAlso CN4.State = ObjectStateEnum.adStateOpen Then CN4.Close()
            Catch ex As Exception
            End Try
        End Try
    End Sub

    'procedure to add reecord to CP Revision
    Private Sub cmdRevNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRevNew.Click
        Try
            If SelectedPartRecord = Nothing Then
                MsgBox("Please select a part")
                Exit Sub
            End If
            ' Panel must be emptied before the template values are copied in, so nothing from the
            ' previously viewed revision remains.
            ClearPanel3()

            ' Today's date is the default original date; it is replaced below when an earlier
            ' revision exists.
            dtOrigDate.CustomFormat = DateForm
            dtOrigDate.Value = Date.Today
            isNewRev = True
            ShowCMDButtons()

            ' Clearing the selected revision means ShowCPRevRecord exits at once until a saved
            ' revision is selected again.
            SelecetdCPRevRecord = Nothing 'reset the selected cell RecordNoDB 

            'close any active connection
            If rsCPRev.State = ObjectStateEnum.adStateOpen Then
                rsCPRev.Close()
                If CN3.State = ObjectStateEnum.adStateOpen Then CN3.Close()
            End If

            ConnectCN3()
            'query string for revision
            QueryString = "SELECT * FROM cpRev WHERE PartIDRecord=" & SelectedPartRecord & " order by EffDate"
            rsCPRev.Open(QueryString, CN3, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

            'new record, check if this part has previous revision record so user can use as a template
            lblMsg2.Text = rsCPRev.RecordCount & " revision record(s) for this part in database"

            ' With no earlier revision the panel stays empty apart from today's original date.
            If rsCPRev.RecordCount > 0 Then
                rsCPRev.MoveLast()
                'populate the record
                If IsDBNull(rsCPRev.Fields("CPNo").Value) = False Then txtCPNo.Text = rsCPRev.Fields("CPNo").Value
                ' Unlike ShowCPRevRecord, the full stored date-time value is assigned here.
                If IsDBNull(rsCPRev.Fields("CPOrigDate").Value) = False Then dtOrigDate.Value = rsCPRev.Fields("CPOrigDate").Value
                If IsDBNull(rsCPRev.Fields("FormatNo").Value) = False Then txtFormatNo.Text = rsCPRev.Fields("FormatNo").Value
                If IsDBNull(rsCPRev.Fields("FormatRevNo").Value) = False Then txtFormatRevNo.Text = rsCPRev.Fields("FormatRevNo").Value
                If IsDBNull(rsCPRev.Fields("FormatEffDate").Value) = False Then txtFormatEffDate.Text = rsCPRev.Fields("FormatEffDate").Value
            End If

            ' Closed before returning so later calls can reopen rsCPRev and CN3; this method has
            ' no Finally block, so this runs only when no error occurs.
            If rsCPRev.State = ObjectStateEnum.adStateOpen Then
                rsCPRev.Close()
                If CN3.State = ObjectStateEnum.adStateOpen Then CN3.Close()
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub


End Class
