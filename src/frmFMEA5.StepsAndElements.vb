Imports ADODB

Partial Public Class frmFMEA5
    Inherits System.Windows.Forms.Form

#Region " Variable Declarations"


#End Region


#Region " Layout "
    ''' <summary>
    ''' Sizes the tab from Panel11's current size. The operation grid takes half its height and 14%
    ''' of its width, Panel21 gets Panel11's full size, and Panel22 is 1.5 times as wide, each
    ''' placed 2 pixels after the previous one. Example: a Panel11 width of 1000 gives gridOPNo 140
    ''' wide at left 10, Panel21 at left 152, and Panel22 at left 1154 and 1500 wide.
    ''' </summary>
    Public Sub Layout_TabPage2()

        gridOPNo.Top = 2
        gridOPNo.Height = Me.Panel11.Height * 0.5
        gridOPNo.Width = Me.Panel11.Width * 0.14
        gridOPNo.Left = 10

        Panel21.Top = gridOPNo.Top
        Panel21.Height = Panel11.Height
        Panel21.Left = gridOPNo.Left + gridOPNo.Width + 2
        Panel21.Width = Panel11.Width

        lblPanel21.Top = 0
        lblPanel21.Left = 0
        lblPanel21.Width = Panel21.Width

        Panel22.Top = Panel21.Top
        Panel22.Height = Panel21.Height
        Panel22.Left = Panel21.Left + Panel21.Width + 2
        Panel22.Width = Panel21.Width * 1.5

        lblPanel22.Top = 0
        lblPanel22.Width = Panel22.Width

        ' GroupBox1 is stacked under the caption label, and the element grid goes 5 pixels under
        ' the group box. The label and group box heights must therefore be final before this runs.
        GroupBox1.Top = lblPanel22.Top + lblPanel22.Height
        GroupBox1.Width = Panel22.Width

        GridElements.Top = GroupBox1.Top + GroupBox1.Height + 5
        GridElements.Height = Panel22.Height - GroupBox1.Top - GroupBox1.Height - 20
        GridElements.Left = 2
        GridElements.Width = Panel22.Width - 4

        ' Puts the operation message 5 pixels under Label35 so the two do not overlap.
        lblMsgPanel21.Top = Label35.Top + Label35.Height + 5
        lblMsgPanel21.Left = 5

    End Sub

    ''' <summary>
    ''' Blanks the operation and part message before any operation is chosen.
    ''' </summary>
    Public Sub Defaults_Tabpage2()
        lblMsgPanel21.Text = ""
    End Sub
#End Region


#Region " Grid OPNO "

    ''' <summary>
    ''' Sets up gridOPNo as a two-column list. Column 0 holds the hidden AutoRecordNo used for
    ''' lookups, and column 1 shows the operation number. Sorting is turned off so the rows keep the
    ''' "order by opno" order from FillGridOPNO.
    ''' </summary>
    Public Sub SetGridOPNO()
        With gridOPNo

            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False

            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)

            .EnableHeadersVisualStyles = False

            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver

            ' Starts with 10 empty rows; FillGridOPNO later resizes the grid to at least 20 rows.
            .RowCount = 10
            .ColumnCount = 2

            .RowHeadersVisible = False

            For colNumber As Integer = 0 To Me.gridOPNo.ColumnCount - 1
                Me.gridOPNo.Columns(colNumber).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            .Columns(0).Width = 40
            .Columns(0).Visible = False
            .Columns(1).Width = 40


        End With
    End Sub

    ''' <summary>
    ''' Draws every data cell itself. The current cell is filled light blue and all others white,
    ''' the text starts 2 pixels in from the top-left corner, and a one-pixel black border is drawn
    ''' inside the bounds. Header cells have index -1 and keep the default painting.
    ''' </summary>
    Private Sub gridOPNo_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles gridOPNo.CellPainting

        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

            ' Check to see if the cell is selected, if not draw it normally
            If Me.gridOPNo.CurrentCell IsNot Nothing AndAlso e.RowIndex = Me.gridOPNo.CurrentCell.RowIndex AndAlso e.ColumnIndex = Me.gridOPNo.CurrentCell.ColumnIndex Then
                e.Graphics.FillRectangle(Brushes.LightBlue, e.CellBounds)
            Else
                ' Fill the cell with white if not selected
                e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            End If

            ' Draw the cell's value if it exists
            If e.Value IsNot Nothing Then
                Dim cellText As String = e.Value.ToString()

                ' Draw the text
                e.Graphics.DrawString( _
                    cellText, _
                    e.CellStyle.Font, _
                    Brushes.Black, _
                    e.CellBounds.Left + 2, _
                    e.CellBounds.Top + 2)
            End If

            ' Draw the cell's borders
            Using borderPen As New Pen(Color.Black)
                e.Graphics.DrawRectangle( _
                    borderPen, _
                    New Rectangle( _
                        e.CellBounds.Left, _
                        e.CellBounds.Top, _
                        e.CellBounds.Width - 1, _
                        e.CellBounds.Height - 1))
            End Using

            ' Handled stops the grid from painting over this drawing, so the selection colour
            ' comes only from this handler.
            e.Handled = True

        End If

    End Sub


    ''' <summary>
    ''' Loads the operations of the part in SelectedPartRecord into gridOPNo, sorted by operation
    ''' number. It does nothing while no part is chosen.
    ''' </summary>
    Public Sub FillGridOPNO()

        If SelectedPartRecord = 0 Then Exit Sub

        ' Closes a recordset left open by an earlier call, along with its connection, so the Open
        ' below always runs on a connection made by ConnectCN2.
        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If

        ConnectCN2()
        QueryString = "SELECT * FROM processsteps WHERE PartIDRecord=" & SelectedPartRecord & " order by opno"
        rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' With no operations, only the message changes and the grid rows are left as they were.
        If rsOPNos.RecordCount = 0 Then
            Me.lblmessage1.Text = "No record for this PartID"
            Exit Sub
        End If

        Dim rowNo As Integer = 0
        ' Keeps at least 20 rows and adds two spare rows beyond that. For example, 7 operations
        ' give 20 rows and 25 operations give 27.
        If rsOPNos.RecordCount < 20 Then
            gridOPNo.RowCount = 20
        Else
            gridOPNo.RowCount = rsOPNos.RecordCount + 2
        End If

        rsOPNos.MoveFirst()

        Do While rsOPNos.EOF = False

            ' A null field leaves that cell holding whatever it had before.
            If Not IsDBNull(rsOPNos.Fields("AutoRecordNo").Value) Then
                gridOPNo.Rows(rowNo).Cells(0).Value = (rsOPNos.Fields("AutoRecordNo").Value)
            End If

            If Not IsDBNull(rsOPNos.Fields("opno").Value) Then
                gridOPNo.Rows(rowNo).Cells(1).Value = (rsOPNos.Fields("opno").Value).ToString()
            End If

            rowNo = rowNo + 1
            rsOPNos.MoveNext()

        Loop

        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If


    End Sub


    ''' <summary>
    ''' Writes DBNull.Value into every cell of gridOPNo and keeps the row count.
    ''' </summary>
    Public Sub ClearGridOPNO()

        If gridOPNo.Rows.Count > 0 Then
            For rowNumber As Integer = 0 To gridOPNo.RowCount - 1

                For ColCount As Integer = 0 To gridOPNo.ColumnCount - 1

                    gridOPNo.Rows(rowNumber).Cells(ColCount).Value = DBNull.Value

                Next

            Next

        End If


    End Sub


    ''' <summary>
    ''' A click on an operation row stores its hidden AutoRecordNo, enables the element panel, shows
    ''' the operation's details and reloads its elements. A row with no ID disables the panel and
    ''' sets the selection back to 0, so the element methods return early.
    ''' </summary>
    Private Sub gridOPNo_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridOPNo.CellClick

        Dim cell As DataGridViewCell

        If e.RowIndex >= 0 Then

            cell = gridOPNo.Rows(e.RowIndex).Cells(0)
            If Not cell.Value Is Nothing AndAlso Not IsDBNull(cell.Value) Then

                ' Val reads the leading digits of the cell text; text with no leading digits gives
                ' 0, which counts as no selection.
                SelectedOPRecord1 = Val(cell.Value.ToString())
                Panel22.Enabled = True
                GroupBox1.Enabled = True
                lblMsgPanel21.Text = "OP: " & gridOPNo.Rows(e.RowIndex).Cells(1).Value & " for Part ID: " & mPartID
                ShowSelectedOPRecord1()
                lblmessage1.Text = "."
                Panel22.Enabled = True
                GroupBox1.Enabled = True
                FillgridElements()
            Else
                lblMsgPanel21.Text = "You clicked on a empty record."
                Panel22.Enabled = False
                GroupBox1.Enabled = False
                SelectedOPRecord1 = 0
            End If

        End If

    End Sub

    ''' <summary>
    ''' Reads one processsteps row by AutoRecordNo into the name, machine and function boxes. A null
    ''' field leaves that box's earlier text in place.
    ''' </summary>
    Public Sub ShowSelectedOPRecord1()

        If SelectedPartRecord = 0 Or SelectedOPRecord1 = 0 Then Exit Sub

        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If

        ConnectCN2()
        QueryString = "SELECT * FROM processsteps WHERE AutoRecordNo=" & SelectedOPRecord1 & ""

        rsOPNos.Open(QueryString, CN2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rsOPNos.RecordCount = 0 Then Exit Sub

        If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then
            If Not IsDBNull(rsOPNos.Fields("OPName").Value) Then txtOpName.Text = rsOPNos.Fields("OPName").Value
        End If
        If Not IsDBNull(rsOPNos.Fields("Machine").Value) Then
            If Not IsDBNull(rsOPNos.Fields("Machine").Value) Then txtMachine.Text = rsOPNos.Fields("Machine").Value
        End If
        If Not IsDBNull(rsOPNos.Fields("Function").Value) Then
            If Not IsDBNull(rsOPNos.Fields("Function").Value) Then txtFn.Text = rsOPNos.Fields("Function").Value
        End If


        If rsOPNos.State = 1 Then
            rsOPNos.Close()
            If CN2.State = 1 Then CN2.Close()
        End If

    End Sub


#End Region

#Region " Grid ELEMENTS "

    ''' <summary>
    ''' Sets up the element grid with four columns: hidden ID, type name, element name and function.
    ''' The grid is read-only, so changes are made through the text boxes, the radio buttons and
    ''' cmdSaveElement_Click.
    ''' </summary>
    Public Sub SetGridElements()
        With GridElements

            .AllowUserToResizeRows = False
            .AllowUserToResizeColumns = False
            .ReadOnly = True

            .DefaultCellStyle.Font = New Font("Verdana", 8, FontStyle.Regular)

            .EnableHeadersVisualStyles = False

            .ColumnHeadersDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
            .RowHeadersDefaultCellStyle.ForeColor = Color.Black
            .RowHeadersDefaultCellStyle.BackColor = Color.Silver

            .RowCount = 20
            .ColumnCount = 4

            .RowHeadersVisible = False


            .Columns(0).Width = 40
            ' N0 shows the hidden ID as a whole number with no decimals.
            .Columns(0).DefaultCellStyle.Format = "N0"
            .Columns(0).Visible = False
            .Columns(1).Width = 80
            .Columns(2).Width = 200
            .Columns(3).Width = 200


            .Columns(0).Name = "ID."
            .Columns(1).Name = "Element Type"
            .Columns(2).Name = "Element"
            .Columns(3).Name = "Function of Element."

        End With
    End Sub

    ''' <summary>
    ''' Paints element cells the same way as gridOPNo_CellPainting: the current cell light blue, the
    ''' rest white, each with a black border.
    ''' </summary>
    Private Sub GridElements_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles GridElements.CellPainting

        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then

            ' Check to see if the cell is selected, if not draw it normally
            If Me.GridElements.CurrentCell IsNot Nothing AndAlso e.RowIndex = Me.GridElements.CurrentCell.RowIndex AndAlso e.ColumnIndex = Me.GridElements.CurrentCell.ColumnIndex Then
                e.Graphics.FillRectangle(Brushes.LightBlue, e.CellBounds)
            Else
                ' Fill the cell with white if not selected
                e.Graphics.FillRectangle(Brushes.White, e.CellBounds)
            End If

            ' Draw the cell's value if it exists
            If e.Value IsNot Nothing Then
                Dim cellText As String = e.Value.ToString()

                ' Draw the text
                e.Graphics.DrawString( _
                    cellText, _
                    e.CellStyle.Font, _
                    Brushes.Black, _
                    e.CellBounds.Left + 2, _
                    e.CellBounds.Top + 2)
            End If

            ' Draw the cell's borders
            Using borderPen As New Pen(Color.Black)
                e.Graphics.DrawRectangle( _
                    borderPen, _
                    New Rectangle( _
                        e.CellBounds.Left, _
                        e.CellBounds.Top, _
                        e.CellBounds.Width - 1, _
                        e.CellBounds.Height - 1))
            End Using

            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Loads the elements of the selected operation. The grid is cleared before it is filled, so an
    ''' operation with no elements shows an empty grid.
    ''' </summary>
    Public Sub FillgridElements()

        If SelectedPartRecord = 0 Or SelectedOPRecord1 = 0 Then Exit Sub

        ' Closes the connection and the open recordset before ConnectCN2 makes a new connection.
        If CN2.State = 1 Then
            CN2.Close()
            If rsElements.State = 1 Then rsElements.Close()
        End If

        ConnectCN2()
        QueryString = "SELECT * FROM Elements where OPRecordID=" & SelectedOPRecord1

        rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        If rsElements.RecordCount = 0 Then
            Call ClearGridElements()
            Exit Sub
        End If

        'clears the Grid elements
        Call ClearGridElements()


        Dim rowNo As Integer = 0
        ' Same sizing rule as the operation grid: at least 20 rows, plus two spares above that.
        ' For example, 30 elements give 32 rows.
        If rsElements.RecordCount < 20 Then
            GridElements.RowCount = 20
        Else
            GridElements.RowCount = rsElements.RecordCount + 2
        End If


        rsElements.MoveFirst()

        ' The rowNo check stops the loop from writing past the last grid row.
        While rsElements.EOF = False And rowNo < GridElements.RowCount

            If Not IsDBNull(rsElements.Fields("AutoRecordNo").Value) Then
                GridElements.Rows(rowNo).Cells(0).Value = rsElements.Fields("AutoRecordNo").Value

            End If

            ' temp starts empty on each pass, so a type code outside 1 to 5 shows a blank type
            ' cell.
            Dim temp As String = ""
            Dim h As Byte = 0
            If Not IsDBNull(rsElements.Fields("ElementType").Value) Then
                ' CByte throws for values outside 0 to 255.
                h = CByte(rsElements.Fields("ElementType").Value)
            End If

            ' Turns the stored code into a display name; for example, a stored 3 shows "Machine".
            Select Case h         '     1 = man, 2 = material, 3 = machine, 4 = method, 5 = environment
                Case 1
                    temp = "Man"
                Case 2
                    temp = "Material"
                Case 3
                    temp = "Machine"
                Case 4
                    temp = "Method"
                Case 5
                    temp = "Environment"
            End Select

            GridElements.Rows(rowNo).Cells(1).Value = temp

            If Not IsDBNull(rsElements.Fields("EleName").Value) Then
                GridElements.Rows(rowNo).Cells(2).Value = rsElements.Fields("EleName").Value
            End If

            If Not IsDBNull(rsElements.Fields("EleFunction").Value) Then
                GridElements.Rows(rowNo).Cells(3).Value = rsElements.Fields("EleFunction").Value
            End If


            rowNo = rowNo + 1
            rsElements.MoveNext()
        End While



    End Sub

    ''' <summary>
    ''' Sets every cell to Nothing, which GridElements_CellClick reads as an empty row.
    ''' </summary>
    Public Sub ClearGridElements()

        If GridElements.Rows.Count > 0 Then
            For rowNumber As Integer = 0 To GridElements.RowCount - 1

                For ColCount As Integer = 0 To GridElements.ColumnCount - 1

                    GridElements.Rows(rowNumber).Cells(ColCount).Value = Nothing
                Next

            Next
        End If


    End Sub

    ''' <summary>
    ''' A click on a filled row loads that element for editing. A click on an empty row acts like
    ''' pressing New and clears the inputs.
    ''' </summary>
    Private Sub GridElements_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridElements.CellClick

        Dim cell As DataGridViewCell

        If e.RowIndex >= 0 Then
            cell = GridElements.Rows(e.RowIndex).Cells(0)
            If Not cell.Value Is Nothing Then
                SelectedElementRecord = Val(cell.Value.ToString())
                isNewElement = False
                ShowCMDButtons()
                Me.lblmessage1.Text = ""
                ShowSelectedElementRecord()
            Else
                cmdNewElement.PerformClick()
            End If

        End If
    End Sub


    ''' <summary>
    ''' Loads one element into the radio buttons and text boxes. It needs a part, an operation and
    ''' an element, all non-zero.
    ''' </summary>
    Public Sub ShowSelectedElementRecord()


        If SelectedPartRecord = 0 Or SelectedOPRecord1 = 0 Or SelectedElementRecord = 0 Then Exit Sub

        ' Only the recordset is closed here before ConnectCN2 is called.
        If rsElements.State = 1 Then rsElements.Close()

        ConnectCN2()
        QueryString = "SELECT * FROM Elements WHERE AutoRecordNo = " & SelectedElementRecord & ""

        rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        ' If the element is no longer found, the grid is blanked and the inputs keep their earlier
        ' values.
        If rsElements.RecordCount = 0 Then
            Call ClearGridElements()
            Exit Sub
        End If


        Dim et As Byte
        If Not IsDBNull(rsElements.Fields("ElementType").Value) Then
            et = Val(rsElements.Fields("ElementType").Value)
        End If
        ' Nothing for a Byte is 0, so a null or zero type leaves the radio buttons as they were.
        If et <> Nothing Then

            Select Case et    '     1 = man, 2 = material, 3 = machine, 4 = method, 5 = environment
                Case 1
                    rbMan.Checked = True
                Case 2
                    rbMaterial.Checked = True
                Case 3
                    rbMachine.Checked = True
                Case 4
                    rbMethod.Checked = True
                Case 5
                    rbEnv.Checked = True
            End Select

        End If


        txtEleName.Text = ""
        txtEleFunction.Text = ""
        If Not IsDBNull(rsElements.Fields("EleName").Value) Then _
             txtEleName.Text = rsElements.Fields("EleName").Value

        If Not IsDBNull(rsElements.Fields("EleFunction").Value) Then _
            txtEleFunction.Text = rsElements.Fields("EleFunction").Value


        If rsElements.State = 1 Then
            rsElements.Close()
            If CN2.State = 1 Then CN2.Close()
        End If

    End Sub


    ''' <summary>
    ''' Puts the form into add mode; it needs a chosen operation. It clears the element ID and the
    ''' inputs and defaults the type to Man, so the next save calls AddNew.
    ''' </summary>
    Private Sub cmdNewElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewElement.Click

        If SelectedOPRecord1 = 0 Then Exit Sub
        SelectedElementRecord = 0
        isNewElement = True

        ShowCMDButtons()

        txtEleName.Text = ""
        txtEleFunction.Text = ""
        rbMan.Checked = True

    End Sub

    ''' <summary>
    ''' Saves the inputs to the database. It opens all elements of the current operation, then
    ''' either finds the selected record by AutoRecordNo or appends a new one. It writes the four
    ''' fields, commits them with UpdateBatch and then reloads the grid. Any error is shown in a
    ''' message box.
    ''' </summary>
    Private Sub cmdSaveElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveElement.Click


        Dim et As Byte
        Try


            If SelectedPartRecord = 0 Or SelectedOPRecord1 = 0 Then
                MsgBox("Pl select Part ID and OPNo to save element.")
                Exit Sub
            End If

            If CN2.State = 1 Then CN2.Close()
            If rsElements.State = 1 Then rsElements.Close()
            ConnectCN2()
            QueryString = "SELECT * FROM Elements where OPRecordID=" & SelectedOPRecord1

            rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            ' In edit mode, Find searches forward from the first record. If no match is found it
            ' stops at EOF, and the method returns without writing.
            If Not isNewElement Then
                If rsElements.RecordCount > 0 Then

                    rsElements.MoveFirst()

                    rsElements.Find("AutoRecordNo=" & SelectedElementRecord)
                    If rsElements.EOF Then Exit Sub
                End If
            ElseIf isNewElement Then
                rsElements.AddNew()
            End If

            ' Select Case True picks the first checked radio button. If none is checked, et stays
            ' 0.
            Select Case True
                Case rbMan.Checked
                    et = 1
                Case rbMaterial.Checked
                    et = 2
                Case rbMachine.Checked
                    et = 3
                Case rbMethod.Checked
                    et = 4
                Case rbEnv.Checked
                    et = 5
            End Select
            rsElements.Fields("ElementType").Value = et
            rsElements.Fields("EleName").Value = Trim(txtEleName.Text)
            rsElements.Fields("EleFunction").Value = Trim(txtEleFunction.Text)
            ' OPRecordID links the element to its operation, including on edits.
            rsElements.Fields("OPRecordID").Value = SelectedOPRecord1

            ' UpdateBatch sends the pending add or edit to the database.
            rsElements.UpdateBatch()

            If rsElements.RecordCount = 0 Then
                GridElements.Enabled = False
            Else
                GridElements.Enabled = True
            End If

            ' For a new record, the AutoRecordNo of the last row is taken as the new element's ID,
            ' so a later save edits it instead of adding again.
            If isNewElement Then
                lblmessage1.Text = "A new record  saved successfully"
                rsElements.MoveLast()
                SelectedElementRecord = rsElements.Fields("AutoRecordNo").Value
            Else
                lblmessage1.Text = "A  record edited and saved successfully"
            End If
            isNewElement = False
            ShowCMDButtons()

            If rsElements.State = 1 Then
                rsElements.Close()
                If CN2.State = 1 Then CN2.Close()
            End If


            ' Reloads the grid from the database after the recordset and connection have been
            ' closed.
            FillgridElements()

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the selected element after the user confirms. It is refused in add mode or when no
    ''' element is selected.
    ''' </summary>
    Private Sub cmdDeleteElement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteElement.Click

        Try


            If SelectedPartRecord = 0 Or isNewElement Or SelectedElementRecord = 0 Then
                MsgBox("Please select a record to delete from Grid")
                Exit Sub
            End If

            If rsElements.State = 1 Then
                rsElements.Close()
                If CN2.State = 1 Then CN2.Close()
            End If

            ConnectCN2()
            QueryString = "SELECT * FROM Elements where AutoRecordNo=" & SelectedElementRecord & ""

            rsElements.Open(QueryString, CN2, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            ' EOF means the element no longer exists, and the method returns without a message.
            If rsElements.EOF Then Exit Sub
            If MsgBox("Do you want to really delete record ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, _
                   "Confirm Delete") = MsgBoxResult.No Then Exit Sub

            rsElements.MoveFirst()

            ' With adLockOptimistic the row is removed at once, with no UpdateBatch.
            rsElements.Delete()

            ' Pressing New clears the inputs and sets add mode, so a second delete is refused
            ' until another row is clicked.
            Call cmdNewElement.PerformClick()

            Call ClearGridElements()
            ' FillgridElements reopens rsElements for the current operation, and the block below
            ' then closes it again.
            Call FillgridElements()

            If rsElements.State = 1 Then
                rsElements.Close()

                If CN2.State = 1 Then CN2.Close()
            End If

        Catch ex As Exception
            MsgBox("An error occurred: " & ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

#End Region


End Class
