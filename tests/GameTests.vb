Imports System.IO
Imports System.Reflection
Imports TreasureHuntGUI
Imports Xunit

' Drives the real Form1 as a player does, each test in a fresh working directory. Message boxes
' are modal, so a timer closes them while a click runs and keeps what they said.
Public Class GameTests
    Implements IDisposable

    ''' <summary>
    ''' A random name under the temp directory, so each test instance gets its own folder and its
    ''' own highscores.txt.
    ''' </summary>
    Private ReadOnly folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly game As New Form1()
    Private ReadOnly messages As New List(Of String)()
    ''' <summary>
    ''' A WinForms timer ticks through the message loop, and a modal message box runs its own loop,
    ''' so ticks keep arriving while a PerformClick call is blocked on the box.
    ''' </summary>
    Private WithEvents closer As New Timer() With {.Interval = 20}

    Public Sub New()
        Directory.CreateDirectory(folder)
        ' The form reads and writes highscores.txt by a relative name, so switching the working
        ' directory keeps each test's scores inside its own folder.
        Directory.SetCurrentDirectory(folder)
        closer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        closer.Stop()
        game.Dispose()
        ' Leaves the folder first, so the directory being deleted is not the current one.
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(folder, True)
    End Sub

    Private Sub closer_Tick(sender As Object, e As EventArgs) Handles closer.Tick
        ' Any open form other than the game counts as a message box. ToList takes a snapshot,
        ' because closing a form changes OpenForms while the loop runs.
        For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f IsNot game).ToList()
            ' Mono's message box keeps its text in this field.
            messages.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
            box.Close()
        Next
    End Sub

    Private Function Treasures() As List(Of Treasure)
        ' Reads the form's private list by reflection. The list object itself comes back, so a
        ' caller can tell when Restart replaces it.
        Return CType(GetType(Form1).GetField("treasures", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(game), List(Of Treasure))
    End Function

    ' The board is built twice per game; the first button of a cell lies on top, where a player clicks.
    Private Function Cells() As List(Of Button)
        ' Each cell's Tag is its Point, so grouping gives one button per cell in first-seen order.
        ' On Easy that is 64 groups for the 8 by 8 board.
        Return game.panelGrid.Controls.OfType(Of Button)().GroupBy(Function(b) b.Tag).Select(Function(g) g.First()).ToList()
    End Function

    Private Function Cells(treasure As Boolean) As List(Of Button)
        Dim spots = Treasures().Select(Function(t) New Point(t.Row, t.Col)).ToList()
        ' True picks the cells whose Tag matches a treasure's Row and Col. False picks the empty
        ' cells.
        Return Cells().Where(Function(b) spots.Contains(CType(b.Tag, Point)) = treasure).ToList()
    End Function

    Private Sub AssertStatus(score As Integer, attempts As Integer, remaining As Integer)
        Assert.Equal($"Score: {score}", game.lblScore.Text)
        Assert.Equal($"Attempts: {attempts}", game.lblAttempts.Text)
        Assert.Equal($"Remaining: {remaining}", game.lblRemainingTreasures.Text)
    End Sub

    <Fact>
    Public Sub StartOpensAnEasyBoardWithTheStoredHighScores()
        ' The unreadable middle line is still listed as-is when the form loads.
        File.WriteAllLines("highscores.txt", {"40", "not a score", "10"})
        game.Show()

        Assert.Equal("Treasure Hunt", game.Text)
        Assert.Equal("Easy", game.cbDifficulty.Text)
        Assert.Equal(64, Cells().Count)
        Assert.Equal(5, Treasures().Count)
        ' A fresh Easy game has no score, 20 attempts and all 5 treasures left.
        AssertStatus(0, 20, 5)
        Assert.False(game.btnStart.Enabled)
        Assert.True(game.btnRestart.Enabled)
        Assert.Equal({"40", "not a score", "10"}, game.lbHighScores.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub ChoosingADifficultyDisablesTheBoardUntilStart()
        game.Show()
        Assert.Empty(game.lbHighScores.Items)

        ' Changing the selection alone, without pressing Start, is what locks the board.
        game.cbDifficulty.SelectedItem = "Hard"

        Assert.All(Cells(), Sub(b) Assert.False(b.Enabled))
        Assert.True(game.btnStart.Enabled)
        Assert.False(game.btnRestart.Enabled)
    End Sub

    <Theory>
    <InlineData("Medium", 12, 10, 25)>
    <InlineData("Hard", 15, 15, 30)>
    Public Sub StartGameBuildsTheChosenBoard(difficulty As String, size As Integer, count As Integer, attempts As Integer)
        game.Show()
        game.cbDifficulty.SelectedItem = difficulty
        game.btnStart.PerformClick()

        Assert.Equal(size * size, Cells().Count)
        ' The last distinct cell sits at the far corner, for example (11, 11) on Medium.
        Assert.Equal(New Point(size - 1, size - 1), Cells().Last().Tag)
        Assert.All(Cells(), Sub(b) Assert.True(b.Enabled))
        Assert.Equal(count, Treasures().Count)
        AssertStatus(0, attempts, count)
        Assert.False(game.btnStart.Enabled)
        Assert.True(game.btnRestart.Enabled)
    End Sub

    <Fact>
    Public Sub SearchingACellShowsATreasureOrAMiss()
        game.Show()
        Dim hit = Cells(True).First()
        Dim found = Treasures().First(Function(t) New Point(t.Row, t.Col) = CType(hit.Tag, Point))

        hit.PerformClick()
        Assert.Equal(Color.LightGreen, hit.BackColor)
        ' Each treasure type is drawn as its own symbol on the button.
        Assert.Equal(New Dictionary(Of String, String) From {{"Coin", "$"}, {"Pebble", "o"}, {"Bead", "@"}}(found.Type), hit.Text)
        Assert.Equal({$"You found a {found.Type}!"}, messages)
        ' A hit adds 10 points and uses an attempt: 0 to 10, 20 to 19, and 5 to 4 treasures left.
        AssertStatus(10, 19, 4)

        Dim miss = Cells(False).First()
        miss.PerformClick()
        Assert.Equal(Color.Red, miss.BackColor)
        ' A miss uses an attempt but leaves the score alone.
        AssertStatus(10, 18, 4)

        ' A repeat click only says so and spends nothing.
        miss.PerformClick()
        Assert.Equal("Already searched here.", messages.Last())
        AssertStatus(10, 18, 4)
    End Sub

    <Fact>
    Public Sub AGameEndsWonOrLostAndSavesTheScore()
        game.Show()
        For Each cell In Cells(True)
            cell.PerformClick()
        Next
        ' Five hits at 10 points each give 50, reached after 5 of the 20 attempts.
        Assert.Equal("Congratulations! You found all treasures!" & vbCrLf & "Score: 50", messages.Last())
        Assert.All(Cells(), Sub(b) Assert.False(b.Enabled))
        Assert.True(game.btnRestart.Enabled)
        Assert.Equal({"50"}, File.ReadAllLines("highscores.txt"))

        game.btnRestart.PerformClick()
        ' Twenty misses use every attempt, so the game ends at score 0, and that score is saved
        ' too.
        For Each cell In Cells(False).Take(20)
            cell.PerformClick()
        Next
        Assert.Equal("Game Over! Out of attempts." & vbCrLf & "Score: 0", messages.Last())
        Assert.All(Cells(), Sub(b) Assert.False(b.Enabled))
        Assert.Equal({"50", "0"}, game.lbHighScores.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub TheLastTreasureOnTheLastAttemptWins()
        game.Show()
        ' Fifteen misses and then five hits make 20 clicks. The final treasure uses the last
        ' attempt, and the win message still follows.
        For Each cell In Cells(False).Take(15).Concat(Cells(True))
            cell.PerformClick()
        Next
        AssertStatus(50, 0, 0)
        Assert.Equal("Congratulations! You found all treasures!" & vbCrLf & "Score: 50", messages.Last())
    End Sub

    <Fact>
    Public Sub SavedScoresKeepTheBestFiveBestFirstAndDropOtherLines()
        ' Two hits score 20, and 18 misses use the rest of the 20 attempts. "45.5" is not a whole
        ' number and is dropped. Sorting 50, 40, 30, 20, 10 and 5 keeps the top five, so 5 falls
        ' off.
        File.WriteAllLines("highscores.txt", {"10", "45.5", "50", "5", "40", "30"})
        game.Show()
        For Each cell In Cells(True).Take(2).Concat(Cells(False).Take(18))
            cell.PerformClick()
        Next
        Assert.Equal({"50", "40", "30", "20", "10"}, File.ReadAllLines("highscores.txt"))
        Assert.Equal({"50", "40", "30", "20", "10"}, game.lbHighScores.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub RestartDealsANewBoardAtTheSameDifficulty()
        game.Show()
        Dim before = Treasures()
        Cells(True).First().PerformClick()
        ' Takes every button, both copies of each cell, before the restart.
        Dim oldButtons = game.panelGrid.Controls.OfType(Of Button)().ToList()

        game.btnRestart.PerformClick()

        Assert.All(oldButtons, Sub(b) Assert.True(b.IsDisposed))
        ' Restart deals a new list object instead of refilling the old one.
        Assert.NotSame(before, Treasures())
        Assert.Equal(5, Treasures().Count)
        Assert.Equal(64, Cells().Count)
        Assert.All(Cells(), Sub(b) Assert.Equal("", b.Text))
        AssertStatus(0, 20, 5)
    End Sub
End Class
