' Runs a two-player ball game in which a label showing one image from its image list is the ball,
' moved by key presses and by Timer1. Form1_KeyDown lets the serving player place the ball in
' their half, arm the serve and choose one of four shot types, which starts the timer. Timer1_Tick
' then moves the ball each tick, polls keys so the receiving player can hit it back, and calls
' Judge once the ball reaches the ground line. Judge scores the rally, sets up the next serve and
' ends the game at 11 points. All state lives in the form's fields, and the T, S and R flags
' decide which keys take effect at each moment.
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Text


Public Class Form1

''' <summary>
''' Folder, ending in a backslash, that the wav files are played from.
''' </summary>
Dim sDir As String
''' <summary>
''' T1 and T2 mark which player is placing the ball before a serve; S1 and S2 mark that player's
''' serve as armed and waiting for a direction key.
''' </summary>
Dim T1 As Boolean = True
Dim T2 As Boolean = False
Dim S1 As Boolean = False
Dim S2 As Boolean = False
''' <summary>
''' R1 and R2 are recomputed each tick and mark whether player 1 or player 2 may hit the ball back.
''' </summary>
Dim R1 As Boolean = False
Dim R2 As Boolean = False
''' <summary>
''' Top-left pixel position of the ball label; its centre is X + 25, Y + 25.
''' </summary>
Dim X As Integer = 200
Dim Y As Integer = 400
''' <summary>
''' Pixels the ball moves per tick; the sign of SX tells which side it is travelling towards.
''' </summary>
Dim SX As Integer = 5
Dim SY As Integer = 0
''' <summary>
''' Ticks since the last serve or hit, which drive the arc of shot types 1 and 4.
''' </summary>
Dim C As Integer = 0
''' <summary>
''' Shot type 1 to 4, chosen by the direction key used to serve or hit.
''' </summary>
Dim A As Integer = 0
''' <summary>
''' Image index of the ball sprite: 0 stopped, 1 and 2 moving right, 3 and 4 moving left.
''' </summary>
Dim G As Integer = 5
Dim P1 As Integer = 0
Dim P2 As Integer = 0

Private Declare Function GetAsyncKeyState Lib "user32" _
    (ByVal nVirtKey As Integer) As Integer


Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

   ' ライセンスキーが存在するかどうか調べます。 

   If My.Computer.FileSystem.FileExists("ls02.lk") Then 

      ' The key file is read as EUC-JP and must match the fixed text exactly, so any extra
      ' character, including a trailing newline, ends the program. Both file paths are relative to
      ' the current directory.
      If My.Computer.FileSystem.ReadAllText("ls02.lk", System.Text.Encoding.GetEncoding("euc-jp")) = "瀬を早み岩にせかるる滝川のわれても末にあはむとぞ思ふ" Then
      Else
         MessageBox.Show("ライセンスキーを購入してください。", "不正使用権", MessageBoxButtons.OK, MessageBoxIcon.Information)
         End
         End If

   Else

      MessageBox.Show("ライセンスキーを購入してください。", "使用権購入", MessageBoxButtons.OK, MessageBoxIcon.Information)
   End
      End If


   ' The path is built after the key check, so it is never set if the program has already ended.
   sDir = My.Computer.FileSystem.CurrentDirectory & "\"

   Label5.Location = New Point(X, Y)
   ' D2 pads the score to two digits, so 3 is shown as 03.
   Label3.Text = P1.ToString("D2")
   Label4.Text = P2.ToString("D2")

   End Sub
Private Sub Form1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    ' Draws the ground strip at y 500 to 550 and the 3 px net at x 399; the net-hit box in
    ' Timer1_Tick and the limits in Judge use the same coordinates.
    Dim b As New Drawing2D.HatchBrush(Drawing2D.HatchStyle.Horizontal, Color.Yellow, Color.MediumSpringGreen)
    e.Graphics.FillRectangle(b, 50, 500, 700, 50)
    b.Dispose()
    e.Graphics.FillRectangle(Brushes.Blue, 399, 425, 3, 75)
End Sub

Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
   ' Answering No cancels the close, including closes started by the window's close button.
   If MessageBox.Show("終了しますか？", "愛の射手　2人用版", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.No Then
      e.Cancel = True
      Exit Sub
   End If
End Sub

''' <summary>
''' Ends a rally once the ball has fallen to Y 450 or below: it stops the timer, gives the point,
''' puts the ball back for the next serve and checks for a game win.
''' </summary>
Private Sub Judge()
    C = 0
    Timer1.Enabled = False
    My.Computer.Audio.Stop()
    ' WaitToComplete blocks the UI thread until the sound has finished, so the form does not
    ' respond during the cheer.
    My.Computer.Audio.Play(sDir & "Cheers.wav", AudioPlayMode.WaitToComplete)


    ' And binds tighter than Or, so player 1 scores when the ball's centre is left of 50 or
    ' between 401 and 750. For example, X 500 gives a centre of 525 and a point to player 1, while
    ' X 100 gives 125 and a point to player 2. The player who scores serves next.
    If X + 25 < 50 Or X + 25 > 400 And X + 25 <= 750 Then
        X = 200
        Y = 400
        SX = 5
        G = 5
        P1 = P1 + 1
        Label3.Text = P1.ToString("D2")
    Label5.ImageIndex = G
    Label5.Location = New Point(X, Y)
    T1 = True
    T2 = False
    S1 = False
    S2 = False
    Else
    X = 550
        Y = 400
        SX = -5
        G = 5
        P2 = P2 + 1
        Label4.Text = P2.ToString("D2")
    Label5.ImageIndex = G
    Label5.Location = New Point(X, Y)
    T1 = False
    T2 = True
    S1 = False
    S2 = False
    End If

    ' At 11 points, Yes ends the program and No clears both scores. The ball is already placed for
    ' player 1's serve by the branch above.
    If P1 >= 11 Then
        My.Computer.Audio.Stop()
        If MessageBox.Show("Player 1 Win !" & vbCrLf & vbCrLf & "終了しますか？", "Game Set", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
            End
        Else
            P1 = 0
            P2 = 0
            Label3.Text = P1.ToString("D2")
            Label4.Text = P2.ToString("D2")
        End If
    End If

    ' The branch above handed the serve to player 2, so choosing No here also moves the ball back
    ' to player 1's serve position.
    If P2 >= 11 Then
        My.Computer.Audio.Stop()
        If MessageBox.Show("Player 2 Win !" & vbCrLf & vbCrLf & "終了しますか？", "Game Set", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
            End
        Else
            P1 = 0
            P2 = 0
            Label3.Text = P1.ToString("D2")
            Label4.Text = P2.ToString("D2")
            X = 200
            Y = 400
            SX = 5
            G = 5
            Label5.ImageIndex = G
            Label5.Location = New Point(X, Y)
            T1 = True
            T2 = False
            S1 = False
            S2 = False
        End If
    End If
End Sub


''' <summary>
''' Runs each tick of a rally: it works out who may hit, applies hits, sets the vertical speed from
''' the shot type, moves the ball, and calls Judge when the ball lands.
''' </summary>
Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    ' Player 1 may hit only while the ball moves left and is inside X 300 or less and below Y 200.
    If SX < 0 And X <= 300 And Y > 200 Then
        R1 = True
    Else
        R1 = False
    End If

    If SX > 0 And X >= 450 And Y > 200 Then
        R2 = True
    Else
        R2 = False
    End If

    ' GetAsyncKeyState is nonzero while the key is held or after it was pressed since the last
    ' poll. A hit reverses SX and zeroes C, which restarts the arc for the chosen shot. R1 and R2
    ' are not recomputed between these checks.
    If R1 = True And GetAsyncKeyState(Keys.NumPad8) <> 0 Then
        My.Computer.Audio.Stop()
        My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
        A = 1
        SX = SX * -1
        C = 0
    End If

    If R1 = True And GetAsyncKeyState(Keys.NumPad6) <> 0 Then
        My.Computer.Audio.Stop()
        My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
        A = 2
        SX = SX * -1
        C = 0
    End If

    If R1 = True And GetAsyncKeyState(Keys.NumPad2) <> 0 Then
        My.Computer.Audio.Stop()
        My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
        A = 3
        SX = SX * -1
        C = 0
    End If

    If R1 = True And GetAsyncKeyState(Keys.NumPad4) <> 0 Then
        My.Computer.Audio.Stop()
        My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
        A = 4
        SX = SX * -1
        C = 0
    End If


    If R2 = True And GetAsyncKeyState(Keys.Up) <> 0 Then
        My.Computer.Audio.Stop()
        My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
        A = 1
        SX = SX * -1
        C = 0
    End If

    If R2 = True And GetAsyncKeyState(Keys.Left) <> 0 Then
        My.Computer.Audio.Stop()
        My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
        A = 2
        SX = SX * -1
        C = 0
    End If

    If R2 = True And GetAsyncKeyState(Keys.Down) <> 0 Then
        My.Computer.Audio.Stop()
        My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
        A = 3
        SX = SX * -1
        C = 0
    End If

    If R2 = True And GetAsyncKeyState(Keys.Right) <> 0 Then
        My.Computer.Audio.Stop()
        My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
        A = 4
        SX = SX * -1
        C = 0
    End If

    Select Case A
        Case 1
            ' The arc starts steep and flattens as C grows. At C = 0, -(100 + 2) / 8 = -12.75
            ' rounds to -13. At C = 10 it gives -10.25, or -10. It reaches 0 at C = 51 and turns
            ' downward after that.
            SY = (-(100 - (2 * (C - 1)))) / 8
        Case 2
            SY = 2
        Case 3
            SY = 3
        Case 4
            ' This is a flatter arc. At C = 0, -52 / 6 = -8.67 rounds to -9, and it reaches 0 at C
            ' = 26.
            SY = (-(50 - (2 * (C - 1)))) / 6

    End Select

    X = X + SX
    Y = Y + SY


    ' If the ball's centre enters the box around the net (x 374 to 426, y 400 to 475), horizontal
    ' motion stops and the ball only moves vertically until it lands.
    If X + 25 >= 374 And X + 25 <= 426 And Y + 25 >= 400 And Y + 25 <= 475 Then
        SX = 0
    End If

    ' Screen Y grows downward, so SY < 0 means the ball is rising.
    Select Case SX
        Case 0
            G = 0
        Case Is > 0
            If SY < 0 Then
                G = 1
            Else
                G = 2
            End If
        Case Is < 0
            If SY > 0 Then
                G = 3
            Else
                G = 4
            End If
    End Select

    Label5.ImageIndex = G
    Label5.Location = New Point(X, Y)

    ' C counts up only while the ball is in the air; Judge resets it to 0 for the next serve.
    If Y < 450 Then
        C = C + 1
    Else
        Judge()
    End If


End Sub


    ''' <summary>
    ''' Handles both players' keys before a serve: while T is set, the direction keys move the ball
    ''' inside that player's box; the serve key arms the serve; then a direction key picks the shot
    ''' and starts Timer1.
    ''' </summary>
    Private Sub Form1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If T1 = True Then
            Select Case e.KeyCode
                Case Keys.NumPad8
                    Y = Y - 5
                Case Keys.NumPad6
                    X = X + 5
                Case Keys.NumPad2
                    Y = Y + 5
                Case Keys.NumPad4
                    X = X - 5
            End Select

            ' Clamps player 1's ball to X 50 to 300 and Y 350 to 425.
            If X < 50 Then
                X = 50
            End If
            If X > 300 Then
                X = 300
            End If
            If Y < 350 Then
                Y = 350
            End If
            If Y > 425 Then
                Y = 425
            End If

            Label5.Location = New Point(X, Y)

            ' NumPad5 arms the serve. Because this same key event is not a direction key, the S1
            ' block below does nothing until the next key press.
            If e.KeyCode = Keys.NumPad5 Then
                T1 = False
                S1 = True
                G = 0
                Label5.ImageIndex = G
            End If
        End If


        If T2 = True Then
            Select Case e.KeyCode
                Case Keys.Up
                    Y = Y - 5
                Case Keys.Right
                    X = X + 5
                Case Keys.Down
                    Y = Y + 5
                Case Keys.Left
                    X = X - 5
            End Select

            ' Clamps player 2's ball to X 450 to 700 and Y 350 to 425.
            If X < 450 Then
                X = 450
            End If
            If X > 700 Then
                X = 700
            End If
            If Y < 350 Then
                Y = 350
            End If
            If Y > 425 Then
                Y = 425
            End If

            Label5.Location = New Point(X, Y)

            If e.KeyCode = Keys.Space Then
                T2 = False
                S2 = True
                G = 0
                Label5.ImageIndex = G
            End If
        End If

        ' SX still holds the value from the field defaults or from Judge (5 for player 1, -5 for
        ' player 2), and C is 0, so the shot leaves towards the opponent.
        If S1 = True Then

            Select Case e.KeyCode

                Case Keys.NumPad8
                    My.Computer.Audio.Stop()
                    My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
                    A = 1
                    S1 = False
                    Timer1.Enabled = True

            Case Keys.NumPad6
                    My.Computer.Audio.Stop()
                    My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
                    A = 2
                    S1 = False
                    Timer1.Enabled = True

                Case Keys.NumPad2
                    My.Computer.Audio.Stop()
                    My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
                    A = 3
                    S1 = False
                    Timer1.Enabled = True

                Case Keys.NumPad4
                    My.Computer.Audio.Stop()
                    My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
                    A = 4
                    S1 = False
                    Timer1.Enabled = True

                Case Else
            End Select

        End If

        If S2 = True Then

            Select Case e.KeyCode

                Case Keys.Up
                    My.Computer.Audio.Stop()
                    My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
                    A = 1
                    S2 = False
                    Timer1.Enabled = True

                Case Keys.Left
                    My.Computer.Audio.Stop()
                    My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
                    A = 2
                    S2 = False
                    Timer1.Enabled = True

                Case Keys.Down
                    My.Computer.Audio.Stop()
                    My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
                    A = 3
                    S2 = False
                    Timer1.Enabled = True

                Case Keys.Right
                    My.Computer.Audio.Stop()
                    My.Computer.Audio.Play(sDir & "Shot.wav", AudioPlayMode.Background)
                    A = 4
                    S2 = False
                    Timer1.Enabled = True

                Case Else
            End Select

        End If
    End Sub
End Class
