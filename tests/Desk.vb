<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The form as the program starts it, and real input on the X display that the tests run on.
Module Desk

    Function StartForm() As Form1
        Dim form As New Form1
        form.Show()
        Pump(300)
        Return form
    End Function

    ' Lets the form's timer tick and its messages run.
    Sub Pump(ByVal milliseconds As Integer)
        Dim until As DateTime = DateTime.Now.AddMilliseconds(milliseconds)
        While DateTime.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Sub Xdotool(ByVal arguments As String)
        Process.Start("xdotool", arguments).WaitForExit()
    End Sub

    ' Holds the key down longer than the timer's 100 ms.
    Sub Press(ByVal key As String)
        Xdotool("keydown " & key)
        Pump(300)
        Xdotool("keyup " & key)
        Pump(200)
    End Sub

    ' Sets the hotkey as a user does, answering the message box that it shows.
    Sub SetHotkey(ByVal form As Form1, ByVal key As String)
        Dim answer As New Timer With {.Interval = 300}
        AddHandler answer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                        If box IsNot form Then box.Close()
                                    Next
                                End Sub
        answer.Start()
        form.setkey.PerformClick()
        Xdotool("key " & key)
        Pump(1000)
        answer.Dispose()
    End Sub

End Module
