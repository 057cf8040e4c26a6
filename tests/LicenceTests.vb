''' <summary>
''' Starts the built program under mono in a new temporary folder, holding either no ls02.lk file or
''' one with the wrong text, and waits up to 30 seconds for a window of the expected title on the X
''' display. It then presses Return until the program exits, within the same deadline.
''' </summary>
Public Class LicenceTests
    <Theory>
    <InlineData(Nothing, "使用権購入")>
    <InlineData("other text", "不正使用権")>
    Public Sub StartWithoutTheKeyShowsPurchaseMessageAndEnds(key As String, title As String)
        Dim dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        If key IsNot Nothing Then File.WriteAllText(Path.Combine(dir, "ls02.lk"), key)
        Dim start As New ProcessStartInfo("mono", """" & GetType(Form1).Assembly.Location & """") With {.WorkingDirectory = dir, .UseShellExecute = False}
        Using program = Process.Start(start)
            Dim deadline = Now.AddSeconds(30)
            ' %@ prints every matching window's name, one per line, so the title must equal a
            ' whole line.
            Do Until FormAccess.Xdotool("search --name . getwindowname %@").Split(CChar(vbLf)).Contains(title)
                Assert.True(Now < deadline, "no dialog titled " & title)
                Threading.Thread.Sleep(200)
            Loop
            ' OK answers the dialog once it has the focus; the program then ends.
            Do Until program.WaitForExit(500)
                Assert.True(Now < deadline, "the program did not end")
                FormAccess.Xdotool("key Return")
            Loop
        End Using
    End Sub
End Class
