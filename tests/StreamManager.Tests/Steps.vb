Imports System.Reflection

''' <summary>
''' What the tests do as the operator would: show Form1 with data.txt naming five overlay files,
''' press Enter in a box, answer a dialog on screen, and wait for the sync thread.
''' </summary>
' The tests share data.txt beside the executable, so each class of them joins the collection
' "data.txt", whose tests run one at a time.
Module Steps
    Public ReadOnly DataFile As String = Path.Combine(Application.StartupPath, "data.txt")

    ''' <summary>
    ''' Makes a new folder holding the overlay files p1, p2, position, score1Text and score2Text,
    ''' saves their paths in data.txt under the same keys, and shows Form1.
    ''' </summary>
    Function OpenWithOverlays(ByRef folder As String) As Form1
        folder = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Dim lines As New List(Of String)
        For Each key In {"p1", "p2", "position", "score1Text", "score2Text"}
            File.WriteAllText(Path.Combine(folder, key), "")
            lines.Add(key & "=" & Path.Combine(folder, key))
        Next
        File.WriteAllLines(DataFile, lines)
        Return Open()
    End Function

    Function Open() As Form1
        Dim form As New Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function Overlay(folder As String, key As String) As String
        Return File.ReadAllText(Path.Combine(folder, key))
    End Function

    Sub TypeAndPress(box As TextBox, text As String, key As Char)
        box.Text = text
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, {New KeyPressEventArgs(key)})
    End Sub

    Sub TypeAndEnter(box As TextBox, text As String)
        TypeAndPress(box, text, ChrW(13))
    End Sub

    ''' <summary>
    ''' The title of the last dialog answered.
    ''' </summary>
    Public Answered As String

    ''' <summary>
    ''' Answers the next dialog that opens over Form1: the reply goes into its box, if it has one,
    ''' and OK is clicked, or Cancel when the reply is Nothing.
    ''' </summary>
    Sub AnswerNextDialog(reply As String)
        Dim timer As New Windows.Forms.Timer() With {.Interval = 100}
        AddHandler timer.Tick,
            Sub()
                For Each dialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) Not TypeOf f Is Form1).ToArray()
                    timer.Stop()
                    Answered = dialog.Text
                    For Each box In dialog.Controls.OfType(Of TextBox)()
                        box.Text = reply
                    Next
                    dialog.Controls.OfType(Of Button)().First(Function(b) b.Text = If(reply Is Nothing, "Cancel", "OK")).PerformClick()
                Next
            End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Lets Form1 and its sync thread run until the condition holds or the seconds pass.
    ''' </summary>
    Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 10) As Boolean
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Thread.Sleep(50)
        Loop
        Return condition()
    End Function
End Module
