' Stand-in for Interaction.Beep, which is an empty method in Mono's Visual Basic run-time library.
' Form1's Beep() finds this module first, and Console.Beep rings the terminal's bell.
Module BeepStandIn

    Public Sub Beep()
        Console.Beep()
    End Sub

End Module
