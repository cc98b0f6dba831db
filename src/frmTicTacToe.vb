''' <summary>
''' The user plays X and the computer answers each move at once as O, preferring to win, then to
''' block, then a random free cell.
''' </summary>
Public Class frmTicTacToe
    ''' <summary>
    ''' True while the user may place an X; each placed mark flips it, and ResetGame sets it back to
    ''' True.
    ''' </summary>
    Private player As Boolean = True
    ''' <summary>
    ''' Upper bounds of 2 give a 3x3 grid indexed (row, column); a cell is free when its Text is
    ''' empty.
    ''' </summary>
    Private board(2, 2) As Button
    Private rand As Random = New Random()

    Private Sub frmTicTacToe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ResizeForm(Me)
        Me.CenterToScreen()
        Label1.Text = "Just to relax for few minutes. Do not make it a habit."
        InitializeBoard()
    End Sub

    Private Sub InitializeBoard()
        Dim xOffset As Integer = 10
        Dim yOffset As Integer = 10

        For i As Integer = 0 To 2
            For j As Integer = 0 To 2
                board(i, j) = New Button()
                With board(i, j)
                    .Size = New Size(50, 50)
                    ' Column j sets x and row i sets y with a 55-pixel pitch on 50-pixel buttons,
                    ' leaving 5-pixel gaps; for example cell (2, 1) lands at (65, 120).
                    .Location = New Point(xOffset + j * 55, yOffset + i * 55)
                    .Font = New Font("Arial", 20, FontStyle.Bold)
                    .Tag = i & "-" & j
                    AddHandler .Click, AddressOf ButtonClick
                    Me.Controls.Add(board(i, j))
                End With
            Next
        Next
    End Sub

    Private Sub ButtonClick(sender As Object, e As EventArgs)
        Dim btn As Button = DirectCast(sender, Button)
        If btn.Text = "" AndAlso player Then
            btn.Text = "X"
            btn.ForeColor = Color.Blue ' Set the color for "X"
            player = False
            CheckWinner()
            ' A win or draw makes CheckWinner reset the game, which sets player back to True, so
            ' the computer does not move on a finished board.
            If Not player Then
                ComputerMove()
            End If
        End If
    End Sub

    Private Sub ComputerMove()
        If TryToWinOrBlock("O") Then
            Return
        ElseIf TryToWinOrBlock("X") Then
            Return
        Else
            RandomMove()
        End If
    End Sub

    ''' <summary>
    ''' Scans rows, then columns, then both diagonals for a line holding two of the given mark and
    ''' fills its first empty cell with O, so "O" completes a win and "X" blocks the user.
    ''' </summary>
    Private Function TryToWinOrBlock(mark As String) As Boolean
        For i As Integer = 0 To 2
            ' Row i is walked with step (0, 1) and column i with (1, 0); for example X, empty, X
            ' in row 1 counts 2 and FillEmpty puts O at (1, 1).
            If CountMarks(i, 0, 0, 1, mark) = 2 AndAlso FillEmpty(i, 0, 0, 1) Then
                Return True
            End If

            If CountMarks(0, i, 1, 0, mark) = 2 AndAlso FillEmpty(0, i, 1, 0) Then
                Return True
            End If
        Next

        If CountMarks(0, 0, 1, 1, mark) = 2 AndAlso FillEmpty(0, 0, 1, 1) Then
            Return True
        ElseIf CountMarks(0, 2, 1, -1, mark) = 2 AndAlso FillEmpty(0, 2, 1, -1) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Counts matching cells at (x + i*dx, y + i*dy) for i from 0 to 2, so the start and step must
    ''' keep every index within 0 to 2.
    ''' </summary>
    Private Function CountMarks(x As Integer, y As Integer, dx As Integer, dy As Integer, mark As String) As Integer
        Dim count As Integer = 0
        For i As Integer = 0 To 2
            If board(x + i * dx, y + i * dy).Text = mark Then
                count += 1
            End If
        Next
        Return count
    End Function

    Private Function FillEmpty(x As Integer, y As Integer, dx As Integer, dy As Integer) As Boolean
        For i As Integer = 0 To 2
            If board(x + i * dx, y + i * dy).Text = "" Then
                board(x + i * dx, y + i * dy).Text = "O"
                board(x + i * dx, y + i * dy).ForeColor = Color.Red ' Set the color for "O"
                ' The turn is handed back before the winner check, so a reset caused by a win
                ' still leaves X to move.
                player = True
                CheckWinner()
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub RandomMove()
        Dim availableButtons As New List(Of Button)
        For i As Integer = 0 To 2
            For j As Integer = 0 To 2
                If board(i, j).Text = "" Then
                    availableButtons.Add(board(i, j))
                End If
            Next
        Next

        If availableButtons.Count > 0 Then
            ' Next(count) returns 0 to count - 1, so any free cell may be picked; a full board
            ' skips the move.
            Dim randomIndex As Integer = rand.Next(availableButtons.Count)
            Dim chosenButton As Button = availableButtons(randomIndex)
            chosenButton.Text = "O"
            chosenButton.ForeColor = Color.Red ' Set the color for "O"
            player = True
            CheckWinner()
        End If
    End Sub

    Private Sub CheckWinner()
        For i As Integer = 0 To 2
            If (board(i, 0).Text <> "" AndAlso board(i, 0).Text = board(i, 1).Text AndAlso board(i, 1).Text = board(i, 2).Text) OrElse
               (board(0, i).Text <> "" AndAlso board(0, i).Text = board(1, i).Text AndAlso board(1, i).Text = board(2, i).Text) Then
                ' board(i, i) lies on both row i and column i, so it holds the winning mark
                ' whichever matched; for example a column 2 of O gives board(2, 2) = "O".
                ShowWinner(board(i, i).Text)
                Return
            End If
        Next

        If (board(0, 0).Text <> "" AndAlso board(0, 0).Text = board(1, 1).Text AndAlso board(1, 1).Text = board(2, 2).Text) OrElse
           (board(0, 2).Text <> "" AndAlso board(0, 2).Text = board(1, 1).Text AndAlso board(1, 1).Text = board(2, 0).Text) Then
            ShowWinner(board(1, 1).Text)
        ElseIf IsBoardFull() Then
            MessageBox.Show("It's a Draw!", "Game Over", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ResetGame()
        End If
    End Sub

    Private Function IsBoardFull() As Boolean
        For i As Integer = 0 To 2
            For j As Integer = 0 To 2
                If board(i, j).Text = "" Then
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    Private Sub ShowWinner(winner As String)
        MessageBox.Show($"Player {winner} Wins!", "Game Over", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ResetGame()
    End Sub

    Private Sub ResetGame()
        For i As Integer = 0 To 2
            For j As Integer = 0 To 2
                board(i, j).Text = ""
            Next
        Next
        player = True ' Reset turn to the player with "X"
    End Sub

    Private Sub cmdTicTacToeExit_Click(sender As Object, e As EventArgs) Handles cmdTicTacToeExit.Click
        Me.Close()
    End Sub
End Class
