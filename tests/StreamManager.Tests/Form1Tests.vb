''' <summary>
''' The start, the overlay paths and the hand edits of names, scores and position.
''' </summary>
<Collection("data.txt")>
Public Class Form1Tests
    Private folder As String

    <Fact>
    Sub TheProgramStartsAndCreatesAnEmptyDataFile()
        ' The data file is deleted first, so the empty file that the test then finds can only have
        ' come from the program starting up.
        File.Delete(DataFile)
        ' The executable runs under mono as its own process, so its real start runs instead of a
        ' Form1 built inside the test, and the wait allows it up to 30 seconds.
        Dim program = Process.Start("mono", """" & Path.Combine(Application.StartupPath, "StreamManager.exe") & """")
        Try
            Assert.True(WaitFor(Function() File.Exists(DataFile), 30))
            Assert.Equal("", File.ReadAllText(DataFile))
        Finally
            ' Kill sits in Finally so that a failed assertion still ends the process.
            program.Kill()
        End Try
    End Sub

    <Fact>
    Sub LoadReadsTheFivePathsFromDataFile()
        Dim form = OpenWithOverlays(folder)
        Assert.Equal("Stream Manager", form.Text)
        TypeAndEnter(form.Player1, "Ann")
        TypeAndEnter(form.Player2, "Ben")
        TypeAndEnter(form.BracketPosition, "Top 8")
        TypeAndEnter(form.Score1, "3")
        TypeAndEnter(form.Score2, "4")
        ' Each box's Enter writes to the overlay file saved in data.txt under its key: Player1 to
        ' p1, Player2 to p2, BracketPosition to position, Score1 to score1Text and Score2 to
        ' score2Text.
        Assert.Equal({"Ann", "Ben", "Top 8", "3", "4"},
                     {Overlay(folder, "p1"), Overlay(folder, "p2"), Overlay(folder, "position"), Overlay(folder, "score1Text"), Overlay(folder, "score2Text")})
        form.Close()
    End Sub

    <Fact>
    Sub FileButtonsSaveTheAnsweredPathsToDataFile()
        File.Delete(DataFile)
        Dim form = Open()
        For Each button In {form.P1File, form.P2File, form.PositionFile, form.Score1File, form.Score2File}
            ' The answer is armed before the click because the click blocks while the dialog is
            ' open, and the timer then fires inside the dialog's own message loop.
            AnswerNextDialog("/overlays/" & button.Name)
            button.PerformClick()
        Next
        ' Each path ends in the name of the button that saved it, so the order of these lines
        ' shows which button wrote which key.
        Assert.Equal({"p1=/overlays/P1File", "p2=/overlays/P2File", "position=/overlays/PositionFile",
                      "score1Text=/overlays/Score1File", "score2Text=/overlays/Score2File"}, File.ReadAllLines(DataFile))
        form.Close()
    End Sub

    <Fact>
    Sub CancelOrAnEmptyAnswerKeepsThePathAndNoDataFileIsCreated()
        Dim form = OpenWithOverlays(folder)
        ' Nothing answers with Cancel, and an empty string answers OK with an empty box; after
        ' both, the earlier paths are still in data.txt.
        AnswerNextDialog(Nothing)
        form.P1File.PerformClick()
        AnswerNextDialog("")
        form.P2File.PerformClick()
        Assert.Contains("p1=" & Path.Combine(folder, "p1"), File.ReadAllLines(DataFile))
        Assert.Contains("p2=" & Path.Combine(folder, "p2"), File.ReadAllLines(DataFile))

        ' With data.txt gone, even a non-empty answer must not bring it back.
        File.Delete(DataFile)
        AnswerNextDialog("/overlays/p1")
        form.P1File.PerformClick()
        Assert.False(File.Exists(DataFile))
        form.Close()
    End Sub

    <Fact>
    Sub EnterWritesAPlayerNameAndOtherKeysDoNot()
        Dim form = OpenWithOverlays(folder)
        TypeAndEnter(form.Player2, "Cid")
        Assert.Equal("Cid", Overlay(folder, "p2"))
        ' A key other than Enter leaves p1 as OpenWithOverlays wrote it, empty.
        TypeAndPress(form.Player1, "Dee", "e"c)
        Assert.Equal("", Overlay(folder, "p1"))
        form.Close()
    End Sub

    <Fact>
    Sub AMissingOverlayFileIsNeitherWrittenNorCreated()
        Dim form = OpenWithOverlays(folder)
        File.Delete(Path.Combine(folder, "p1"))
        TypeAndEnter(form.Player1, "Eve")
        Assert.False(File.Exists(Path.Combine(folder, "p1")))
        form.Close()
    End Sub

    <Fact>
    Sub SwapExchangesTheNamesButNotTheScores()
        Dim form = OpenWithOverlays(folder)
        form.Player1.Text = "Fay"
        form.Player2.Text = "Gus"
        form.Score1.Text = "2"
        form.Swap.PerformClick()
        ' Score2 reads 0 although the test never set it, and the swap leaves Score1 at 2.
        Assert.Equal({"Gus", "Fay", "2", "0"}, {form.Player1.Text, form.Player2.Text, form.Score1.Text, form.Score2.Text})
        Assert.Equal({"Gus", "Fay"}, {Overlay(folder, "p1"), Overlay(folder, "p2")})
        form.Close()
    End Sub

    <Fact>
    Sub ScoreButtonsStepTheScoreAndWriteIt()
        Dim form = OpenWithOverlays(folder)
        form.Score1Up.PerformClick()
        form.Score1Up.PerformClick()
        ' Score1 goes 0, 1, 2, 1 and Score2 goes 0, -1, 0, 1, so going down from zero is not
        ' stopped at zero.
        form.Score1Down.PerformClick()
        form.Score2Down.PerformClick()
        form.Score2Up.PerformClick()
        form.Score2Up.PerformClick()
        Assert.Equal({"1", "1"}, {form.Score1.Text, Overlay(folder, "score1Text")})
        Assert.Equal({"1", "1"}, {form.Score2.Text, Overlay(folder, "score2Text")})
        form.Close()
    End Sub

    <Fact>
    Sub ScoreButtonsNormaliseTheBoxAndHoldTheBounds()
        Dim form = OpenWithOverlays(folder)
        ' A box that is not a number counts as 0 before the step, so "abc" gives 1 and "xyz" gives
        ' -1; "2.6" becomes 4; 65501 and -65501 are the bounds, and -70000 is held to -65501.
        Dim cases = {({"abc", "+"}, "1"), ({"2.6", "+"}, "4"), ({"65500", "+"}, "65501"), ({"65501", "+"}, "65501"),
                     ({"xyz", "-"}, "-1"), ({"-65500", "-"}, "-65501"), ({"-70000", "-"}, "-65501")}
        ' Each tuple holds a box with its up and down buttons, so both scores run the same cases.
        For Each score In {(form.Score1, form.Score1Up, form.Score1Down), (form.Score2, form.Score2Up, form.Score2Down)}
            For Each c In cases
                score.Item1.Text = c.Item1(0)
                If c.Item1(1) = "+" Then score.Item2.PerformClick() Else score.Item3.PerformClick()
                Assert.Equal(c.Item2, score.Item1.Text)
            Next
        Next
        form.Close()
    End Sub

    <Fact>
    Sub TypedScoresKeepIntegersHeldToTheBoundsAndWriteThem()
        Dim form = OpenWithOverlays(folder)
        ' A typed "1.5" is written as 0, while the up button turned "2.6" into 4.
        For Each c In {("7", "7"), ("1.5", "0"), ("70000", "65501"), ("-70000", "-65501")}
            TypeAndEnter(form.Score1, c.Item1)
            Assert.Equal({c.Item2, c.Item2}, {form.Score1.Text, Overlay(folder, "score1Text")})
        Next
        form.Close()
    End Sub

    <Fact>
    Sub ResetSetsBothScoresToZero()
        Dim form = OpenWithOverlays(folder)
        TypeAndEnter(form.Score1, "3")
        TypeAndEnter(form.Score2, "5")
        form.Reset.PerformClick()
        Assert.Equal({"0", "0", "0", "0"}, {form.Score1.Text, form.Score2.Text, Overlay(folder, "score1Text"), Overlay(folder, "score2Text")})
        form.Close()
    End Sub

    <Fact>
    Sub EnterWritesTheBracketPosition()
        Dim form = OpenWithOverlays(folder)
        TypeAndEnter(form.BracketPosition, "Pools")
        Assert.Equal("Pools", Overlay(folder, "position"))
        form.Close()
    End Sub
End Class
