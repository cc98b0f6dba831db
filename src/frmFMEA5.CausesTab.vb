Imports ADODB

Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hides the browser and brings back the four action buttons. Hiding itself last leaves this
    ''' close button usable only while the browser is shown.
    ''' </summary>
    Private Sub cmdCloseRTB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCloseRTB.Click
        wb1.Visible = False
        cmdNewFM.Visible = True
        cmdSaveFM.Visible = True
        cmdDeleteFM.Visible = True
        cmdDefinitions.Visible = True
        cmdCloseRTB.Visible = False
    End Sub

    ''' <summary>
    ''' DropDownList stops free typing, so each rating and status combo can hold only a listed
    ''' value. An empty combo is skipped, because setting SelectedIndex to 0 on it would throw.
    ''' </summary>
    Public Sub Defaults_Tabpage4()
        cmbORating.DropDownStyle = ComboBoxStyle.DropDownList
        cmbDrating.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNewSRating.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNewORating.DropDownStyle = ComboBoxStyle.DropDownList
        cmbNewDRating.DropDownStyle = ComboBoxStyle.DropDownList
        cmbStatus.DropDownStyle = ComboBoxStyle.DropDownList
        If cmbORating.Items.Count > 0 Then cmbORating.SelectedIndex = 0
        If cmbDrating.Items.Count > 0 Then cmbDrating.SelectedIndex = 0
        If cmbNewSRating.Items.Count > 0 Then cmbNewSRating.SelectedIndex = 0
        If cmbNewORating.Items.Count > 0 Then cmbNewORating.SelectedIndex = 0
        If cmbNewDRating.Items.Count > 0 Then cmbNewDRating.SelectedIndex = 0
        If cmbStatus.Items.Count > 0 Then cmbStatus.SelectedIndex = 0
        pnlCFT.Visible = False
    End Sub

    ''' <summary>
    ''' Sizes the controls of the fifth tab from the sizes of Panel11 and the tab itself. For
    ''' example, a tab 1000 wide with lstOP3 200 wide gives iw = 790, so Panel41 and Panel42 are
    ''' about 395 each.
    ''' </summary>
    Public Sub Layout_TabPage4()
        'Large Panel 31 handled at TC Level
        lstOP3.Top = 2
        lstOP3.Height = Panel11.Height * 0.4
        lstOP3.Left = 10
        lstOP3.Width = Panel11.Width * 0.2
        ' iw is the width left beside lstOP3 after a 10-pixel margin. TabPages(4) needs the
        ' control to have at least five tabs.
        Dim iw As Int32 = TC1.TabPages(4).Width - lstOP3.Width - 10
        Dim ih As Int32 = TC1.TabPages(4).Height

        '*** Large panel Panel41
        Panel41.Top = lstOP3.Top
        Panel41.Height = ih * 0.6
        Panel41.Left = lstOP3.Left + lstOP3.Width + 5
        Panel41.Width = iw * 0.5

        '*** Items in Panel41
        lblPanel41.Top = 0
        lblPanel41.Left = 0

        lblFC.Top = lblPanel41.Top + lblPanel41.Height + 5
        lblFC.Left = 14
        pnlFM.Top = lblFC.Top
        ' pnlFM is placed from txtFC's current position, so txtFC must already be placed when this
        ' runs.
        pnlFM.Left = txtFC.Left + txtFC.Width + 10

        ' Each label is stacked below the one before it with a 2-pixel gap. Their order depends on
        ' the heights set at design time.
        lblElements.Top = pnlFM.Top + pnlFM.Height + 2
        lblElements.Left = pnlFM.Left

        lblRatingCause1.Top = lblElements.Top + lblElements.Height + 2
        lblRatingCause1.Left = lblElements.Left
        lblRatingCause1.BorderStyle = BorderStyle.None

        lblRatingCause2.Top = lblRatingCause1.Top + lblRatingCause1.Height + 2
        lblRatingCause2.Left = lblElements.Left
        lblRatingCause2.BorderStyle = BorderStyle.None

        cmdDuplicateFC.Top = cmdSaveFC.Top
        cmdDuplicateFC.Left = cmdSaveFC.Left + cmdSaveFC.Width + 2

        lstFM2.Top = lstOP3.Top + lstOP3.Height + 50
        lstFM2.Height = TC1.TabPages(4).Height - Panel41.Height - 5
        lstFM2.Left = lstOP3.Left
        lstFM2.Width = Panel11.Width * 0.2


        '*** Large panel Panel42
        Panel42.Top = Panel41.Top
        Panel42.Height = Panel41.Height
        Panel42.Left = Panel41.Left + Panel41.Width + 2
        Panel42.Width = iw * 0.5

        '*** Items in Panel42
        lblPanel42.Top = 0
        lblPanel42.Left = 0
        lblPanel42.Width = Panel42.Width

        ' These values replace the lstFM2 position set earlier in this method. lstFM2 therefore
        ' ends up under Panel41, 40% of its width, and 100 pixels short of the tab bottom.
        lstFM2.Top = Panel41.Top + Panel41.Height + 5
        lstFM2.Height = TC1.TabPages(4).Height - (Panel41.Top + Panel41.Height) - 100
        lstFM2.Left = Panel41.Left
        lstFM2.Width = Panel41.Width * 0.4

        '*** Large panel Panel44
        Panel44.Top = lstFM2.Top
        Panel44.Height = lstFM2.Height
        Panel44.Left = lstFM2.Left + lstFM2.Width + 5
        ' Panel44 fills the rest of the row beside lstFM2, out to the right edge of Panel42. For
        ' example, with Panel41 and Panel42 at 400 and lstFM2 at 160, the width is 400 + 400 + 5 -
        ' 160 = 645.
        Panel44.Width = Panel41.Width + Panel42.Width + 5 - lstFM2.Width

        '*** Items in Panel44
        gridCauses.Top = 5
        ' The grid is kept 20 pixels smaller than Panel44 in both directions, which leaves a
        ' margin inside the panel.
        gridCauses.Height = Panel44.Height - 20
        gridCauses.Left = 2
        gridCauses.Width = Panel44.Width - 20

    End Sub

    ''' <summary>
    ''' Fills lstOP2 with the process steps of the current part, sorted by operation number. Each
    ''' item carries the visible OPNo and the AutoRecordNo key that the selection handler stores.
    ''' </summary>
    Public Sub PopulateLstOP2()

        ' CN2 must be connected before the recordset is opened on it.
        ConnectCN2()

        Dim strPN As String = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
        Dim rsPN As New ADODB.Recordset

        rsPN.Open(strPN, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        lstOP2.Items.Clear()

        ' With no steps, the list is left empty and the recordset is still closed.
        If Not rsPN.EOF Then
            rsPN.MoveFirst()

            While Not rsPN.EOF

                Dim opitem As New OPNoItem

                opitem.OPNo = rsPN.Fields("OPNo").Value.ToString
                opitem.AutoRecordNo = rsPN.Fields("AutoRecordNo").Value
                lstOP2.Items.Add(opitem)
                rsPN.MoveNext()
            End While
        End If
        rsPN.Close()
        rsPN = Nothing
    End Sub

    ''' <summary>
    ''' An empty selection forgets the step, disables Panel31 and empties lstFM1, so nothing is
    ''' saved under the old step. A real selection stores the step and reloads lstFM1 from it.
    ''' </summary>
    Private Sub lstOP2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstOP2.SelectedIndexChanged

        If lstOP2.SelectedIndex = -1 Then
            SelectedOPRecord2 = 0
            Panel31.Enabled = False
            lstFM1.Items.Clear()
            lstFM1.Enabled = False
            Exit Sub
        End If

        ' The item was added as an OPNoItem by PopulateLstOP2, so the cast gives back both the
        ' number and the key.
        Dim opitem As OPNoItem = lstOP2.SelectedItem

        SelectedOPNo2 = opitem.OPNo
        SelectedOPRecord2 = opitem.AutoRecordNo

        Panel31.Enabled = True
        lstFM1.Enabled = True
        ' lstFM1 is cleared before PopulateLstFM1 runs, so entries from the step picked before do
        ' not remain.
        lstFM1.Items.Clear()

        PopulateLstFM1()
    End Sub

    ''' <summary>
    ''' Runs the same query as PopulateLstOP2, but fills lstOP3, which drives the failure-mode list,
    ''' the elements label and the causes grid.
    ''' </summary>
    Public Sub PopulateLstOP3()
        ConnectCN2()

        Dim strPN As String = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
        Dim rsPN As New ADODB.Recordset

        rsPN.Open(strPN, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        lstOP3.Items.Clear()

        If Not rsPN.EOF Then
            rsPN.MoveFirst()

            While Not rsPN.EOF

                Dim opitem As New OPNoItem

                opitem.OPNo = rsPN.Fields("OPNo").Value.ToString
                opitem.AutoRecordNo = rsPN.Fields("AutoRecordNo").Value
                lstOP3.Items.Add(opitem)
                rsPN.MoveNext()
            End While
        End If
        rsPN.Close()
        rsPN = Nothing

    End Sub

    ''' <summary>
    ''' An empty selection shows a message, disables the lists and panels that depend on a step, and
    ''' clears the grid and Panel41, then stops.
    ''' </summary>
    Private Sub lstOP3_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstOP3.SelectedIndexChanged

        If lstOP3.SelectedIndex = -1 Then
            lblMessage3.Text = "You clicked on an empty record."
            Panel41.Enabled = True
            Panel44.Enabled = False
            Panel42.Enabled = False
            lstFM2.Enabled = False
            gridCauses.Enabled = False
            CleargridCauses()
            ClearPanel41()
            Exit Sub
        End If

        Dim opitem As OPNoItem = lstOP3.SelectedItem

        SelectedOPNo3 = opitem.OPNo
        SelectedOPRecord3 = opitem.AutoRecordNo

        ' SelectedOPNo3 and mPartID are turned into text by the string concatenation.
        lblMessage3.Text = "OP: " & SelectedOPNo3 & " for Part ID: " & mPartID

        Panel41.Enabled = True
        Panel44.Enabled = True
        Panel42.Enabled = True

        ' The order matters here. lstFM2 is refilled for the new step, and the grid is disabled
        ' and cleared until a failure mode is chosen. The old Panel41 values are then cleared, and
        ' the elements for the step are loaded last.
        lstFM2.Items.Clear()
        PopulateLstFM2()
        lstFM2.Enabled = True
        gridCauses.Enabled = False
        CleargridCauses()

        ClearPanel41()

        ' GetElements overwrites this text with its own heading and element list once the step has
        ' a key.
        lblElements.Text = "OP: " & SelectedOPNo3 & " for Part ID: " & mPartID
        GetElements()

    End Sub

    ''' <summary>
    ''' Builds lblElements as a heading line followed by one line per element, for example
    ''' "Spindle(Machine)". Both the part key and the step key must be non-zero, or the label is
    ''' left as it was.
    ''' </summary>
    Public Sub GetElements()

        If SelectedPartRecord = 0 Or SelectedOPRecord3 = 0 Then Exit Sub

        ' The recordset and CN2 are closed first, so that ConnectCN2 and Open start from a closed
        ' state on each call.
        If rsElements.State = ObjectStateEnum.adStateOpen Then rsElements.Close()
        If CN2.State = ObjectStateEnum.adStateOpen Then CN2.Close()

        AllElements = "Elements for OP  # " & SelectedOPNo3 & ", Part ID:" & mPartID & vbCrLf
        lblElements.Text = AllElements

        ConnectCN2()

        QueryString = "SELECT * FROM Elements WHERE  OPRecordID = " & SelectedOPRecord3 & " ORDER BY ElementType"

        rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
        ' If Open leaves the recordset closed, the method stops with only the heading in the
        ' label.
        If rsElements.State = ObjectStateEnum.adStateClosed Then Exit Sub

        Dim FType As Byte
        If rsElements.RecordCount > 0 Then
            rsElements.MoveFirst()
            While Not rsElements.EOF
                ' A null ElementType keeps the FType of the row before. A type outside the five
                ' cases keeps the StrElement of the row before. In either case the row shows the
                ' earlier kind in brackets.
                If Not IsDBNull(rsElements.Fields("ElementType").Value) Then FType = rsElements.Fields("ElementType").Value
                Select Case FType
                    Case FCType.Man
                        StrElement = "Man"
                    Case FCType.Machine
                        StrElement = "Machine"
                    Case FCType.Material
                        StrElement = "Material"
                    Case FCType.Method
                        StrElement = "Method"
                    Case FCType.Environment
                        StrElement = "Environment"
                End Select
                AllElements = AllElements + rsElements.Fields("elename").Value & "(" & StrElement & ")" & vbCrLf
                rsElements.MoveNext()
            End While
        Else
            ' With no rows, the heading is replaced and not added to, so only this one line is
            ' shown.
            AllElements = "No elements defined for  " & SelectedOPNo3
        End If
        lblElements.Text = AllElements

        ' Closing here means nothing stays open between calls.
        If rsElements.State = ObjectStateEnum.adStateOpen Then rsElements.Close()
        If CN2.State = ObjectStateEnum.adStateOpen Then CN2.Close()

    End Sub

    ''' <summary>
    ''' Reads the chosen failure mode's three severities and its special-characteristic mark from
    ''' one FModes row. It stores the severities in the fields and writes the mark to lblSCMark2.
    ''' </summary>
    Public Sub GetFMInfo()
        If rsFModes2.State = ObjectStateEnum.adStateOpen Then
            rsFModes2.Close()
            If CN5.State = ObjectStateEnum.adStateOpen Then CN5.Close()
        End If

        ConnectCN5()
        QueryString = "SELECT * FROM FModes WHERE AutoRecordNo=" & SelectedFMRecord2

        rsFModes2.Open(QueryString, CN5, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        ' AndAlso skips the comparison with 0 when the value is DBNull, so a null column becomes 0
        ' without an error.
        If Not IsDBNull(rsFModes2.Fields("S1").Value) AndAlso rsFModes2.Fields("S1").Value <> 0 Then
            Severity1 = rsFModes2.Fields("S1").Value
        Else
            Severity1 = 0
        End If

        If Not IsDBNull(rsFModes2.Fields("S2").Value) AndAlso rsFModes2.Fields("S2").Value <> 0 Then
            Severity2 = rsFModes2.Fields("S2").Value
        Else
            Severity2 = 0
        End If

        If Not IsDBNull(rsFModes2.Fields("S3").Value) AndAlso rsFModes2.Fields("S3").Value <> 0 Then
            Severity3 = rsFModes2.Fields("S3").Value
        Else
            Severity3 = 0
        End If

        ' MaxSeverity is set only when all three severities are set. For example, 7, 9, 5 gives 9,
        ' but 7, 9 and a null gives 0.
        If Severity1 <> 0 AndAlso Severity2 <> 0 AndAlso Severity3 <> 0 Then
            MaxSeverity = Severity1
            If Severity2 > MaxSeverity Then MaxSeverity = Severity2
            If Severity3 > MaxSeverity Then MaxSeverity = Severity3
        Else
            MaxSeverity = 0
        End If

        Dim SCType As Byte = 0
        Dim SCvalue As String = ""
        ' A null or empty symbol type blanks the mark. Otherwise the type picks how SCSymbolValue
        ' is shown.
        If Not IsDBNull(rsFModes2.Fields("SCSymbolType").Value) AndAlso rsFModes2.Fields("SCSymbolType").Value <> "" Then
            SCType = rsFModes2.Fields("SCSymbolType").Value
            If Not IsDBNull(rsFModes2.Fields("SCSymbolValue").Value) Then
                SCvalue = rsFModes2.Fields("SCSymbolValue").Value.ToString
            End If

            ' Text shows the stored value as it is. Windings parses the value as an integer and
            ' shows the character with that code. Non-numeric text, a code outside ChrW's range, or
            ' any other type, blanks the label.
            Select Case SCType
                Case SCSymbol.Text
                    lblSCMark2.Text = SCvalue
                Case SCSymbol.Windings
                    Dim n As Int32
                    Dim numberparsed As Boolean = Int32.TryParse(SCvalue, n)
                    If numberparsed AndAlso n >= -32768 AndAlso n <= 65535 Then
                        lblSCMark2.Text = ChrW(n).ToString
                    Else
                        lblSCMark2.Text = ""
                    End If
                Case Else
                    lblSCMark2.Text = ""
            End Select

        Else
            lblSCMark2.Text = ""
        End If

        If rsFModes2.State = ObjectStateEnum.adStateOpen Then
            rsFModes2.Close()
            If CN5.State = ObjectStateEnum.adStateOpen Then CN5.Close()
        End If
    End Sub

    ''' <summary>
    ''' Loads every cause of the chosen failure mode into gridCauses, one record per row, and leaves
    ''' any extra rows empty. Part, operation number and failure mode must all be non-zero, or the
    ''' grid is left as it was.
    ''' </summary>
    Public Sub FillgridCauses()

        If SelectedPartRecord = 0 Or SelectedOPNo3 = 0 Or SelectedFMRecord2 = 0 Then Exit Sub

        ' The grid is cleared first, so an empty result does not leave rows from the failure mode
        ' shown before.
        CleargridCauses()

        If rsFMCauses.State = ObjectStateEnum.adStateOpen Then
            rsFMCauses.Close()
            If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
        End If

        ConnectCN6()

        QueryString = "SELECT * FROM FMCauses WHERE FMRecordID=" & SelectedFMRecord2

        rsFMCauses.Open(QueryString, CN6, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)

        ' With no causes, a message is shown and the method returns before the grid is enabled.
        If rsFMCauses.RecordCount = 0 Then
            lblMessage3.Text = " No cause(s) in database for FM: " & SelectedFM2
            rsFMCauses.Close()
            If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
            Exit Sub
        End If

        gridCauses.Enabled = True
        ' The grid always has at least 20 rows. A larger set gets two spare rows, for example 25
        ' causes give 27 rows.
        If rsFMCauses.RecordCount < 20 Then
            gridCauses.RowCount = 20
        Else
            gridCauses.RowCount = rsFMCauses.RecordCount + 2
        End If

        Dim i As Byte = 0
        rsFMCauses.MoveFirst()
        ' The row count also bounds the loop, so no more records are read than there are rows.
        While Not rsFMCauses.EOF And i < gridCauses.RowCount

            ' Each column is written only when the value is not null and, for text, not empty.
            ' Other cells keep the blank value left by CleargridCauses.
            If Not IsDBNull(rsFMCauses.Fields("AutoRecordNo").Value) Then
                If rsFMCauses.Fields("AutoRecordNo").Value <> 0 Then
                    gridCauses.Rows(i).Cells(0).Value = rsFMCauses.Fields("AutoRecordNo").Value
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("FC").Value) Then
                If rsFMCauses.Fields("FC").Value <> "" Then
                    gridCauses.Rows(i).Cells(1).Value = rsFMCauses.Fields("FC").Value
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("PC").Value) Then
                If rsFMCauses.Fields("PC").Value <> "" Then
                    gridCauses.Rows(i).Cells(2).Value = rsFMCauses.Fields("PC").Value
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("DC").Value) Then
                If rsFMCauses.Fields("DC").Value <> "" Then
                    gridCauses.Rows(i).Cells(3).Value = rsFMCauses.Fields("DC").Value
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("Opti_PC").Value) Then
                If rsFMCauses.Fields("Opti_PC").Value <> "" Then
                    ' Column 4 is skipped, so the record fills columns 0 to 3 and 5 to 13.
                    gridCauses.Rows(i).Cells(5).Value = rsFMCauses.Fields("Opti_PC").Value
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_DC").Value) Then
                If rsFMCauses.Fields("Opti_DC").Value <> "" Then
                    ' Opti_DC is trimmed before display. The other text fields are shown
                    ' unchanged.
                    gridCauses.Rows(i).Cells(6).Value = Trim(rsFMCauses.Fields("Opti_DC").Value)
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_Respo").Value) Then
                If rsFMCauses.Fields("Opti_Respo").Value <> "" Then
                    gridCauses.Rows(i).Cells(7).Value = rsFMCauses.Fields("Opti_Respo").Value
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("Opti_Target").Value) Then
                ' .Date drops the time part, so the cell shows midnight of the stored day.
                gridCauses.Rows(i).Cells(8).Value = rsFMCauses.Fields("Opti_Target").Value.Date
            End If

            Dim STCType As Byte = 0
            Dim STypeCode As String = ""

            If Not IsDBNull(rsFMCauses.Fields("Opti_Status").Value) Then
                ' Val gives 0 for text that is not a number, so such a status passes this test.
                ' The status is then converted to a Byte and matched against FMStatus.
                If Val(rsFMCauses.Fields("Opti_Status").Value) >= 0 Then
                    STCType = rsFMCauses.Fields("Opti_Status").Value

                    Select Case STCType
                        Case FMStatus.Open
                            STypeCode = "Open"
                        Case FMStatus.DecisionPending
                            STypeCode = "Decision Pending"
                        Case FMStatus.ImpPending
                            STypeCode = "Implementation pending"
                        Case FMStatus.Completed
                            STypeCode = "Completed"
                        Case FMStatus.NotImplemented
                            STypeCode = "Not Implemented"
                    End Select

                    ' A status that matches no case is written as an empty string.
                    gridCauses.Rows(i).Cells(9).Value = STypeCode
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("ActionsTaken").Value) Then
                If rsFMCauses.Fields("ActionsTaken").Value <> "" Then
                    gridCauses.Rows(i).Cells(10).Value = rsFMCauses.Fields("ActionsTaken").Value
                End If
            End If

            If Not IsDBNull(rsFMCauses.Fields("CompletionDate").Value) Then
                gridCauses.Rows(i).Cells(11).Value = rsFMCauses.Fields("CompletionDate").Value.Date
            End If

            If Not IsDBNull(rsFMCauses.Fields("SC2").Value) Then
                If rsFMCauses.Fields("SC2").Value <> "" Then
                    gridCauses.Rows(i).Cells(12).Value = rsFMCauses.Fields("SC2").Value
                End If
            End If
            If Not IsDBNull(rsFMCauses.Fields("Remarks").Value) Then
                If rsFMCauses.Fields("Remarks").Value <> "" Then
                    gridCauses.Rows(i).Cells(13).Value = rsFMCauses.Fields("Remarks").Value
                End If
            End If

            ' The row index and the record advance together, so row i always holds the i-th cause.
            i = i + 1
            rsFMCauses.MoveNext()
        End While

        ' The recordset and CN6 are closed after filling, so the next call starts with both
        ' closed.
        If rsFMCauses.State = ObjectStateEnum.adStateOpen Then
            rsFMCauses.Close()
            If CN6.State = ObjectStateEnum.adStateOpen Then CN6.Close()
        End If

    End Sub

End Class
