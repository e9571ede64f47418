' A treasure-hunt game on a grid of buttons. The difficulty choice sets the grid size, the number
' of treasures and the number of attempts. InitializeGame resets the round, places treasures on
' distinct random cells and builds the button grid. Each grid click checks its cell against the
' treasure list, updates score and attempts, and ends the round when every treasure is found or no
' attempts are left. EndGame saves the five best scores to a text file and reloads them into the
' list box.
Imports System.IO

Public Class Form1
    Private gridSize As Integer
    Private maxAttempts As Integer
    Private treasureCount As Integer
    ''' <summary>
    ''' treasures holds the placed cells for the round and discovered holds the ones clicked; the
    ''' win check compares their counts.
    ''' </summary>
    Private treasures As New List(Of Treasure)()
    Private discovered As New List(Of Treasure)()
    Private score As Integer
    Private attemptsLeft As Integer

    ''' <summary>
    ''' A relative path, so the file is resolved against the process's current working directory.
    ''' </summary>
    Private highScoreFile As String = "highscores.txt"
    Private gridButtons As New List(Of Button)()

    ''' <summary>
    ''' Setting SelectedIndex fires cbDifficulty_SelectedIndexChanged, which enables Start, so the
    ''' later lines re-disable it after building the Easy grid.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cbDifficulty.Items.AddRange(New String() {"Easy", "Medium", "Hard"})
        cbDifficulty.SelectedIndex = 0
        LoadHighScores()
        gridSize = 8
        SelectDifficulty()
        InitializeGame()
        CreateGrid()
        btnStart.Enabled = False
        btnRestart.Enabled = True
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        SelectDifficulty()
        InitializeGame()
        CreateGrid()
        UpdateStatus()
        btnRestart.Enabled = True
        btnStart.Enabled = False
    End Sub

    Private Sub btnRestart_Click(sender As Object, e As EventArgs) Handles btnRestart.Click
        InitializeGame()
        CreateGrid()
        UpdateStatus()
    End Sub

    ''' <summary>
    ''' Any unrecognised item falls back to the Easy settings.
    ''' </summary>
    Private Sub SelectDifficulty()
        Select Case cbDifficulty.SelectedItem.ToString()
            Case "Easy"
                gridSize = 8
                treasureCount = 5
                maxAttempts = 20
            Case "Medium"
                gridSize = 12
                treasureCount = 10
                maxAttempts = 25
            Case "Hard"
                gridSize = 15
                treasureCount = 15
                maxAttempts = 30
            Case Else
                gridSize = 8
                treasureCount = 5
                maxAttempts = 20
        End Select
    End Sub

    ''' <summary>
    ''' attemptsLeft copies maxAttempts, so SelectDifficulty must run first for new settings to
    ''' apply; Restart skips it and reuses the previous difficulty.
    ''' </summary>
    Private Sub InitializeGame()
        score = 0
        attemptsLeft = maxAttempts
        treasures.Clear()
        discovered.Clear()
        ' Old buttons are removed from the panel and disposed before the next grid is built.
        panelGrid.Controls.Clear()
        For Each btn As Button In gridButtons
            btn.Dispose()
        Next
        gridButtons.Clear()
        GenerateTreasures()
        CreateGrid()
        UpdateStatus()
        lblRemainingTreasures.Text = $"Remaining: {treasureCount}"
    End Sub

    Private Sub GenerateTreasures()
        Dim rng As New Random()
        Dim types = New String() {"Coin", "Pebble", "Bead"}
        treasures = New List(Of Treasure)()
        ' Draws random cells until treasureCount distinct ones exist, rejecting repeats, so
        ' treasureCount must not exceed gridSize squared or this never ends; Hard places 15 among
        ' 225 cells.
        While treasures.Count < treasureCount
            ' The upper bound of Next is exclusive, so rows and columns fall in 0 to gridSize-1,
            ' matching the grid loops.
            Dim i = rng.Next(0, gridSize)
            Dim j = rng.Next(0, gridSize)
            If Not treasures.Any(Function(t) t.Row = i And t.Col = j) Then
                Dim tType = types(rng.Next(types.Length))
                treasures.Add(New Treasure(i, j, tType))
            End If
        End While
    End Sub

    Private Sub CreateGrid()
        ' Integer division gives each cell's side, capped at 40 pixels; a 400-pixel panel on Hard
        ' gives 400 \ 15 = 26.
        Dim cellSize = Math.Min(40, panelGrid.Width \ gridSize)

        For r = 0 To gridSize - 1
            For c = 0 To gridSize - 1
                Dim btn As New Button()
                btn.Width = cellSize
                btn.Height = cellSize
                ' Screen x comes from the column and y from the row, while the Tag stores the row
                ' in X and the column in Y.
                btn.Location = New Point(c * cellSize, r * cellSize)
                btn.Tag = New Point(r, c)                       '===========Tag Cooridinate r,c with button...
                AddHandler btn.Click, AddressOf GridButton_Click        '===========Call Gridbutton_Click eventhander...
                panelGrid.Controls.Add(btn)
                gridButtons.Add(btn)'==========Handoff all similar actions                            
            Next
        Next
    End Sub

    Private Sub GridButton_Click(sender As Object, e As EventArgs)
        Dim btn = CType(sender, Button)
        Dim pt = CType(btn.Tag, Point)                  '===========Capture tagged coordinates into pt
        ' The cell colour is the only searched-state record: green for a hit, red for a miss, so a
        ' repeat click costs no attempt.
        If btn.BackColor = Color.LightGreen OrElse btn.BackColor = Color.Red Then
            MessageBox.Show("Already searched here.")
            Return
        End If
        Dim found = treasures.FirstOrDefault(Function(t) t.Row = pt.X And t.Col = pt.Y) '=====Call Treasure class to match whether any particular Coordinate beholds Treasure on particular spot or it is empty.
        If found IsNot Nothing Then
            btn.BackColor = Color.LightGreen
            btn.Text = GetSymbol(found.Type)
            ' Each find is worth 10, so all five Easy treasures give 50.
            score += 10
            discovered.Add(found)
            lblRemainingTreasures.Text = $"Remaining: {treasureCount - discovered.Count}"
            MessageBox.Show($"You found a {found.Type}!")
        Else
            btn.BackColor = Color.Red
        End If

        ' Hits and misses both use up an attempt.
        attemptsLeft -= 1
        UpdateStatus()

        ' The win is checked before the loss, so finding the last treasure on the final attempt
        ' counts as a win.
        If discovered.Count = treasures.Count Then
            MessageBox.Show("Congratulations! You found all treasures!" & vbCrLf & $"Score: {score}")
            EndGame()
        ElseIf attemptsLeft = 0 Then
            MessageBox.Show("Game Over! Out of attempts." & vbCrLf & $"Score: {score}")
            EndGame()
        End If
    End Sub

    ''' <summary>
    ''' Maps a treasure type to the one-character label shown on its button.
    ''' </summary>
    Private Function GetSymbol(tType As String) As String
        Select Case tType
            Case "Coin"
                Return "$"
            Case "Pebble"
                Return "o"
            Case "Bead"
                Return "@"
            Case Else
                Return "?"
        End Select
    End Function

    Private Sub UpdateStatus()
        lblScore.Text = $"Score: {score}"
        lblAttempts.Text = $"Attempts: {attemptsLeft}"
    End Sub

    ''' <summary>
    ''' Disabling every grid button stops further clicks; only Restart or a new difficulty continues
    ''' play.
    ''' </summary>
    Private Sub EndGame()
        SaveHighScore()
        LoadHighScores()
        For Each btn As Button In gridButtons
            btn.Enabled = False
        Next
        btnRestart.Enabled = True
    End Sub

    ''' <summary>
    ''' Merges the file's scores with the current one, sorts them in descending order and keeps
    ''' five; lines that do not parse as integers are dropped. A file holding 50 and 30 plus a score
    ''' of 40 becomes 50, 40, 30.
    ''' </summary>
    Private Sub SaveHighScore()
        Dim scores As New List(Of Integer)()
        If File.Exists(highScoreFile) Then
            For Each line In File.ReadAllLines(highScoreFile)
                Dim parsed As Integer
                If Integer.TryParse(line, parsed) Then scores.Add(parsed)
            Next
        End If
        scores.Add(score)
        scores.Sort()
        scores.Reverse()
        File.WriteAllLines(highScoreFile, scores.Take(5).Select(Function(s) s.ToString()))
    End Sub

    ''' <summary>
    ''' Lines are shown as stored, without parsing.
    ''' </summary>
    Private Sub LoadHighScores()
        lbHighScores.Items.Clear()
        If File.Exists(highScoreFile) Then
            For Each line In File.ReadAllLines(highScoreFile)
                lbHighScores.Items.Add(line)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Changing difficulty locks the current grid and Restart until Start rebuilds the grid with
    ''' the new settings.
    ''' </summary>
    Private Sub cbDifficulty_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbDifficulty.SelectedIndexChanged
        btnStart.Enabled = True
        btnRestart.Enabled = False

        For Each btn As Button In gridButtons
            btn.Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' End stops the whole process at once.
    ''' </summary>
    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        End
    End Sub
End Class

''' <summary>
''' Holds one treasure's cell, with Row and Col in 0 to gridSize-1, and its type name.
''' </summary>
Public Class Treasure
    Public Property Row As Integer
    Public Property Col As Integer
    Public Property Type As String

    Public Sub New(r As Integer, c As Integer, t As String)
        Row = r
        Col = c
        Type = t
    End Sub
End Class
