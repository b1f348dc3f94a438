' Keeps a set of output text files in step with a scoreboard form holding two player names, two
' scores and a bracket position. The paths of those files are stored in data.txt beside the
' executable. Form1_Load reads them as key=value lines, and each File button rewrites them.
' Buttons and Enter presses copy the form's boxes into the files. Start Sync runs GetStream on a
' background thread, which polls a web service once per second; on each new match it writes both
' names and a round label and zeroes both scores. Every write first checks that the target file
' exists and swallows write errors, so an unset path just skips that file.
Imports System.Net
Imports System.IO
Public Class Form1
    ''' <summary>
    ''' Holds the polling thread. It is Nothing until Start Sync is first clicked, so each Abort
    ''' call sits in an empty Try. Inside GetStream a local named stream hides this field.
    ''' </summary>
    Dim stream As Threading.Thread

    Dim streamFiles As String
    ''' <summary>
    ''' These are the output file paths for the player 1 name, player 2 name, bracket position,
    ''' score 1 and score 2. An empty or Nothing path makes File.Exists return False, so writes to
    ''' that file are silently skipped.
    ''' </summary>
    Dim p1, p2, position, score1Text, score2Text As String


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The settings file is always data.txt in the executable's folder.
        streamFiles = Application.StartupPath + "\data.txt"

        If File.Exists(streamFiles) Then
            Dim x As StreamReader = My.Computer.FileSystem.OpenTextFileReader(streamFiles)
            Dim line As String
            ' Do...Loop Until tests after the body, so the last pass runs with line = Nothing.
            ' Split then gives a single empty element, which matches no key. Unknown keys are
            ' ignored, and a key that appears twice keeps its later value.
            Do
                line = x.ReadLine()
                ' Split cuts at every "=", so data(1) is only the text between the first and
                ' second "=". A path containing "=" would be cut short.
                Dim data = Split(line, "=")
                If data(0) = "p1" Then
                    p1 = data(1)
                End If

                If data(0) = "p2" Then
                    p2 = data(1)
                End If

                If data(0) = "position" Then
                    position = data(1)
                End If

                If data(0) = "score1Text" Then
                    score1Text = data(1)
                End If

                If data(0) = "score2Text" Then
                    score2Text = data(1)
                End If
            Loop Until line Is Nothing
            x.Close()
        Else
            ' Creates an empty settings file so the File.Exists checks in the File buttons pass
            ' and they can save later. Dispose releases the handle File.Create opens.
            File.Create(streamFiles).Dispose()
            p1 = ""
            p2 = ""
            position = ""
            score1Text = ""
            score2Text = ""
        End If

    End Sub

    Private Sub StartSync_Click(sender As Object, e As EventArgs) Handles StartSync.Click

        Try
            ' Aborts any running poll so that only one GetStream thread exists at a time.
            stream.Abort()
        Catch

        End Try

        ' Only the P1 path is checked for this warning; the other four paths are not.
        If Not (File.Exists(p1)) Then
            MsgBox("StreamManager detected your text source files are not configured properly. This may result in StreamManager not updating your stream automatically. To configure the files please click the File buttons at the top.")
        End If

        stream = New Threading.Thread(AddressOf GetStream)
        ' As a background thread it does not keep the process alive once the form's message loop
        ' ends.
        stream.IsBackground = True
        stream.Start()

    End Sub

    Private Sub StopSync_Click(sender As Object, e As EventArgs) Handles StopSync.Click
        Try
            stream.Abort()
        Catch

        End Try
    End Sub

    Private Sub Quit_Click(sender As Object, e As EventArgs) Handles Quit.Click
        Try
            stream.Abort()
        Catch
        End Try
        Application.Exit()
    End Sub

    ''' <summary>
    ''' The five File buttons share this pattern: ask for a path, then rewrite data.txt.
    ''' </summary>
    Private Sub P1File_Click(sender As Object, e As EventArgs) Handles P1File.Click
        Dim input = InputBox("Enter the file location for P1", "P1 File", p1)
        ' InputBox returns "" both on Cancel and on a cleared box, so an empty answer keeps the
        ' old path. A path cannot be blanked from here.
        If Not input = "" Then
            p1 = input
        End If

        ' Rewrites the whole file with all five entries; passing False truncates it first. The
        ' lines use the same key=value format that Form1_Load reads. The block is repeated in
        ' every File button, so a new key must be added to all five and to the loader.
        If File.Exists(streamFiles) Then
            Try
                Dim x As StreamWriter
                x = My.Computer.FileSystem.OpenTextFileWriter(streamFiles, False)
                x.Write("p1=" + p1 + vbCrLf)
                x.Write("p2=" + p2 + vbCrLf)
                x.Write("position=" + position + vbCrLf)
                x.Write("score1Text=" + score1Text + vbCrLf)
                x.Write("score2Text=" + score2Text + vbCrLf)
                x.Close()
            Catch
            End Try
        End If

    End Sub

    Private Sub P2File_Click(sender As Object, e As EventArgs) Handles P2File.Click
        ' Same as P1File_Click, for the P2 key.
        Dim input = InputBox("Enter the file location for P2", "P2 File", p2)
        If Not input = "" Then
            p2 = input
        End If

        If File.Exists(streamFiles) Then
            Try
                Dim x As StreamWriter
                x = My.Computer.FileSystem.OpenTextFileWriter(streamFiles, False)
                x.Write("p1=" + p1 + vbCrLf)
                x.Write("p2=" + p2 + vbCrLf)
                x.Write("position=" + position + vbCrLf)
                x.Write("score1Text=" + score1Text + vbCrLf)
                x.Write("score2Text=" + score2Text + vbCrLf)
                x.Close()
            Catch
            End Try
        End If

    End Sub

    Private Sub PositionFile_Click(sender As Object, e As EventArgs) Handles PositionFile.Click
        ' Same as P1File_Click, for the position key.
        Dim input = InputBox("Enter the file location for Bracket Position", "Position File", position)
        If Not input = "" Then
            position = input
        End If

        If File.Exists(streamFiles) Then
            Try
                Dim x As StreamWriter
                x = My.Computer.FileSystem.OpenTextFileWriter(streamFiles, False)
                x.Write("p1=" + p1 + vbCrLf)
                x.Write("p2=" + p2 + vbCrLf)
                x.Write("position=" + position + vbCrLf)
                x.Write("score1Text=" + score1Text + vbCrLf)
                x.Write("score2Text=" + score2Text + vbCrLf)
                x.Close()
            Catch
            End Try
        End If
    End Sub

    Private Sub Score1File_Click(sender As Object, e As EventArgs) Handles Score1File.Click
        ' Same as P1File_Click, for the score1Text key.
        Dim input = InputBox("Enter the file location for Score 1", "Score 1 File", score1Text)
        If Not input = "" Then
            score1Text = input
        End If

        If File.Exists(streamFiles) Then
            Try
                Dim x As StreamWriter
                x = My.Computer.FileSystem.OpenTextFileWriter(streamFiles, False)
                x.Write("p1=" + p1 + vbCrLf)
                x.Write("p2=" + p2 + vbCrLf)
                x.Write("position=" + position + vbCrLf)
                x.Write("score1Text=" + score1Text + vbCrLf)
                x.Write("score2Text=" + score2Text + vbCrLf)
                x.Close()
            Catch
            End Try
        End If
    End Sub

    Private Sub Score2File_Click(sender As Object, e As EventArgs) Handles Score2File.Click
        ' Same as P1File_Click, for the score2Text key.
        Dim input = InputBox("Enter the file location for Score 2", "Score 2 File", score2Text)
        If Not input = "" Then
            score2Text = input
        End If

        If File.Exists(streamFiles) Then
            Try
                Dim x As StreamWriter
                x = My.Computer.FileSystem.OpenTextFileWriter(streamFiles, False)
                x.Write("p1=" + p1 + vbCrLf)
                x.Write("p2=" + p2 + vbCrLf)
                x.Write("position=" + position + vbCrLf)
                x.Write("score1Text=" + score1Text + vbCrLf)
                x.Write("score2Text=" + score2Text + vbCrLf)
                x.Close()
            Catch
            End Try
        End If
    End Sub

    Private Sub Score1Down_Click(sender As Object, e As EventArgs) Handles Score1Down.Click
        Try
            ' Normalises the box through CInt; text that CInt cannot convert becomes 0.
            Score1.Text = CInt(Score1.Text)
        Catch
            Score1.Text = 0
        End Try

        ' Sets a floor of -65501. For example, -65500 steps down to -65501, and -65501 is below
        ' -65500 so it stays at -65501 rather than falling further.
        If CInt(Score1.Text) < -65500 Then
            Score1.Text = -65501
        Else
            Score1.Text = CInt(Score1.Text) - 1
        End If

        ' The file receives the number as text, replacing its previous contents.
        If File.Exists(score1Text) Then
            Try
                Dim a As StreamWriter
                a = My.Computer.FileSystem.OpenTextFileWriter(score1Text, False)
                a.Write(CInt(Score1.Text))
                a.Close()
            Catch
            End Try
        End If
    End Sub

    Private Sub Score1Up_Click(sender As Object, e As EventArgs) Handles Score1Up.Click
        Try
            Score1.Text = CInt(Score1.Text)
        Catch
            Score1.Text = 0
        End Try

        ' Sets a ceiling of 65501. For example, 65500 steps up to 65501, and 65501 is above 65500
        ' so it stays at 65501.
        If CInt(Score1.Text) > 65500 Then
            Score1.Text = 65501
        Else
            Score1.Text = CInt(Score1.Text) + 1
        End If

        If File.Exists(score1Text) Then
            Try
                Dim a As StreamWriter
                a = My.Computer.FileSystem.OpenTextFileWriter(score1Text, False)
                a.Write(CInt(Score1.Text))
                a.Close()
            Catch
            End Try
        End If
    End Sub

    Private Sub Score2Down_Click(sender As Object, e As EventArgs) Handles Score2Down.Click
        Try
            Score2.Text = CInt(Score2.Text)
        Catch
            Score2.Text = 0
        End Try

        ' Mirrors Score1Down_Click for the second score, with the same -65501 floor.
        If CInt(Score2.Text) < -65500 Then
            Score2.Text = -65501
        Else
            Score2.Text = CInt(Score2.Text) - 1
        End If

        If File.Exists(score2Text) Then
            Try
                Dim a As StreamWriter
                a = My.Computer.FileSystem.OpenTextFileWriter(score2Text, False)
                a.Write(CInt(Score2.Text))
                a.Close()
            Catch
            End Try
        End If
    End Sub

    Private Sub Score2Up_Click(sender As Object, e As EventArgs) Handles Score2Up.Click
        Try
            Score2.Text = CInt(Score2.Text)
        Catch
            Score2.Text = 0
        End Try

        ' Mirrors Score1Up_Click for the second score, with the same 65501 ceiling.
        If CInt(Score2.Text) > 65500 Then
            Score2.Text = 65501
        Else
            Score2.Text = CInt(Score2.Text) + 1
        End If

        If File.Exists(score2Text) Then

            Try
                Dim a As StreamWriter
                a = My.Computer.FileSystem.OpenTextFileWriter(score2Text, False)
                a.Write(CInt(Score2.Text))
                a.Close()
            Catch
            End Try
        End If
    End Sub

    Private Sub Reset_Click(sender As Object, e As EventArgs) Handles Reset.Click
        ' Assigning 0 stores the text "0", which is what each score file then receives.
        Score1.Text = 0
        If File.Exists(score1Text) Then
            Try
                Dim a As StreamWriter
                a = My.Computer.FileSystem.OpenTextFileWriter(score1Text, False)
                a.Write(CInt(Score1.Text))
                a.Close()
            Catch
            End Try
        End If

        Score2.Text = 0
        If File.Exists(score2Text) Then
            Try
                Dim a As StreamWriter
                a = My.Computer.FileSystem.OpenTextFileWriter(score2Text, False)
                a.Write(CInt(Score2.Text))
                a.Close()
            Catch
            End Try
        End If
    End Sub

    Private Sub Swap_Click(sender As Object, e As EventArgs) Handles Swap.Click
        ' Exchanges the two name boxes, then writes each file from its box, so P1's file gets the
        ' old player 2 name.
        Dim z = Player1.Text
        Player1.Text = Player2.Text
        Player2.Text = z

        If File.Exists(p1) Then
            Try
                Dim y As StreamWriter
                y = My.Computer.FileSystem.OpenTextFileWriter(p1, False)
                y.Write(Player1.Text)
                y.Close()
            Catch
            End Try
        End If

        If File.Exists(p2) Then
            Try
                Dim x As StreamWriter
                x = My.Computer.FileSystem.OpenTextFileWriter(p2, False)
                x.Write(Player2.Text)
                x.Close()
            Catch
            End Try
        End If

    End Sub

    Private Sub Player1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Player1.KeyPress
        ' Chr(13) is the Enter key; other keystrokes only edit the box and do not touch the file.
        If e.KeyChar = Chr(13) Then
            If File.Exists(p1) Then
                Try
                    Dim x As StreamWriter
                    x = My.Computer.FileSystem.OpenTextFileWriter(p1, False)
                    x.Write(Player1.Text)
                    x.Close()
                Catch

                End Try
            End If
        End If
    End Sub

    Private Sub Player2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Player2.KeyPress
        ' Same as Player1_KeyPress, writing the second name to P2's file.
        If e.KeyChar = Chr(13) Then
            If File.Exists(p2) Then
                Try
                    Dim x As StreamWriter
                    x = My.Computer.FileSystem.OpenTextFileWriter(p2, False)
                    x.Write(Player2.Text)
                    x.Close()
                Catch

                End Try
            End If
        End If
    End Sub

    Private Sub Score1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Score1.KeyPress
        If e.KeyChar = Chr(13) Then
            Try
                ' Integer.Parse accepts only whole-number text that fits in an Integer; anything
                ' else resets the box to 0.
                Score1.Text = Integer.Parse(Score1.Text)
            Catch
                Score1.Text = 0
            End Try

            ' These two checks clamp the value. For example, 70000 becomes 65501 and -70000
            ' becomes -65501, while 120 passes through. The Else branches only reassign the same
            ' value.
            If Integer.Parse(Score1.Text) < -65500 Then
                Score1.Text = -65501
            Else
                Score1.Text = Integer.Parse(Score1.Text)
            End If

            If Integer.Parse(Score1.Text) > 65500 Then
                Score1.Text = 65501
            Else
                Score1.Text = Integer.Parse(Score1.Text)
            End If

            If File.Exists(score1Text) Then
                Try
                    Dim a As StreamWriter
                    a = My.Computer.FileSystem.OpenTextFileWriter(score1Text, False)
                    ' Writes the box's text as it stands after clamping.
                    a.Write(Score1.Text)
                    a.Close()
                Catch
                End Try
            End If
        End If
    End Sub

    Private Sub Score2_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Score2.KeyPress
        ' Mirrors Score1_KeyPress for the second score and its file.
        If e.KeyChar = Chr(13) Then
            Try
                Score2.Text = Integer.Parse(Score2.Text)
            Catch
                Score2.Text = 0
            End Try

            If Integer.Parse(Score2.Text) < -65500 Then
                Score2.Text = -65501
            Else
                Score2.Text = Integer.Parse(Score2.Text)
            End If

            If Integer.Parse(Score2.Text) > 65500 Then
                Score2.Text = 65501
            Else
                Score2.Text = Integer.Parse(Score2.Text)
            End If

            If File.Exists(score2Text) Then
                Try
                    Dim a As StreamWriter
                    a = My.Computer.FileSystem.OpenTextFileWriter(score2Text, False)
                    a.Write(Score2.Text)
                    a.Close()
                Catch
                End Try
            End If
        End If
    End Sub

    Private Sub BracketPosition_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BracketPosition.KeyPress
        If e.KeyChar = Chr(13) Then
            ' The position text goes to the file unchanged on Enter, with no parsing.
            If File.Exists(position) Then
                Try
                    Dim x As StreamWriter
                    x = My.Computer.FileSystem.OpenTextFileWriter(position, False)
                    x.Write(BracketPosition.Text)
                    x.Close()
                Catch
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Polls the bracket service once per second and pushes each new match to the overlay files. It
    ''' runs until a "-1" reply or until Stop Sync or Quit aborts it. It runs on its own thread, so it
    ''' reads and sets the form's boxes through Invoke.
    ''' </summary>
    Private Sub GetStream()
        ' Reads the bracket ID once, on the UI thread. Editing BracketID during a sync has no
        ' effect until Start Sync is clicked again.
        Dim bracketNumber = Invoke(New Func(Of String)(Function() BracketID.Text))
        Dim priorMatch = ""
        ' These locals are untyped Object. This stream is the reply's lines, not the thread field.
        Dim currentMatch, responseMatch, stream
        ' backend, frontend and streamKey together form the index sent with each request:
        ' streamKey & Chr(frontend) & backend. The first poll therefore sends "A0", since Chr(65)
        ' is "A".
        Dim backend = 0
        Dim frontend = 65
        Dim streamKey = ""
        Dim streamLine

        Do
            ' Traces the rollover: backend reaches 65001 only after "A65000" has been sent. Then
            ' it resets to 0 and the letter advances, so the next index is "B0".
            If backend > 65000 Then
                backend = 0
                frontend += 1
            End If

            ' After "Z" the letter returns to "A" and an extra "A" is added to streamKey. The
            ' index therefore goes from "Z65000" to "AA0", and later from "AZ65000" to "AAA0".
            If frontend > 90 Then
                frontend = 65
                streamKey = streamKey & Chr(frontend)
            End If

            Try
                ' The base URL comes from the BracketService app setting. Any download failure is
                ' treated like the service's "0" reply, so polling simply continues.
                currentMatch = New WebClient().DownloadString(ConfigurationManager.AppSettings("BracketService") & "http_getStream.aspx?id=" & bracketNumber & "&index=" & streamKey & Chr(frontend) & backend)
            Catch
                currentMatch = "0"
            End Try

            ' A "-1" reply ends the thread; syncing only restarts when Start Sync is clicked
            ' again.
            If currentMatch = "-1" Then
                Exit Do
            End If

            If currentMatch = "0" Then
                'do nothing
            Else
                ' Only the text before the first blank line is used. Comparing it to the previous
                ' reply means the files and boxes change once per new match, not once per poll.
                responseMatch = Split(currentMatch, vbNewLine & vbNewLine)
                If Not responseMatch(0) = priorMatch Then
                    stream = Split(responseMatch(0), vbNewLine)
                    If CInt(stream(0)) < CInt(stream(2)) Then
                        If File.Exists(p1) Then
                            Try
                                Dim x As StreamWriter
                                x = My.Computer.FileSystem.OpenTextFileWriter(p1, False)
                                x.Write(stream(1))
                                x.Close()
                            Catch
                            End Try
                        End If

                        If File.Exists(p2) Then
                            Try
                                Dim x As StreamWriter
                                x = My.Computer.FileSystem.OpenTextFileWriter(p2, False)
                                x.Write(stream(3))
                                x.Close()
                            Catch
                            End Try
                        End If

                        ' The boxes belong to the UI thread, so this thread sets them through
                        ' Invoke.
                        Invoke(New MethodInvoker(Sub() Player1.Text = stream(1)))
                        Invoke(New MethodInvoker(Sub() Player2.Text = stream(3)))
                    Else
                        If File.Exists(p1) Then
                            Try
                                Dim x As StreamWriter
                                x = My.Computer.FileSystem.OpenTextFileWriter(p1, False)
                                x.Write(stream(3))
                                x.Close()
                            Catch
                            End Try
                        End If

                        If File.Exists(p2) Then
                            Try
                                Dim x As StreamWriter
                                x = My.Computer.FileSystem.OpenTextFileWriter(p2, False)
                                x.Write(stream(1))
                                x.Close()
                            Catch
                            End Try
                        End If
                        Invoke(New MethodInvoker(Sub() Player1.Text = stream(3)))
                        Invoke(New MethodInvoker(Sub() Player2.Text = stream(1)))
                    End If


                    'Set bracket position
                    streamLine = Split(stream(4), ",")
                    ' stream(4) is expected as "rounds,round", for example "4,-5".
                    Dim amountTotalRoundsWinners = CInt(streamLine(0))
                    Dim currentRound = CInt(streamLine(1))
                    ' This is the lowest round that gets a label, minus one. With 4 rounds it is
                    ' ((4-1)*-2)-1 = -7, so only rounds above -7 are labelled.
                    Dim currentRoundPositive = ((amountTotalRoundsWinners - 1) * -2) - 1

                    If File.Exists(position) Then
                        Dim x As StreamWriter
                        Try
                            ' Opening with False empties the file first, so a round that matches
                            ' no label leaves it empty. If opening fails, x stays Nothing and each
                            ' Write below throws into its empty Catch.
                            x = My.Computer.FileSystem.OpenTextFileWriter(position, False)
                        Catch
                        End Try

                        If currentRound > currentRoundPositive Then

                            ' Negative rounds name the losers' side. With 4 rounds, -6 is Loser's
                            ' Finals, -5 is Loser's Semis and -4 is Loser's Quarters.
                            If currentRound = ((amountTotalRoundsWinners - 1) * -2) And currentRound < 0 Then
                                Try
                                    x.Write("Loser's Finals")
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Loser's Finals"))
                            End If

                            If currentRound = ((amountTotalRoundsWinners - 1) * -2) + 1 And currentRound < 0 Then
                                Try
                                    x.Write("Loser's Semis")
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Loser's Semis"))
                            End If

                            If currentRound = ((amountTotalRoundsWinners - 1) * -2) + 2 And currentRound < 0 Then
                                Try
                                    x.Write("Loser's Quarters")
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Loser's Quarters"))
                            End If

                            ' With 4 rounds, -3 becomes "Loser's 3"; the label shows the absolute
                            ' value of the round.
                            If currentRound > ((amountTotalRoundsWinners - 1) * -2) + 2 And currentRound < 0 Then
                                Try
                                    x.Write("Loser's " & Math.Abs(currentRound))
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Loser's " & Math.Abs(currentRound)))
                            End If

                            ' Positive rounds name the winners' side. With 4 rounds, 5 is Grand
                            ' Finals 2, 4 is Grand Finals and 3 is Winner's Finals.
                            If currentRound = amountTotalRoundsWinners + 1 Then
                                Try
                                    x.Write("Grand Finals 2")
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Grand Finals 2"))
                            End If

                            If currentRound = amountTotalRoundsWinners Then
                                Try
                                    x.Write("Grand Finals")
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Grand Finals"))
                            End If

                            If currentRound = amountTotalRoundsWinners - 1 Then
                                Try
                                    x.Write("Winner's Finals")
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Winner's Finals"))
                            End If

                            ' The > -1 guard keeps negative rounds out of the winners' labels.
                            ' With 1 round, rounds-2 is -1, which would otherwise match a losers'
                            ' round.
                            If currentRound = amountTotalRoundsWinners - 2 And currentRound > -1 Then
                                Try
                                    x.Write("Winner's Semis")
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Winner's Semis"))
                            End If

                            If currentRound = amountTotalRoundsWinners - 3 And currentRound > -1 Then
                                Try
                                    x.Write("Winner's Quarters")
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Winner's Quarters"))
                            End If

                            ' + binds tighter than &, so the label is one higher than the round.
                            ' With 4 rounds, round 0 becomes "Winner's 1".
                            If currentRound < amountTotalRoundsWinners - 3 And currentRound > -1 Then
                                Try
                                    x.Write("Winner's " & currentRound + 1)
                                Catch

                                End Try
                                Invoke(New MethodInvoker(Sub() BracketPosition.Text = "Winner's " & currentRound + 1))
                            End If

                            currentRoundPositive = currentRound
                        End If

                        ' Close is skipped when opening failed and x is still Nothing.
                        If x IsNot Nothing Then x.Close()

                    End If

                    'reset score
                    ' Each new match starts both scores at 0, on screen and in the score files.
                    Invoke(New MethodInvoker(Sub() Score1.Text = 0))
                    Dim x1 As StreamWriter
                    If File.Exists(score1Text) Then
                        Try
                            x1 = My.Computer.FileSystem.OpenTextFileWriter(score1Text, False)
                            ' Reads the box back through Invoke, so the file gets exactly what the
                            ' UI now shows.
                            x1.Write(CInt(Invoke(New Func(Of String)(Function() Score1.Text))))
                            x1.Close()
                        Catch
                        End Try
                    End If

                    Invoke(New MethodInvoker(Sub() Score2.Text = 0))
                    If File.Exists(score2Text) Then
                        Try
                            x1 = My.Computer.FileSystem.OpenTextFileWriter(score2Text, False)
                            x1.Write(CInt(Invoke(New Func(Of String)(Function() Score2.Text))))
                            x1.Close()
                        Catch
                        End Try
                    End If
                End If

                ' priorMatch updates on every non-"0" reply, whether or not it held a new match.
                priorMatch = responseMatch(0)

            End If

            ' backend advances on every pass, including "0" and failed replies, so each second
            ' requests the next index.
            backend += 1
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

End Class
