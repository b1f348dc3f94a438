<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.BracketID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Score1Down = New System.Windows.Forms.Button()
        Me.Score1Up = New System.Windows.Forms.Button()
        Me.Score2Down = New System.Windows.Forms.Button()
        Me.Score2Up = New System.Windows.Forms.Button()
        Me.StopSync = New System.Windows.Forms.Button()
        Me.StartSync = New System.Windows.Forms.Button()
        Me.Quit = New System.Windows.Forms.Button()
        Me.Reset = New System.Windows.Forms.Button()
        Me.P1File = New System.Windows.Forms.Button()
        Me.P2File = New System.Windows.Forms.Button()
        Me.PositionFile = New System.Windows.Forms.Button()
        Me.Score1File = New System.Windows.Forms.Button()
        Me.Score2File = New System.Windows.Forms.Button()
        Me.Swap = New System.Windows.Forms.Button()
        Me.Player1 = New System.Windows.Forms.TextBox()
        Me.Player2 = New System.Windows.Forms.TextBox()
        Me.Score1 = New System.Windows.Forms.TextBox()
        Me.Score2 = New System.Windows.Forms.TextBox()
        Me.BracketPosition = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'BracketID
        '
        Me.BracketID.Location = New System.Drawing.Point(220, 64)
        Me.BracketID.Name = "BracketID"
        Me.BracketID.Size = New System.Drawing.Size(100, 22)
        Me.BracketID.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(129, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 17)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Bracket ID"
        '
        'Score1Down
        '
        Me.Score1Down.Location = New System.Drawing.Point(55, 184)
        Me.Score1Down.Name = "Score1Down"
        Me.Score1Down.Size = New System.Drawing.Size(21, 23)
        Me.Score1Down.TabIndex = 6
        Me.Score1Down.Text = "-"
        Me.Score1Down.UseVisualStyleBackColor = True
        '
        'Score1Up
        '
        Me.Score1Up.Location = New System.Drawing.Point(134, 184)
        Me.Score1Up.Name = "Score1Up"
        Me.Score1Up.Size = New System.Drawing.Size(21, 23)
        Me.Score1Up.TabIndex = 7
        Me.Score1Up.Text = "+"
        Me.Score1Up.UseVisualStyleBackColor = True
        '
        'Score2Down
        '
        Me.Score2Down.Location = New System.Drawing.Point(284, 184)
        Me.Score2Down.Name = "Score2Down"
        Me.Score2Down.Size = New System.Drawing.Size(21, 23)
        Me.Score2Down.TabIndex = 8
        Me.Score2Down.Text = "-"
        Me.Score2Down.UseVisualStyleBackColor = True
        '
        'Score2Up
        '
        Me.Score2Up.Location = New System.Drawing.Point(363, 184)
        Me.Score2Up.Name = "Score2Up"
        Me.Score2Up.Size = New System.Drawing.Size(21, 23)
        Me.Score2Up.TabIndex = 9
        Me.Score2Up.Text = "+"
        Me.Score2Up.UseVisualStyleBackColor = True
        '
        'StopSync
        '
        Me.StopSync.Location = New System.Drawing.Point(170, 263)
        Me.StopSync.Name = "StopSync"
        Me.StopSync.Size = New System.Drawing.Size(101, 31)
        Me.StopSync.TabIndex = 10
        Me.StopSync.Text = "Stop Sync"
        Me.StopSync.UseVisualStyleBackColor = True
        '
        'StartSync
        '
        Me.StartSync.Location = New System.Drawing.Point(170, 226)
        Me.StartSync.Name = "StartSync"
        Me.StartSync.Size = New System.Drawing.Size(101, 31)
        Me.StartSync.TabIndex = 11
        Me.StartSync.Text = "Start Sync"
        Me.StartSync.UseVisualStyleBackColor = True
        '
        'Quit
        '
        Me.Quit.Location = New System.Drawing.Point(170, 300)
        Me.Quit.Name = "Quit"
        Me.Quit.Size = New System.Drawing.Size(101, 31)
        Me.Quit.TabIndex = 12
        Me.Quit.Text = "Quit"
        Me.Quit.UseVisualStyleBackColor = True
        '
        'Reset
        '
        Me.Reset.Location = New System.Drawing.Point(190, 185)
        Me.Reset.Name = "Reset"
        Me.Reset.Size = New System.Drawing.Size(57, 23)
        Me.Reset.TabIndex = 14
        Me.Reset.Text = "Reset"
        Me.Reset.UseVisualStyleBackColor = True
        '
        'P1File
        '
        Me.P1File.Location = New System.Drawing.Point(2, 2)
        Me.P1File.Name = "P1File"
        Me.P1File.Size = New System.Drawing.Size(70, 27)
        Me.P1File.TabIndex = 15
        Me.P1File.Text = "P1 File"
        Me.P1File.UseVisualStyleBackColor = True
        '
        'P2File
        '
        Me.P2File.Location = New System.Drawing.Point(78, 2)
        Me.P2File.Name = "P2File"
        Me.P2File.Size = New System.Drawing.Size(69, 27)
        Me.P2File.TabIndex = 16
        Me.P2File.Text = "P2 File"
        Me.P2File.UseVisualStyleBackColor = True
        '
        'PositionFile
        '
        Me.PositionFile.Location = New System.Drawing.Point(153, 2)
        Me.PositionFile.Name = "PositionFile"
        Me.PositionFile.Size = New System.Drawing.Size(94, 27)
        Me.PositionFile.TabIndex = 17
        Me.PositionFile.Text = "Position File"
        Me.PositionFile.UseVisualStyleBackColor = True
        '
        'Score1File
        '
        Me.Score1File.Location = New System.Drawing.Point(253, 2)
        Me.Score1File.Name = "Score1File"
        Me.Score1File.Size = New System.Drawing.Size(88, 27)
        Me.Score1File.TabIndex = 18
        Me.Score1File.Text = "Score1 File"
        Me.Score1File.UseVisualStyleBackColor = True
        '
        'Score2File
        '
        Me.Score2File.Location = New System.Drawing.Point(347, 2)
        Me.Score2File.Name = "Score2File"
        Me.Score2File.Size = New System.Drawing.Size(91, 27)
        Me.Score2File.TabIndex = 19
        Me.Score2File.Text = "Score 2 File"
        Me.Score2File.UseVisualStyleBackColor = True
        '
        'Swap
        '
        Me.Swap.Location = New System.Drawing.Point(181, 144)
        Me.Swap.Name = "Swap"
        Me.Swap.Size = New System.Drawing.Size(75, 30)
        Me.Swap.TabIndex = 20
        Me.Swap.Text = "Swap"
        Me.Swap.UseVisualStyleBackColor = True
        '
        'Player1
        '
        Me.Player1.Location = New System.Drawing.Point(55, 147)
        Me.Player1.Name = "Player1"
        Me.Player1.Size = New System.Drawing.Size(100, 22)
        Me.Player1.TabIndex = 21
        Me.Player1.Text = "Player 1"
        '
        'Player2
        '
        Me.Player2.Location = New System.Drawing.Point(284, 147)
        Me.Player2.Name = "Player2"
        Me.Player2.Size = New System.Drawing.Size(100, 22)
        Me.Player2.TabIndex = 22
        Me.Player2.Text = "Player 2"
        '
        'Score1
        '
        Me.Score1.Location = New System.Drawing.Point(82, 184)
        Me.Score1.Name = "Score1"
        Me.Score1.Size = New System.Drawing.Size(46, 22)
        Me.Score1.TabIndex = 23
        Me.Score1.Text = "0"
        '
        'Score2
        '
        Me.Score2.Location = New System.Drawing.Point(311, 184)
        Me.Score2.Name = "Score2"
        Me.Score2.Size = New System.Drawing.Size(46, 22)
        Me.Score2.TabIndex = 24
        Me.Score2.Text = "0"
        '
        'BracketPosition
        '
        Me.BracketPosition.Location = New System.Drawing.Point(153, 102)
        Me.BracketPosition.Name = "BracketPosition"
        Me.BracketPosition.Size = New System.Drawing.Size(131, 22)
        Me.BracketPosition.TabIndex = 25
        Me.BracketPosition.Text = "Bracket Position"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(439, 355)
        Me.Controls.Add(Me.BracketPosition)
        Me.Controls.Add(Me.Score2)
        Me.Controls.Add(Me.Score1)
        Me.Controls.Add(Me.Player2)
        Me.Controls.Add(Me.Player1)
        Me.Controls.Add(Me.Swap)
        Me.Controls.Add(Me.Score2File)
        Me.Controls.Add(Me.Score1File)
        Me.Controls.Add(Me.PositionFile)
        Me.Controls.Add(Me.P2File)
        Me.Controls.Add(Me.P1File)
        Me.Controls.Add(Me.Reset)
        Me.Controls.Add(Me.Quit)
        Me.Controls.Add(Me.StartSync)
        Me.Controls.Add(Me.StopSync)
        Me.Controls.Add(Me.Score2Up)
        Me.Controls.Add(Me.Score2Down)
        Me.Controls.Add(Me.Score1Up)
        Me.Controls.Add(Me.Score1Down)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BracketID)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "Stream Manager"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BracketID As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Score1Down As System.Windows.Forms.Button
    Friend WithEvents Score1Up As System.Windows.Forms.Button
    Friend WithEvents Score2Down As System.Windows.Forms.Button
    Friend WithEvents Score2Up As System.Windows.Forms.Button
    Friend WithEvents StopSync As System.Windows.Forms.Button
    Friend WithEvents StartSync As System.Windows.Forms.Button
    Friend WithEvents Quit As System.Windows.Forms.Button
    Friend WithEvents Reset As System.Windows.Forms.Button
    Friend WithEvents P1File As System.Windows.Forms.Button
    Friend WithEvents P2File As System.Windows.Forms.Button
    Friend WithEvents PositionFile As System.Windows.Forms.Button
    Friend WithEvents Score1File As System.Windows.Forms.Button
    Friend WithEvents Score2File As System.Windows.Forms.Button
    Friend WithEvents Swap As System.Windows.Forms.Button
    Friend WithEvents Player1 As System.Windows.Forms.TextBox
    Friend WithEvents Player2 As System.Windows.Forms.TextBox
    Friend WithEvents Score1 As System.Windows.Forms.TextBox
    Friend WithEvents Score2 As System.Windows.Forms.TextBox
    Friend WithEvents BracketPosition As System.Windows.Forms.TextBox

End Class
