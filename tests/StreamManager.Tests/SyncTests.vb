Imports System.Configuration
Imports System.Net

''' <summary>
''' Starts the bracket service stand-in on the address that the tests' config names, serving the
''' bracket files of a new folder.
''' </summary>
Public Class BracketService
    Implements IDisposable

    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    Private ReadOnly service As Process

    Sub New()
        Directory.CreateDirectory(Folder)
        Dim address = ConfigurationManager.AppSettings("BracketService")
        service = Process.Start("mono", """" & Path.Combine(Application.StartupPath, "BracketService.exe") & """ " & address & " """ & Folder & """")
        WaitFor(Function()
                    Try
                        Return New WebClient().DownloadString(address & "http_getStream.aspx?id=none") = "0"
                    Catch
                        Return False
                    End Try
                End Function, 30)
    End Sub

    ''' <summary>
    ''' Puts the lines that GetStream reads in the bracket's file: a match on stream (seed 1, name 1,
    ''' seed 2, name 2, winnersRounds,currentRound) or -1.
    ''' </summary>
    Sub Show(id As String, ParamArray lines As String())
        ' The file is moved in whole, so the stand-in never serves it half written.
        Dim bracket = Path.Combine(Folder, id & ".txt")
        File.WriteAllLines(bracket & ".new", lines)
        File.Delete(bracket)
        File.Move(bracket & ".new", bracket)
    End Sub

    Sub Dispose() Implements IDisposable.Dispose
        service.Kill()
    End Sub
End Class

''' <summary>
''' Start Sync, Stop Sync and Quit, against the bracket service stand-in.
''' </summary>
<Collection("data.txt")>
Public Class SyncTests
    Implements IClassFixture(Of BracketService)

    Private ReadOnly service As BracketService
    Private folder As String

    Sub New(service As BracketService)
        Me.service = service
        ' As under a debugger: a control touched from the sync thread throws.
        Control.CheckForIllegalCrossThreadCalls = True
    End Sub

    Private Function StartSync(id As String) As Form1
        Dim form = OpenWithOverlays(folder)
        TypeAndEnter(form.Score1, "2")
        form.BracketID.Text = id
        form.StartSync.PerformClick()
        Return form
    End Function

    ''' <summary>
    ''' Waits three polls, then tells whether P1's overlay file still holds the name.
    ''' </summary>
    Private Function StillShows(name As String) As Boolean
        WaitFor(Function() False, 3)
        Return Overlay(folder, "p1") = name
    End Function

    <Fact>
    Sub StartSyncWritesEachNewMatchWithTheLowerSeedAsP1()
        service.Show("101", 10, "Hal", 9, "Ivy", "4,3")
        Dim form = StartSync("101")
        ' The score 2 file is the last that a new match writes.
        Assert.True(WaitFor(Function() Overlay(folder, "score2Text") = "0"))
        Assert.Equal({"Ivy", "Hal", "Winner's Finals", "0", "0"},
                     {Overlay(folder, "p1"), Overlay(folder, "p2"), Overlay(folder, "position"), Overlay(folder, "score1Text"), Overlay(folder, "score2Text")})
        Assert.Equal({"Ivy", "Hal", "Winner's Finals", "0", "0"},
                     {form.Player1.Text, form.Player2.Text, form.BracketPosition.Text, form.Score1.Text, form.Score2.Text})

        service.Show("101", 1, "Jon", 8, "Kim", "4,-6")
        Assert.True(WaitFor(Function() Overlay(folder, "position") = "Loser's Finals"))
        Assert.Equal({"Jon", "Kim"}, {Overlay(folder, "p1"), Overlay(folder, "p2")})
        form.StopSync.PerformClick()
        form.Close()
    End Sub

    <Fact>
    Sub RoundsGetTheirLabels()
        Dim form = StartSync("102")
        ' A locked position file loses only the label: the rest is written and polling goes on.
        Using lock = File.Open(Path.Combine(folder, "position"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            service.Show("102", 1, "Kai", 2, "Lou", "4,1")
            Assert.True(WaitFor(Function() Overlay(folder, "score2Text") = "0"))
        End Using
        For Each c In {("0", "Winner's 1"), ("3", "Winner's Finals"), ("-2", "Loser's 2"), ("-6", "Loser's Finals"), ("4", "Grand Finals"), ("5", "Grand Finals 2")}
            service.Show("102", 1, "Lee", 2, "Max", "4," & c.Item1)
            Assert.True(WaitFor(Function() Overlay(folder, "position") = c.Item2), c.Item2)
        Next
        form.StopSync.PerformClick()
        form.Close()
    End Sub

    <Fact>
    Sub MinusOneEndsPolling()
        service.Show("103", 1, "Ned", 2, "Oda", "4,0")
        Dim form = StartSync("103")
        Assert.True(WaitFor(Function() Overlay(folder, "p1") = "Ned"))
        service.Show("103", "-1")
        WaitFor(Function() False, 2)
        service.Show("103", 1, "Pam", 2, "Quy", "4,1")
        Assert.True(StillShows("Ned"))
        form.Close()
    End Sub

    <Fact>
    Sub StopSyncStopsPollingAndASecondStartLeavesOnePoller()
        service.Show("104", 1, "Ray", 2, "Sue", "4,0")
        Dim form = StartSync("104")
        form.StartSync.PerformClick()
        Assert.True(WaitFor(Function() Overlay(folder, "p1") = "Ray"))
        form.StopSync.PerformClick()
        service.Show("104", 1, "Tom", 2, "Uma", "4,1")
        Assert.True(StillShows("Ray"))
        form.Close()
    End Sub

    <Fact>
    Sub QuitStopsPollingAndClosesTheWindow()
        service.Show("105", 1, "Val", 2, "Wes", "4,0")
        Dim form = StartSync("105")
        Assert.True(WaitFor(Function() Overlay(folder, "p1") = "Val"))
        form.Quit.PerformClick()
        Assert.False(form.Visible)
        service.Show("105", 1, "Xia", 2, "Yul", "4,1")
        Assert.True(StillShows("Val"))
    End Sub

    <Fact>
    Sub StartSyncWarnsWhenP1FileIsNotSetAndPollsAnyway()
        service.Show("106", 1, "Zed", 2, "Abe", "4,2")
        Dim form = OpenWithOverlays(folder)
        File.Delete(Path.Combine(folder, "p1"))
        form.BracketID.Text = "106"
        AnswerNextDialog("")
        form.StartSync.PerformClick()
        Assert.Equal("StreamManager", Answered)
        Assert.True(WaitFor(Function() Overlay(folder, "p2") = "Abe"))
        form.StopSync.PerformClick()
        form.Close()
    End Sub
End Class
