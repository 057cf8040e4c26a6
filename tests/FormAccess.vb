' Reaches Form1's private state and raises its events, as the running program would, on a Form1
' that is created and never shown: its Load, the licence check, never runs. Xdotool drives the
' X display.
Module FormAccess
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Function GetField(f As Form1, name As String) As Object
        Return GetType(Form1).GetField(name, Flags).GetValue(f)
    End Function

    ' Sets fields from name, value pairs.
    Sub SetFields(f As Form1, ParamArray namesAndValues() As Object)
        For i = 0 To namesAndValues.Length - 1 Step 2
            GetType(Form1).GetField(CStr(namesAndValues(i)), Flags).SetValue(f, namesAndValues(i + 1))
        Next
    End Sub

    ' Calls a protected On... method (OnKeyDown, OnPaint, OnTick, ...), which raises the event.
    Sub Raise(target As Object, onEvent As String, e As EventArgs)
        target.GetType().GetMethod(onEvent, Flags).Invoke(target, {e})
    End Sub

    Sub Press(f As Form1, key As Keys)
        Raise(f, "OnKeyDown", New KeyEventArgs(key))
    End Sub

    Function Timer1(f As Form1) As Timer
        Return CType(GetField(f, "_Timer1"), Timer)
    End Function

    Sub Tick(f As Form1)
        Raise(Timer1(f), "OnTick", EventArgs.Empty)
    End Sub

    Function Shuttle(f As Form1) As Label
        Return CType(f.Controls("Label5"), Label)
    End Function

    ' Runs show, answers the message box it opens from a timer started before it, and returns the
    ' box's title and text.
    Function Answer(answerWith As DialogResult, show As Action) As String
        Dim seen As String = Nothing
        Using watch As New Timer With {.Interval = 100}
            AddHandler watch.Tick,
                Sub()
                    For Each box As Form In Application.OpenForms
                        If box.GetType().Name = "MessageBoxForm" Then
                            seen = box.Text & vbLf & CStr(box.GetType().GetField("msgbox_text", Flags).GetValue(box))
                            watch.Stop()
                            box.DialogResult = answerWith
                            Exit For
                        End If
                    Next
                End Sub
            watch.Start()
            show()
        End Using
        Return seen
    End Function

    ' Runs xdotool on the test's X display and returns what it printed.
    Function Xdotool(arguments As String) As String
        Using tool = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output
        End Using
    End Function
End Module
