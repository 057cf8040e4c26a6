' Reaches Form1's private state and raises its events, as the running program would, on a Form1
' that is created and never shown: its Load, the licence check, never runs. Xdotool drives the
' X display.
Module FormAccess
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Function GetField(f As Form1, name As String) As Object
        Return GetType(Form1).GetField(name, Flags).GetValue(f)
    End Function

    Sub SetField(f As Form1, name As String, value As Object)
        GetType(Form1).GetField(name, Flags).SetValue(f, value)
    End Sub

    ' Calls a protected On... method (OnKeyDown, OnPaint, OnTick, ...), which raises the event.
    Sub Raise(target As Object, onEvent As String, e As EventArgs)
        target.GetType().GetMethod(onEvent, Flags).Invoke(target, {e})
    End Sub

    ' Runs xdotool on the test's X display and returns what it printed.
    Function Xdotool(arguments As String) As String
        Using tool = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output
        End Using
    End Function
End Module
