' Serve positioning, serve, flight, return, point, game set and quit, on a Form1 that is created
' and never shown: behind the licence check.
Public Class GameTests
    <Theory>
    <InlineData(True, Keys.NumPad8, Keys.NumPad6, Keys.NumPad2, Keys.NumPad4, 50, 300)>
    <InlineData(False, Keys.Up, Keys.Right, Keys.Down, Keys.Left, 450, 700)>
    Public Sub KeysMoveTheServeSpotBy5WithinThePlayersBox(player1 As Boolean, up As Keys, right As Keys, down As Keys, left As Keys, minX As Integer, maxX As Integer)
        Using f As New Form1()
            ' T1 and T2 choose whose box the keys move in; starting 100 past the box's left edge
            ' leaves room to step both ways.
            SetFields(f, "T1", player1, "T2", Not player1, "X", minX + 100, "Y", 400)
            Press(f, up)
            Assert.Equal(New Point(minX + 100, 395), Shuttle(f).Location)
            Press(f, right)
            Press(f, down)
            Assert.Equal(New Point(minX + 105, 400), Shuttle(f).Location)
            Press(f, left)
            Assert.Equal(New Point(minX + 100, 400), Shuttle(f).Location)
            ' Sixty 5-pixel steps (300) are more than either box is wide (250) or tall, so the
            ' loops reach the clamps: minX and Y 350, then maxX and Y 425.
            For i = 1 To 60
                Press(f, left)
                Press(f, up)
            Next
            Assert.Equal(New Point(minX, 350), Shuttle(f).Location)
            For i = 1 To 60
                Press(f, right)
                Press(f, down)
            Next
            Assert.Equal(New Point(maxX, 425), Shuttle(f).Location)
        End Using
    End Sub

    <Theory>
    <InlineData(True, Keys.NumPad5, Keys.NumPad6, 2)>
    <InlineData(False, Keys.Space, Keys.Right, 4)>
    Public Sub ReadyKeyThenDirectionKeyServes(player1 As Boolean, ready As Keys, direction As Keys, a As Integer)
        Using f As New Form1()
            SetFields(f, "T1", player1, "T2", Not player1)
            ' A direction key before the ready key is ignored, so the timer stays off.
            Press(f, direction)
            Assert.False(Timer1(f).Enabled)
            Press(f, ready)
            Assert.Equal(0, Shuttle(f).ImageIndex)
            Assert.False(Timer1(f).Enabled)
            Press(f, direction)
            ' The serve's A differs by player: 2 for player 1, 4 for player 2.
            Assert.Equal(a, GetField(f, "A"))
            Assert.True(Timer1(f).Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub TickStepsAlongTheArcAndPicksTheFrame()
        Using f As New Form1()
            SetFields(f, "X", 200, "Y", 400, "SX", 5, "A", 1, "C", 0)
            ' From Y 400 with A 1, the first two ticks rise 13 and then 12, while X moves by SX on
            ' each tick.
            Tick(f)
            Assert.Equal(New Point(205, 387), Shuttle(f).Location)
            Tick(f)
            Assert.Equal(New Point(210, 375), Shuttle(f).Location)
            Assert.Equal(1, Shuttle(f).ImageIndex)
            ' Changing A in flight changes the vertical step: A 2 and A 3 move down 2 and 3 here,
            ' and A 4 with C set back to 1 moves up 8; the frame shown follows A.
            SetFields(f, "A", 2)
            Tick(f)
            Assert.Equal(New Point(215, 377), Shuttle(f).Location)
            Assert.Equal(2, Shuttle(f).ImageIndex)
            SetFields(f, "A", 3, "SX", -5)
            Tick(f)
            Assert.Equal(New Point(210, 380), Shuttle(f).Location)
            Assert.Equal(3, Shuttle(f).ImageIndex)
            SetFields(f, "A", 4, "C", 1)
            Tick(f)
            Assert.Equal(New Point(205, 372), Shuttle(f).Location)
            Assert.Equal(4, Shuttle(f).ImageIndex)
            ' Into the box around the net: the shuttle drops straight down.
            SetFields(f, "X", 360, "Y", 400, "SX", 5, "A", 2)
            ' Over the two ticks from X 360, only one 5-pixel sideways step is taken, Y gains 4,
            ' and the frame drops to 0.
            Tick(f)
            Tick(f)
            Assert.Equal(New Point(365, 404), Shuttle(f).Location)
            Assert.Equal(0, Shuttle(f).ImageIndex)
        End Using
    End Sub

    <Theory>
    <InlineData("Left", 5, 450, -5, 2)>
    <InlineData("Left", 5, 445, 5, 1)>
    <InlineData("KP_4", -5, 300, 5, 4)>
    <InlineData("KP_4", -5, 305, -5, 1)>
    Public Sub HeldKeyInTheReceiversZoneSendsTheShuttleBack(key As String, sx As Integer, x As Integer, sxAfter As Integer, a As Integer)
        Using f As New Form1()
            ' The rows bracket each zone edge: with player 2's Left key, X 450 returns and 445
            ' does not; with player 1's KP_4, X 300 returns and 305 does not, matching the serve
            ' boxes' edges.
            SetFields(f, "X", x, "Y", 300, "SX", sx, "A", 1, "C", 30)
            ' The key is held on the X display rather than raised as an event, so the tick must
            ' see it as held; keyup is in Finally so a failing tick cannot leave the key down for
            ' later tests.
            Xdotool("keydown " & key)
            Try
                Tick(f)
            Finally
                Xdotool("keyup " & key)
            End Try
            Assert.Equal(sxAfter, GetField(f, "SX"))
            Assert.Equal(a, GetField(f, "A"))
            ' A return reverses SX and restarts C at 1; a miss only advances C from 30 to 31.
            Assert.Equal(If(sx = sxAfter, 31, 1), GetField(f, "C"))
        End Using
    End Sub

    ' The shuttle's centre is X + 25 where it comes down.
    <Theory>
    <InlineData(0, "Label3", 200)>
    <InlineData(375, "Label4", 550)>
    <InlineData(376, "Label3", 200)>
    <InlineData(725, "Label3", 200)>
    <InlineData(726, "Label4", 550)>
    Public Sub WhereTheShuttleComesDownDecidesWhoScoresAndServes(x As Integer, scorer As String, serveX As Integer)
        Using f As New Form1()
            ' Y 448 with A 3 and no sideways speed makes this single tick the landing.
            SetFields(f, "X", x, "Y", 448, "SX", 0, "A", 3)
            Timer1(f).Enabled = True
            Tick(f)
            Assert.False(Timer1(f).Enabled)
            ' With the centre at X + 25, the rows put the split between centres 400 and 401 and
            ' between 750 and 751; the score shows as two digits, and the scorer serves next, from
            ' 200 under T1 or from 550 under T2.
            Assert.Equal("01", f.Controls(scorer).Text)
            Assert.Equal(1, GetField(f, "P1") + GetField(f, "P2"))
            Assert.Equal(New Point(serveX, 400), Shuttle(f).Location)
            Assert.Equal(serveX = 200, GetField(f, "T1"))
            Assert.Equal(serveX = 550, GetField(f, "T2"))
        End Using
    End Sub

    <Theory>
    <InlineData(0, "Player 1 Win !")>
    <InlineData(200, "Player 2 Win !")>
    Public Sub GameSetAnsweredNoStartsANewGameWithPlayer1Serving(x As Integer, message As String)
        Using f As New Form1()
            ' With both scores on 10, the next point ends the game; answering No resets both
            ' scores to 00, and player 1 serves whoever won.
            SetFields(f, "X", x, "Y", 448, "SX", 0, "A", 3, "P1", 10, "P2", 10)
            ' Tick blocks while the modal box is open, so Answer closes it from its own timer; the
            ' title and text are joined by a line feed.
            Assert.Equal("Game Set" & vbLf & message & vbCrLf & vbCrLf & "終了しますか？", Answer(DialogResult.No, Sub() Tick(f)))
            Assert.Equal("00", f.Controls("Label3").Text)
            Assert.Equal("00", f.Controls("Label4").Text)
            Assert.Equal(New Point(200, 400), Shuttle(f).Location)
            Assert.True(GetField(f, "T1"))
            Assert.False(GetField(f, "T2"))
        End Using
    End Sub

    <Theory>
    <InlineData(DialogResult.No, True)>
    <InlineData(DialogResult.Yes, False)>
    Public Sub ClosingAsksToQuit(answerWith As DialogResult, cancelled As Boolean)
        Using f As New Form1()
            ' The test keeps these event args so it can read Cancel afterwards: No sets it and Yes
            ' leaves it False.
            Dim closing As New FormClosingEventArgs(CloseReason.UserClosing, False)
            Assert.Equal("愛の射手　2人用版" & vbLf & "終了しますか？", Answer(answerWith, Sub() Raise(f, "OnFormClosing", closing)))
            Assert.Equal(cancelled, closing.Cancel)
        End Using
    End Sub
End Class
